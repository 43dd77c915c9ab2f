' Holds one row of the CustomerRateCategory table as typed members on top of the shared wrapper
' base. SetFieldValuesToFieldMembers copies columns from a data reader into the private members.
' After that, each property setter updates its member and records the change in the base's
' DirtyFields and AssignmentParams collections, keyed by the column name and by an "@param_" name.
' Every getter and setter first checks IsAffected and throws
' NoCurrentCustomerRateCategoryException while it is True. The class is MustInherit and its
' constructors are Protected, so only a derived class can create an instance.
Option Explicit On

<Serializable()> _
Public MustInherit Class GenericCustomerRateCategory
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Backing members start at their type defaults (0, or Nothing for Code) and keep them when the
    ''' matching column is DBNull at load time.
    ''' </summary>
    Private m_RateCode As Integer
    Private m_Customercode As Integer
    Private m_CategoryType As Byte
    Private m_Code As String
    Private m_TransactionMode As Byte
    Private m_RateMode As Byte
    Private m_Percentage As Double
    Private m_SalesTaxcode As Integer

    ''' <summary>
    ''' Every property below follows this pattern: reads and writes are allowed only while
    ''' IsAffected is False, and otherwise throw instead of returning the member.
    ''' </summary>
    Property RateCode() As Integer
        Get
            If Not IsAffected Then
                Return m_RateCode
            End If
            Throw New Fennoren.DShopaid.NoCurrentCustomerRateCategoryException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A plain value is refused once an expression is registered under the same
                ' parameter name. The throw happens before the member changes, so nothing is
                ' recorded.
                If ExpressionParams.ContainsKey("@param_RateCode") Then Throw New ExpressionFoundException("RateCode")
                m_RateCode = Value
                ' Both collections are written by key, so assigning RateCode twice, say 5 then 7,
                ' leaves a single DirtyFields entry and AssignmentParams("@param_RateCode") = 7.
                DirtyFields("RateCode") = "RateCode"
                AssignmentParams("@param_RateCode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentCustomerRateCategoryException
            End If
        End Set
    End Property


    Property Customercode() As Integer
        Get
            If Not IsAffected Then
                Return m_Customercode
            End If
            Throw New Fennoren.DShopaid.NoCurrentCustomerRateCategoryException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Customercode") Then Throw New ExpressionFoundException("Customercode")
                m_Customercode = Value
                DirtyFields("Customercode") = "Customercode"
                AssignmentParams("@param_Customercode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentCustomerRateCategoryException
            End If
        End Set
    End Property

    Property CategoryType() As Byte
        Get
            If Not IsAffected Then
                Return m_CategoryType
            End If
            Throw New Fennoren.DShopaid.NoCurrentCustomerRateCategoryException
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CategoryType") Then Throw New ExpressionFoundException("CategoryType")
                m_CategoryType = Value
                DirtyFields("CategoryType") = "CategoryType"
                AssignmentParams("@param_CategoryType") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentCustomerRateCategoryException
            End If
        End Set
    End Property

    Property Code() As String
        Get
            If Not IsAffected Then
                Return m_Code
            End If
            Throw New Fennoren.DShopaid.NoCurrentCustomerRateCategoryException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' Code may be set to Nothing or an empty string; the setter stores and records
                ' either without checking.
                If ExpressionParams.ContainsKey("@param_Code") Then Throw New ExpressionFoundException("Code")
                m_Code = Value
                DirtyFields("Code") = "Code"
                AssignmentParams("@param_Code") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentCustomerRateCategoryException
            End If
        End Set
    End Property

    Property TransactionMode() As Byte
        Get
            If Not IsAffected Then
                Return m_TransactionMode
            End If
            Throw New Fennoren.DShopaid.NoCurrentCustomerRateCategoryException
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionMode") Then Throw New ExpressionFoundException("TransactionMode")
                m_TransactionMode = Value
                DirtyFields("TransactionMode") = "TransactionMode"
                AssignmentParams("@param_TransactionMode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentCustomerRateCategoryException
            End If
        End Set
    End Property

    Property RateMode() As Byte
        Get
            If Not IsAffected Then
                Return m_RateMode
            End If
            Throw New Fennoren.DShopaid.NoCurrentCustomerRateCategoryException
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RateMode") Then Throw New ExpressionFoundException("RateMode")
                m_RateMode = Value
                DirtyFields("RateMode") = "RateMode"
                AssignmentParams("@param_RateMode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentCustomerRateCategoryException
            End If
        End Set
    End Property

    Property Percentage() As Double
        Get
            If Not IsAffected Then
                Return m_Percentage
            End If
            Throw New Fennoren.DShopaid.NoCurrentCustomerRateCategoryException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Percentage") Then Throw New ExpressionFoundException("Percentage")
                m_Percentage = Value
                DirtyFields("Percentage") = "Percentage"
                AssignmentParams("@param_Percentage") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentCustomerRateCategoryException
            End If
        End Set
    End Property

    Property SalesTaxcode() As Integer
        Get
            If Not IsAffected Then
                Return m_SalesTaxcode
            End If
            Throw New Fennoren.DShopaid.NoCurrentCustomerRateCategoryException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesTaxcode") Then Throw New ExpressionFoundException("SalesTaxcode")
                m_SalesTaxcode = Value
                DirtyFields("SalesTaxcode") = "SalesTaxcode"
                AssignmentParams("@param_SalesTaxcode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentCustomerRateCategoryException
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
		' Table is set only after the base constructor returns, so code inside MyBase.New runs
		' before the table name is assigned. The error message in SetFieldValuesToFieldMembers
		' reads this value.
		Table = "CustomerRateCategory"
    End Sub
    ''' <summary>
    ''' Condition and IsLockRequired are passed unchanged to the base constructor, and this class
    ''' does not read them itself.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "CustomerRateCategory"
    End Sub

    ''' <summary>
    ''' Columns are located by name, so their order in the result set does not matter. GetValue
    ''' returns Object, which is converted to the member's type at run time. A CategoryType value of
    ''' 300 cannot fit a Byte, so the conversion raises an exception that the general Catch handles.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
			' A DBNull column skips the assignment and leaves the member's earlier value in place
			' rather than resetting it.
			If Not Reader.IsDBNull(Reader.GetOrdinal("RateCode")) Then
				m_RateCode = Reader.GetValue(Reader.GetOrdinal("RateCode"))
			End If
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("Customercode")) Then
				m_Customercode = Reader.GetValue(Reader.GetOrdinal("Customercode"))
			End If
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("CategoryType")) Then
				m_CategoryType = Reader.GetValue(Reader.GetOrdinal("CategoryType"))
			End If
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("Code")) Then
				m_Code = Reader.GetValue(Reader.GetOrdinal("Code"))
			End If
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionMode")) Then
				m_TransactionMode = Reader.GetValue(Reader.GetOrdinal("TransactionMode"))
			End If
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("RateMode")) Then
				m_RateMode = Reader.GetValue(Reader.GetOrdinal("RateMode"))
			End If
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("Percentage")) Then
				m_Percentage = Reader.GetValue(Reader.GetOrdinal("Percentage"))
			End If
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxcode")) Then
				m_SalesTaxcode = Reader.GetValue(Reader.GetOrdinal("SalesTaxcode"))
			End If
		
        Catch ex As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a column name the reader lacks. The
            ' reader is closed before the error is rewrapped with the table name.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            ' Any other failure also closes the reader before it is rethrown. On success the
            ' reader is left open for the caller.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
