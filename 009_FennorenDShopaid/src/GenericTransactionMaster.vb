<Serializable()> _
Public MustInherit Class GenericTransactionMaster
    Inherits GenericWrapper
#Region "Properties"
    Private m_TransID As Integer
    Private m_TransDescription As String
#End Region
#Region "Property Access Methods"
    Public Property TransID() As Integer
        Get
            If Not IsAffected Then
                Return m_TransID
            Else
                Throw New NoCurrentTransactionMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A field that already has an entry in ExpressionParams under the same key cannot
                ' also take a literal value. The check runs before any state changes, so a
                ' rejected assignment leaves the member, DirtyFields and AssignmentParams
                ' untouched.
                If ExpressionParams.ContainsKey("@param_TransID") Then
                    Throw New ExpressionFoundException("TransID")
                End If
                m_TransID = value
                DirtyFields("TransID") = "TransID"
                AssignmentParams("@param_TransID") = value
            Else
                Throw New NoCurrentTransactionMasterException
            End If
        End Set
    End Property

    Public Property TransDescription() As String
        Get
            If Not IsAffected Then
                Return m_TransDescription
            Else
                Throw New NoCurrentTransactionMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransDescription") Then
                    Throw New ExpressionFoundException("TransDescription")
                End If
                m_TransDescription = value
                DirtyFields("TransDescription") = "TransDescription"
                AssignmentParams("@param_TransDescription") = value
            Else
                Throw New NoCurrentTransactionMasterException
            End If
        End Set
    End Property
#End Region
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "TransactionMaster"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "TransactionMaster"
    End Sub

    ''' <summary>
    ''' Copies TransID and TransDescription from the reader's current row. A NULL column leaves the
    ''' member at its previous value, which is 0 or Nothing on a fresh object. DirtyFields and
    ''' AssignmentParams are not touched, so loaded values are not marked as changed. GetOrdinal
    ''' fails if either column is missing from the result set.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransID")) Then
                m_TransID = CInt(Reader.GetValue(Reader.GetOrdinal("TransID")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransDescription")) Then
                m_TransDescription = CStr(Reader.GetValue(Reader.GetOrdinal("TransDescription")))
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
