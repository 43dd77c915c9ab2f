' Holds one BackupDetails row (system name, backup path and a status flag) as properties of a
' GenericWrapper subclass. Setters cache the value and log it in DirtyFields and AssignmentParams.
' They are blocked when an expression is already registered for the same column. Loading from a
' reader fills the fields directly, without logging anything. Every accessor throws
' NoCurrentBackupDetailsException while IsAffected is true.
Imports System
Imports System.Data
Imports Fennoren

<Serializable()> Public MustInherit Class GenericBackupDetails
    Inherits GenericWrapper
  Const S_SystemName As String = "SystemName"
  Const S_BackupPath As String = "BackupPath"
  Const S_Bkupstatus As String = "Bkupstatus"

  ''' <summary>
  ''' Defaults are Nothing for both strings and False for m_Bkupstatus. These remain whenever the
  ''' matching column is DBNull.
  ''' </summary>
  Private m_SystemName As String
  Private m_BackupPath As String
  Private m_Bkupstatus As Boolean


  ''' <summary>
  ''' Same guard, cache and record sequence as the other properties. An ExpressionFoundException
  ''' leaves the object unchanged.
  ''' </summary>
  Public Property SystemName() As String
    Get
      If Not Me.IsAffected Then
        Return m_SystemName
      Else
        Throw New NoCurrentBackupDetailsException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_SystemName) Then
          Throw New Fennoren.ExpressionFoundException(S_SystemName)
        End If

        m_SystemName = Value
        Me.DirtyFields.Item(S_SystemName) = S_SystemName
        Me.AssignmentParams.Item("@param_" & S_SystemName) = Value
      Else
        Throw New NoCurrentBackupDetailsException
      End If
    End Set
  End Property

  Public Property BackupPath() As String
    Get
      If Not Me.IsAffected Then
        Return m_BackupPath
      Else
        Throw New NoCurrentBackupDetailsException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_BackupPath) Then
          Throw New Fennoren.ExpressionFoundException(S_BackupPath)
        End If

        m_BackupPath = Value
        Me.DirtyFields.Item(S_BackupPath) = S_BackupPath
        Me.AssignmentParams.Item("@param_" & S_BackupPath) = Value
      Else
        Throw New NoCurrentBackupDetailsException
      End If
    End Set
  End Property

  Public Property Bkupstatus() As Boolean
    Get
      If Not Me.IsAffected Then
        Return m_Bkupstatus
      Else
        Throw New NoCurrentBackupDetailsException
      End If
    End Get
    Set(ByVal Value As Boolean)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_Bkupstatus) Then
          Throw New Fennoren.ExpressionFoundException(S_Bkupstatus)
        End If

        m_Bkupstatus = Value
        Me.DirtyFields.Item(S_Bkupstatus) = S_Bkupstatus
        Me.AssignmentParams.Item("@param_" & S_Bkupstatus) = Value
      Else
        Throw New NoCurrentBackupDetailsException
      End If
    End Set
  End Property


  ''' <summary>
  ''' The table name is assigned only after the base constructor has finished.
  ''' </summary>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    Me.Table = "BackupDetails"
  End Sub

  ''' <summary>
  ''' IsLockRequired is optional and defaults to False. It is passed straight through to
  ''' GenericWrapper.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As Idbtransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Me.Table = "BackupDetails"
  End Sub

  ''' <summary>
  ''' Copies the reader's current row into the fields, skipping DBNull columns. It leaves
  ''' DirtyFields and AssignmentParams alone.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    Try
      If Not Reader.IsDBNull(Reader.GetOrdinal(S_SystemName)) Then
        Me.m_SystemName = CStr(Reader.GetValue(Reader.GetOrdinal(S_SystemName)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_BackupPath)) Then
        Me.m_BackupPath = CStr(Reader.GetValue(Reader.GetOrdinal(S_BackupPath)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_Bkupstatus)) Then
        ' CBool turns a numeric 0 into False and any other number into True.
        Me.m_Bkupstatus = CBool(Reader.GetValue(Reader.GetOrdinal(S_Bkupstatus)))
      End If
    Catch e As System.IndexOutOfRangeException
      Reader.Close()
      Throw New ApplicationException("The Field " & e.Message & " does not exist in table " & Me.Table)
    Catch e As Exception
      Reader.Close()
      Throw e
    End Try
  End Sub

End Class
