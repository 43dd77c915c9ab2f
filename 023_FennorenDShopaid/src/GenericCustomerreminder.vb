' Holds one row of the Customerreminder table on top of the shared wrapper base: a customer code,
' the last bill date and number, and the next reminder date. SetFieldValuesToFieldMembers fills
' the members from a data reader. The property setters then change the members and register each
' change in DirtyFields and in AssignmentParams, under the column name and its "@param_" form. All
' access throws NoCurrentCustomerreminderException while IsAffected is True.
Option Explicit On

<Serializable()> _
Public MustInherit Class GenericCustomerreminder
    Inherits Fennoren.GenericWrapper

    Private m_CustomerCode As Integer
    ''' <summary>
    ''' Date members default to Date.MinValue, and LastBillNumber defaults to Nothing. Each keeps
    ''' that default when its column is DBNull at load time.
    ''' </summary>
    Private m_LastBillDate As Date
    Private m_LastBillNumber As String
    Private m_NextRemainderDate As Date

    Property CustomerCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CustomerCode
            End If
            Throw New Fennoren.DShopaid.NoCurrentCustomerreminderException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A setter throws before storing anything if an expression already occupies the
                ' same "@param_" key, so a field never carries both an expression and a plain
                ' value.
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then Throw New ExpressionFoundException("CustomerCode")
                m_CustomerCode = Value
                ' Assigning by key overwrites the entry, so repeated sets leave one DirtyFields
                ' entry per column and only the latest value in AssignmentParams.
                DirtyFields("CustomerCode") = "CustomerCode"
                AssignmentParams("@param_CustomerCode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentCustomerreminderException
            End If
        End Set
    End Property

    Property LastBillDate() As Date
        Get
            If Not IsAffected Then
                Return m_LastBillDate
            End If
            Throw New Fennoren.DShopaid.NoCurrentCustomerreminderException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillDate") Then Throw New ExpressionFoundException("LastBillDate")
                m_LastBillDate = Value
                DirtyFields("LastBillDate") = "LastBillDate"
                AssignmentParams("@param_LastBillDate") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentCustomerreminderException
            End If
        End Set
    End Property

    Property LastBillNumber() As String
        Get
            If Not IsAffected Then
                Return m_LastBillNumber
            End If
            Throw New Fennoren.DShopaid.NoCurrentCustomerreminderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillNumber") Then Throw New ExpressionFoundException("LastBillNumber")
                m_LastBillNumber = Value
                DirtyFields("LastBillNumber") = "LastBillNumber"
                AssignmentParams("@param_LastBillNumber") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentCustomerreminderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value is stored as given, with no check against LastBillDate.
    ''' </summary>
    Property NextRemainderDate() As Date
        Get
            If Not IsAffected Then
                Return m_NextRemainderDate
            End If
            Throw New Fennoren.DShopaid.NoCurrentCustomerreminderException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NextRemainderDate") Then Throw New ExpressionFoundException("NextRemainderDate")
                m_NextRemainderDate = Value
                DirtyFields("NextRemainderDate") = "NextRemainderDate"
                AssignmentParams("@param_NextRemainderDate") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentCustomerreminderException
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
		' The table name is assigned after the base constructor has run and is used in the
		' missing-column error message.
		Table = "Customerreminder"
    End Sub
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "Customerreminder"
    End Sub

    ''' <summary>
    ''' Each column is looked up by name, and non-null values are converted from Object at run time.
    ''' A LastBillDate column holding text that cannot become a Date fails here and goes to the
    ''' general Catch.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
				m_CustomerCode = Reader.GetValue(Reader.GetOrdinal("CustomerCode"))
			End If
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillDate")) Then
				m_LastBillDate = Reader.GetValue(Reader.GetOrdinal("LastBillDate"))
			End If
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillNumber")) Then
				m_LastBillNumber = Reader.GetValue(Reader.GetOrdinal("LastBillNumber"))
			End If
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("NextRemainderDate")) Then
				m_NextRemainderDate = Reader.GetValue(Reader.GetOrdinal("NextRemainderDate"))
			End If
		
        Catch ex As IndexOutOfRangeException
            ' The reader is closed before an unknown-column error is rewrapped with the table
            ' name. Other errors also close it before being rethrown, while a successful load
            ' leaves it open.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
