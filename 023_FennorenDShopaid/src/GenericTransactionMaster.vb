<Serializable()> _
Public MustInherit Class GenericTransactionMaster
    Inherits GenericWrapper
    Private m_TransID As Integer
    Private m_TransDescription As String

    Public Property TransID() As Integer
        Get
            If IsAffected = False Then
                Return m_TransID
            Else
                Throw New NoCurrentTransactionMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' An expression and a plain value cannot both be staged for TransID, so the setter
                ' throws ExpressionFoundException instead.
                If ExpressionParams.ContainsKey("@param_TransID") Then
                    Throw New ExpressionFoundException("TransID")
                Else
                    m_TransID = Value
                    DirtyFields("TransID") = "TransID"
                    AssignmentParams("@param_TransID") = Value
                End If
            Else
                Throw New NoCurrentTransactionMasterException
            End If
        End Set
    End Property

    Public Property TransDescription() As String
        Get
            If IsAffected = False Then
                Return m_TransDescription
            Else
                Throw New NoCurrentTransactionMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransDescription") Then
                    Throw New ExpressionFoundException("TransDescription")
                Else
                    m_TransDescription = Value
                    DirtyFields("TransDescription") = "TransDescription"
                    AssignmentParams("@param_TransDescription") = Value
                End If
            Else
                Throw New NoCurrentTransactionMasterException
            End If
        End Set
    End Property


    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is set only after the base constructor has run, so the base constructor cannot see
        ' this table name.
        Me.Table = "TransactionMaster"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "TransactionMaster"
    End Sub

    ''' <summary>
    ''' Both columns must exist in the reader. A DBNull value leaves the field as it was, for
    ''' example TransDescription stays Nothing on a fresh object. Any failure closes the reader
    ''' before the exception propagates.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Reader.IsDBNull(Reader.GetOrdinal("TransID")) = False Then
                m_TransID = CType(Reader.GetValue(Reader.GetOrdinal("TransID")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransDescription")) = False Then
                m_TransDescription = CType(Reader.GetValue(Reader.GetOrdinal("TransDescription")), String)
            End If

        Catch IndexEx As System.IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " & IndexEx.Message & " does not exist in table " & Me.Table)
        Catch Ex As Exception
            Reader.Close()
            Throw Ex
        End Try
    End Sub
End Class
