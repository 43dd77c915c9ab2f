' Abstract wrapper for one row of the CustomerRateCategory table, holding its eight columns in
' private fields. Each property getter and setter throws NoCurrentCustomerRateCategoryException
' while IsAffected is true. Otherwise a setter stores the value and records the column in
' DirtyFields and the value under an "@param_" key in AssignmentParams, both kept by the base
' class. A setter throws ExpressionFoundException instead when ExpressionParams already holds that
' column's key. SetFieldValuesToFieldMembers fills the fields straight from a data reader, so
' loaded values are never marked dirty.
Imports Fennoren.DShopaid.SQLParameters

''' <summary>
''' SerializableAttribute is not inherited, so a derived class that must be serializable needs its
''' own attribute.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCustomerRateCategory
    Inherits Fennoren.GenericWrapper

#Region "Field Members"
    ''' <summary>
    ''' These fields keep their type defaults, zero or Nothing, until a setter or
    ''' SetFieldValuesToFieldMembers assigns them.
    ''' </summary>
    Private m_RateCode As Integer
Private m_Customercode As Integer
Private m_CategoryType As Byte  'Wholesale, Retail
Private m_Code As String
Private m_TransactionMode As Byte 'Sales, Purchase
Private m_RateMode As Byte 'Value, Percentage
Private m_Percentage As Double 'How many percent mark up?
Private m_SalesTaxcode As Integer

#End Region

#Region "Class Properties"
    ''' <summary>
    ''' All eight properties share this pattern, so a change to the guard or bookkeeping here must
    ''' be repeated in the other seven.
    ''' </summary>
    Public Property RateCode() As Integer
        Get
            If Not IsAffected Then
                Return m_RateCode
            Else
                Throw New NoCurrentCustomerRateCategoryException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                ' A column cannot have both an expression and a plain value pending; the setter
                ' refuses rather than letting one silently replace the other.
                If ExpressionParams.ContainsKey("@param_RateCode") Then
                    Throw New ExpressionFoundException("RateCode")
                Else
                    m_RateCode = value
                    ' Both collections are keyed by column or parameter name, so repeated sets
                    ' keep one entry. For example, setting RateCode to 5 and then 7 leaves one
                    ' dirty entry and @param_RateCode holding 7.
                    MyBase.DirtyFields("RateCode") = "RateCode"
                    AssignmentParams("@param_RateCode") = value
                End If
            Else
                Throw New NoCurrentCustomerRateCategoryException
            End If
        End Set
    End Property

Public Property Customercode() As Integer
    Get
        If Not IsAffected Then
            Return m_Customercode
        Else
            Throw New NoCurrentCustomerRateCategoryException
        End If
    End Get
    Set(ByVal value As Integer)
        If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_Customercode") Then
                Throw New ExpressionFoundException("Customercode")
            Else
                m_Customercode = value
                MyBase.DirtyFields("Customercode") = "Customercode"
                AssignmentParams("@param_Customercode") = value
            End If
        Else
            Throw New NoCurrentCustomerRateCategoryException
        End If
    End Set
End Property


Public Property CategoryType() As Byte
    Get
        If Not IsAffected Then
            Return m_CategoryType
        Else
            Throw New NoCurrentCustomerRateCategoryException
        End If
    End Get
    Set(ByVal value As Byte)
        If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_CategoryType") Then
                Throw New ExpressionFoundException("CategoryType")
            Else
                m_CategoryType = value
                MyBase.DirtyFields("CategoryType") = "CategoryType"
                AssignmentParams("@param_CategoryType") = value
            End If
        Else
            Throw New NoCurrentCustomerRateCategoryException
        End If
    End Set
End Property

''' <summary>
''' The only reference-typed column; Nothing is stored and passed to AssignmentParams unchanged.
''' </summary>
Public Property Code() As String
    Get
        If Not IsAffected Then
            Return m_Code
        Else
            Throw New NoCurrentCustomerRateCategoryException
        End If
    End Get
    Set(ByVal value As String)
        If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_Code") Then
                Throw New ExpressionFoundException("Code")
            Else
                m_Code = value
                MyBase.DirtyFields("Code") = "Code"
                AssignmentParams("@param_Code") = value
            End If
        Else
            Throw New NoCurrentCustomerRateCategoryException
        End If
    End Set
End Property

Public Property TransactionMode() As Byte
    Get
        If Not IsAffected Then
            Return m_TransactionMode
        Else
            Throw New NoCurrentCustomerRateCategoryException
        End If
    End Get
    Set(ByVal value As Byte)
        If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_TransactionMode") Then
                Throw New ExpressionFoundException("TransactionMode")
            Else
                m_TransactionMode = value
                MyBase.DirtyFields("TransactionMode") = "TransactionMode"
                AssignmentParams("@param_TransactionMode") = value
            End If
        Else
            Throw New NoCurrentCustomerRateCategoryException
        End If
    End Set
End Property

Public Property RateMode() As Byte
    Get
        If Not IsAffected Then
            Return m_RateMode
        Else
            Throw New NoCurrentCustomerRateCategoryException
        End If
    End Get
    Set(ByVal value As Byte)
        If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_RateMode") Then
                Throw New ExpressionFoundException("RateMode")
            Else
                m_RateMode = value
                MyBase.DirtyFields("RateMode") = "RateMode"
                AssignmentParams("@param_RateMode") = value
            End If
        Else
            Throw New NoCurrentCustomerRateCategoryException
        End If
    End Set
End Property

''' <summary>
''' Stored as given, with no range check; a mark-up of 12.5 percent is just 12.5 here.
''' </summary>
Public Property Percentage() As Double
    Get
        If Not IsAffected Then
            Return m_Percentage
        Else
            Throw New NoCurrentCustomerRateCategoryException
        End If
    End Get
    Set(ByVal value As Double)
        If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_Percentage") Then
                Throw New ExpressionFoundException("Percentage")
            Else
                m_Percentage = value
                MyBase.DirtyFields("Percentage") = "Percentage"
                AssignmentParams("@param_Percentage") = value
            End If
        Else
            Throw New NoCurrentCustomerRateCategoryException
        End If
    End Set
End Property

Public Property SalesTaxcode() As Integer
    Get
        If Not IsAffected Then
            Return m_SalesTaxcode
        Else
            Throw New NoCurrentCustomerRateCategoryException
        End If
    End Get
    Set(ByVal value As Integer)
        If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_SalesTaxcode") Then
                Throw New ExpressionFoundException("SalesTaxcode")
            Else
                m_SalesTaxcode = value
                MyBase.DirtyFields("SalesTaxcode") = "SalesTaxcode"
                AssignmentParams("@param_SalesTaxcode") = value
            End If
        Else
            Throw New NoCurrentCustomerRateCategoryException
        End If
    End Set
End Property

#End Region


#Region "Methods"

    ''' <summary>
    ''' Table is assigned only after the base constructor returns, so code run inside the base
    ''' constructor does not see this table name.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        Table = "CustomerRateCategory"

    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base constructor unchanged; this class
    ''' only adds the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        Table = "CustomerRateCategory"

    End Sub


    ''' <summary>
    ''' Reads the reader's current row by column name, so the result set must contain all eight
    ''' columns; GetOrdinal throws for a missing one. A null column leaves its field at its previous
    ''' value, not zero. Writing the fields directly skips the IsAffected check and the dirty and
    ''' parameter bookkeeping. Derived classes can override this to read more columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' A failure part-way through is rethrown to the caller, and fields already read keep their
        ' new values.
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("RateCode")) Then
                m_RateCode = CType(Reader.GetValue(Reader.GetOrdinal("RateCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Customercode")) Then
                m_Customercode = CType(Reader.GetValue(Reader.GetOrdinal("Customercode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CategoryType")) Then
                ' The conversion checks range, so a stored value outside 0 to 255, such as 300,
                ' throws an overflow error instead of being truncated.
                m_CategoryType = CType(Reader.GetValue(Reader.GetOrdinal("CategoryType")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Code")) Then
                ' A non-null value that is not text is converted to its string form by CType.
                m_Code = CType(Reader.GetValue(Reader.GetOrdinal("Code")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionMode")) Then
                m_TransactionMode = CType(Reader.GetValue(Reader.GetOrdinal("TransactionMode")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("RateMode")) Then
                m_RateMode = CType(Reader.GetValue(Reader.GetOrdinal("RateMode")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Percentage")) Then
                ' A decimal or integer column is widened to Double here, so a stored decimal 12.50
                ' becomes 12.5.
                m_Percentage = CType(Reader.GetValue(Reader.GetOrdinal("Percentage")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxcode")) Then
                ' Like the other integer columns, a value beyond the Integer range fails the
                ' conversion and ends the load at this point.
                m_SalesTaxcode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxcode")), Integer)
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
