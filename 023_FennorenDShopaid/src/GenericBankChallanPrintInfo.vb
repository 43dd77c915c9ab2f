'''<summary>
'''	Template class GenericBankChallanPrintInfo.
'''</summary>
<Serializable()> _
Public MustInherit Class GenericBankChallanPrintInfo
    Inherits Fennoren.GenericWrapper


    ''' <summary>
    ''' m_Id and m_ChequePresentedDate hold the loaded row values. On a fresh instance, a NULL
    ''' column leaves them at 0 and DateTime.MinValue.
    ''' </summary>
    Private m_Id As Integer
    Private m_ChequePresentedDate As DateTime

    ''' <summary>
    ''' Both properties follow one pattern. The accessors throw
    ''' NoCurrentBankChallanPrintInfoException while IsAffected is True. The setter refuses a column
    ''' already present in ExpressionParams before recording the change in DirtyFields and
    ''' AssignmentParams.
    ''' </summary>
    Public Property Id() As Integer
        Get
            If IsAffected = False Then
                Return m_Id
            Else
                Throw New NoCurrentBankChallanPrintInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_Id") = True) Then
                    Throw New Fennoren.ExpressionFoundException("Id")
                End If
                m_Id = Value
                DirtyFields("Id") = "Id"
                AssignmentParams("@param_Id") = Value
            Else
                Throw New NoCurrentBankChallanPrintInfoException
            End If
        End Set
    End Property

    Public Property ChequePresentedDate() As DateTime
        Get
            If IsAffected = False Then
                Return m_ChequePresentedDate
            Else
                Throw New NoCurrentBankChallanPrintInfoException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (IsAffected = False) Then
                If (ExpressionParams.ContainsKey("@param_ChequePresentedDate") = True) Then
                    Throw New Fennoren.ExpressionFoundException("ChequePresentedDate")
                End If
                m_ChequePresentedDate = Value
                DirtyFields("ChequePresentedDate") = "ChequePresentedDate"
                AssignmentParams("@param_ChequePresentedDate") = Value
            Else
                Throw New NoCurrentBankChallanPrintInfoException
            End If
        End Set
    End Property

    '''<summary>
    '''	Constructs an instance of the 'GenericBankChallanPrintInfo' class.
    '''	</summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is set after the base constructor returns, and it is the name quoted in the
        ' missing-column error below.
        Table = "BankChallanPrintInfo"
    End Sub

    '''<summary>
    '''	Constructs an instance of the 'GenericBankChallanPrintInfo' class.
    '''	</summary>
    Protected Sub New(ByVal Condition As System.String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "BankChallanPrintInfo"
    End Sub

    ''' <summary>
    ''' Copies the Id and ChequePresentedDate columns of the reader's current row by name. A NULL
    ''' column keeps the field's previous value.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try

            If (Reader.IsDBNull(Reader.GetOrdinal("Id")) = False) Then
                m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), System.Int32)
            End If

            If (Reader.IsDBNull(Reader.GetOrdinal("ChequePresentedDate")) = False) Then
                m_ChequePresentedDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequePresentedDate")), DateTime)
            End If

        Catch ex As System.IndexOutOfRangeException
            ' A missing column makes GetOrdinal throw IndexOutOfRangeException. The reader is
            ' closed and the failure is reported as an ApplicationException naming the field and
            ' Table. Any other failure also closes the reader before being rethrown.
            Reader.Close()
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As System.Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub
End Class
