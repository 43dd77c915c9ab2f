' Represents one BackupLog row as typed properties on a GenericWrapper subclass. Setters update a
' private field and register the column in DirtyFields and the value in AssignmentParams, unless
' ExpressionParams already holds an entry for that column. SetFieldValuesToFieldMembers populates
' the fields from an IDataReader without registering them. All accessors throw
' NoCurrentBackupLogException while IsAffected is true. Unlike the sibling wrappers, its loader
' passes reader errors through unchanged.
Imports System
Imports System.Data
Imports Fennoren

''' <summary>
''' Abstract, so only a derived class with access to the Protected constructors can create one.
''' </summary>
<Serializable()> Public MustInherit Class GenericBackupLog
    Inherits GenericWrapper
  Const S_BkId As String = "BkId"
  Const S_BkDate As String = "BkDate"
  Const S_BkSystem As String = "BkSystem"
  Const S_BkPath As String = "BkPath"
  Const S_LastBkTime As String = "LastBkTime"
  Const S_Diffcnt As String = "Diffcnt"
  Const S_BkUser As String = "BkUser"
  Const S_Id As String = "Id"

  ''' <summary>
  ''' Integers default to 0, DateTimes to DateTime.MinValue and strings to Nothing. DBNull columns
  ''' leave these unchanged.
  ''' </summary>
  Private m_BkId As Integer
  Private m_BkDate As System.DateTime
  Private m_BkSystem As String
  Private m_BkPath As String
  Private m_LastBkTime As System.DateTime
  Private m_Diffcnt As Integer
  Private m_BkUser As String
  Private m_Id As Integer


  ''' <summary>
  ''' Same pattern as every property here. Reading or writing throws while IsAffected is true, and
  ''' writing throws ExpressionFoundException first if an expression is registered for the column.
  ''' </summary>
  Public Property BkId() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_BkId
      Else
        Throw New NoCurrentBackupLogException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_BkId) Then
          Throw New Fennoren.ExpressionFoundException(S_BkId)
        End If

        ' The field, the dirty marker and the parameter value are updated in that order. Nothing
        ' is updated when either guard throws.
        m_BkId = Value
        Me.DirtyFields.Item(S_BkId) = S_BkId
        Me.AssignmentParams.Item("@param_" & S_BkId) = Value
      Else
        Throw New NoCurrentBackupLogException
      End If
    End Set
  End Property

  Public Property BkDate() As System.DateTime
    Get
      If Not Me.IsAffected Then
        Return m_BkDate
      Else
        Throw New NoCurrentBackupLogException
      End If
    End Get
    Set(ByVal Value As System.DateTime)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_BkDate) Then
          Throw New Fennoren.ExpressionFoundException(S_BkDate)
        End If

        m_BkDate = Value
        Me.DirtyFields.Item(S_BkDate) = S_BkDate
        Me.AssignmentParams.Item("@param_" & S_BkDate) = Value
      Else
        Throw New NoCurrentBackupLogException
      End If
    End Set
  End Property

  Public Property BkSystem() As String
    Get
      If Not Me.IsAffected Then
        Return m_BkSystem
      Else
        Throw New NoCurrentBackupLogException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_BkSystem) Then
          Throw New Fennoren.ExpressionFoundException(S_BkSystem)
        End If

        m_BkSystem = Value
        Me.DirtyFields.Item(S_BkSystem) = S_BkSystem
        Me.AssignmentParams.Item("@param_" & S_BkSystem) = Value
      Else
        Throw New NoCurrentBackupLogException
      End If
    End Set
  End Property

  Public Property BkPath() As String
    Get
      If Not Me.IsAffected Then
        Return m_BkPath
      Else
        Throw New NoCurrentBackupLogException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_BkPath) Then
          Throw New Fennoren.ExpressionFoundException(S_BkPath)
        End If

        m_BkPath = Value
        Me.DirtyFields.Item(S_BkPath) = S_BkPath
        Me.AssignmentParams.Item("@param_" & S_BkPath) = Value
      Else
        Throw New NoCurrentBackupLogException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Like BkDate, this is a full DateTime, so the time-of-day part is kept both in the field and in
  ''' AssignmentParams.
  ''' </summary>
  Public Property LastBkTime() As System.DateTime
    Get
      If Not Me.IsAffected Then
        Return m_LastBkTime
      Else
        Throw New NoCurrentBackupLogException
      End If
    End Get
    Set(ByVal Value As System.DateTime)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_LastBkTime) Then
          Throw New Fennoren.ExpressionFoundException(S_LastBkTime)
        End If

        m_LastBkTime = Value
        Me.DirtyFields.Item(S_LastBkTime) = S_LastBkTime
        Me.AssignmentParams.Item("@param_" & S_LastBkTime) = Value
      Else
        Throw New NoCurrentBackupLogException
      End If
    End Set
  End Property

  ''' <summary>
  ''' No range check applies, so negative values are stored and sent as given.
  ''' </summary>
  Public Property Diffcnt() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_Diffcnt
      Else
        Throw New NoCurrentBackupLogException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_Diffcnt) Then
          Throw New Fennoren.ExpressionFoundException(S_Diffcnt)
        End If

        m_Diffcnt = Value
        Me.DirtyFields.Item(S_Diffcnt) = S_Diffcnt
        Me.AssignmentParams.Item("@param_" & S_Diffcnt) = Value
      Else
        Throw New NoCurrentBackupLogException
      End If
    End Set
  End Property

  Public Property BkUser() As String
    Get
      If Not Me.IsAffected Then
        Return m_BkUser
      Else
        Throw New NoCurrentBackupLogException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_BkUser) Then
          Throw New Fennoren.ExpressionFoundException(S_BkUser)
        End If

        m_BkUser = Value
        Me.DirtyFields.Item(S_BkUser) = S_BkUser
        Me.AssignmentParams.Item("@param_" & S_BkUser) = Value
      Else
        Throw New NoCurrentBackupLogException
      End If
    End Set
  End Property

  Public Property Id() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_Id
      Else
        Throw New NoCurrentBackupLogException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_Id) Then
          Throw New Fennoren.ExpressionFoundException(S_Id)
        End If

        m_Id = Value
        Me.DirtyFields.Item(S_Id) = S_Id
        Me.AssignmentParams.Item("@param_" & S_Id) = Value
      Else
        Throw New NoCurrentBackupLogException
      End If
    End Set
  End Property


  ''' <summary>
  ''' Table becomes "BackupLog" only once the base constructor has run.
  ''' </summary>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    Me.Table = "BackupLog"
  End Sub

  ''' <summary>
  ''' Passes the condition, connection, optional transaction and lock flag to GenericWrapper. The
  ''' lock flag defaults to False.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As Idbtransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Me.Table = "BackupLog"
  End Sub

  ''' <summary>
  ''' Reads the current reader row into the fields, skipping DBNull columns. It goes around the
  ''' setters, so nothing is added to DirtyFields or AssignmentParams.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    Try
      If Not Reader.IsDBNull(Reader.GetOrdinal(S_BkId)) Then
        ' CInt raises OverflowException for values outside the Integer range and rounds fractions
        ' to the nearest even number, e.g. 3.5 becomes 4.
        Me.m_BkId = CInt(Reader.GetValue(Reader.GetOrdinal(S_BkId)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_BkDate)) Then
        Me.m_BkDate = CDate(Reader.GetValue(Reader.GetOrdinal(S_BkDate)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_BkSystem)) Then
        Me.m_BkSystem = CStr(Reader.GetValue(Reader.GetOrdinal(S_BkSystem)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_BkPath)) Then
        Me.m_BkPath = CStr(Reader.GetValue(Reader.GetOrdinal(S_BkPath)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_LastBkTime)) Then
        ' CDate converts a DateTime value directly. A string value is parsed with the current
        ' culture.
        Me.m_LastBkTime = CDate(Reader.GetValue(Reader.GetOrdinal(S_LastBkTime)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_Diffcnt)) Then
        Me.m_Diffcnt = CInt(Reader.GetValue(Reader.GetOrdinal(S_Diffcnt)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_BkUser)) Then
        Me.m_BkUser = CStr(Reader.GetValue(Reader.GetOrdinal(S_BkUser)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_Id)) Then
        Me.m_Id = CInt(Reader.GetValue(Reader.GetOrdinal(S_Id)))
      End If
    Catch e As Exception
      Throw e
    End Try
  End Sub

End Class
