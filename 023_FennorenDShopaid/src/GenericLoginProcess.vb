' Holds one LoginProcess row as three private fields, filled from an open data reader by
' SetFieldValuesToFieldMembers and exposed through properties that lean on state inherited from
' GenericWrapper. Every getter and setter first checks IsAffected and throws
' NoCurrentLoginProcessException when it is True. A setter refuses a column that already has an
' "@param_" entry in ExpressionParams. Otherwise it stores the value and records the column in
' DirtyFields and the value in AssignmentParams. The class is MustInherit, so only a derived class
' can construct it and supply the reader.
Imports System.Data
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericLoginProcess
    Inherits GenericWrapper


    Private m_ProcessId As Integer
    Private m_UserName As String
    Private m_SystemName As String

#Region " Property Members "
    Public Property ProcessId() As Integer
        Get
            ' While IsAffected is True the getter throws instead of returning the field, so a
            ' value left over from an earlier row is never handed out.
            If Not Me.IsAffected Then
                Return m_ProcessId
            Else
                Throw New NoCurrentLoginProcessException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then

                ' This checks the same "@param_ProcessId" key that is written to AssignmentParams
                ' below, so a column already registered as an expression cannot also take a plain
                ' value through this setter.
                If ExpressionParams.ContainsKey("@param_ProcessId") Then
                    Throw New ExpressionFoundException("ProcessId")
                End If

                m_ProcessId = Value

                ' Writing by key through Item means setting ProcessId twice leaves one entry in
                ' each collection, holding the latest value.
                Me.DirtyFields.Item("ProcessId") = "ProcessId"
                Me.AssignmentParams.Item("@param_ProcessId") = Value
            Else
                Throw New NoCurrentLoginProcessException
            End If

        End Set
    End Property

    Public Property UserName() As String
        Get
            If Not Me.IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentLoginProcessException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                End If

                m_UserName = Value

                Me.DirtyFields.Item("UserName") = "UserName"
                Me.AssignmentParams.Item("@param_UserName") = Value
            Else
                Throw New NoCurrentLoginProcessException
            End If

        End Set
    End Property

    Public Property SystemName() As String
        Get
            If Not Me.IsAffected Then
                Return m_SystemName
            Else
                Throw New NoCurrentLoginProcessException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_SystemName") Then
                    Throw New ExpressionFoundException("SystemName")
                End If

                m_SystemName = Value

                Me.DirtyFields.Item("SystemName") = "SystemName"
                Me.AssignmentParams.Item("@param_SystemName") = Value
            Else
                Throw New NoCurrentLoginProcessException
            End If

        End Set
    End Property

#End Region
#Region " Constructors "
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table takes this name only after the base constructor has returned.
        Me.Table = "LoginProcess"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "LoginProcess"
    End Sub


#End Region

#Region " SetFieldValuesToFieldMembers "
    ''' <summary>
    ''' Copies the reader's current row into the fields. A DBNull column is skipped, so its field
    ''' keeps its earlier value; on a fresh instance a null UserName stays Nothing and a null
    ''' ProcessId stays 0. On success the reader is left open for the caller; it is closed only on
    ''' failure.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProcessId")) Then
                ' GetValue returns Object and the assignment converts it implicitly, so a stored
                ' number outside the Integer range raises OverflowException, which the general
                ' handler below catches.
                Me.m_ProcessId = Reader.GetValue(Reader.GetOrdinal("ProcessId"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                Me.m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then
                Me.m_SystemName = Reader.GetValue(Reader.GetOrdinal("SystemName"))
            End If

        Catch ex As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for a column name the reader lacks. The
            ' reader is closed before the exception is rethrown, and ex.Message is placed into the
            ' new exception's text together with the table name.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub
#End Region

End Class
