' Maps one row of the BackupDetails table onto fields for concrete subclasses of GenericWrapper: a
' system name, a backup path and a status flag. Rows come in through SetFieldValuesToFieldMembers,
' and changes go out through property setters that record each field in the inherited DirtyFields
' and AssignmentParams collections. Each accessor throws NoCurrentBackupDetailsException while the
' inherited IsAffected flag is set. Each setter also rejects a field whose @param_ key is already
' in ExpressionParams.
Imports System.Data

<Serializable()> Public MustInherit Class GenericBackupDetails
    Inherits GenericWrapper

#Region "Instance fields"
    Private m_SystemName As String
    Private m_BackupPath As String
    ''' <summary>
    ''' Bkupstatus stays False until a non-null column or a setter changes it, so a False value does
    ''' not distinguish a null column from a stored false.
    ''' </summary>
    Private m_Bkupstatus As Boolean
#End Region

#Region "Properties"
    Public Property SystemName() As String
        Get
            If Not IsAffected Then
                Return Me.m_SystemName
            End If
            Throw New NoCurrentBackupDetailsException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' The expression check precedes the assignment, so a rejected value changes
                ' neither the field nor the tracking collections.
                If ExpressionParams.ContainsKey("@param_SystemName") Then
                    Throw New ExpressionFoundException("SystemName")
                End If
                Me.m_SystemName = Value
                Me.DirtyFields("SystemName") = "SystemName"
                Me.AssignmentParams("@param_SystemName") = Value
            Else
                Throw New NoCurrentBackupDetailsException
            End If
        End Set
    End Property

    Public Property BackupPath() As String
        Get
            If Not IsAffected Then
                Return Me.m_BackupPath
            End If
            Throw New NoCurrentBackupDetailsException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BackupPath") Then
                    Throw New ExpressionFoundException("BackupPath")
                End If
                Me.m_BackupPath = Value
                Me.DirtyFields("BackupPath") = "BackupPath"
                Me.AssignmentParams("@param_BackupPath") = Value
            Else
                Throw New NoCurrentBackupDetailsException
            End If
        End Set
    End Property

    Public Property Bkupstatus() As Boolean
        Get
            If Not IsAffected Then
                Return Me.m_Bkupstatus
            End If
            Throw New NoCurrentBackupDetailsException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Bkupstatus") Then
                    Throw New ExpressionFoundException("Bkupstatus")
                End If
                Me.m_Bkupstatus = Value
                Me.DirtyFields("Bkupstatus") = "Bkupstatus"
                Me.AssignmentParams("@param_Bkupstatus") = Value
            Else
                Throw New NoCurrentBackupDetailsException
            End If
        End Set
    End Property

#End Region

#Region "Constructors"
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "BackupDetails"
    End Sub

    ''' <summary>
    ''' IsLockRequired defaults to False and is passed to the base unchanged, and Table is named
    ''' only after the base constructor finishes.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "BackupDetails"
    End Sub
#End Region
#Region "Methods"

    ''' <summary>
    ''' Writes the reader's current row straight into the fields, bypassing the setters and change
    ''' tracking. All three column names must exist in the result or GetOrdinal throws, and DBNull
    ''' columns leave their fields unchanged.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then
                Me.m_SystemName = Reader.GetValue(Reader.GetOrdinal("SystemName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BackupPath")) Then
                Me.m_BackupPath = Reader.GetValue(Reader.GetOrdinal("BackupPath"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Bkupstatus")) Then
                Me.m_Bkupstatus = Reader.GetValue(Reader.GetOrdinal("Bkupstatus"))
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region
End Class
