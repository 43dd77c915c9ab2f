' Maps one row of the L_salesOrderDetail table onto typed fields and tracks pending changes
' through the GenericWrapper members it inherits. Rows come in through
' SetFieldValuesToFieldMembers, which copies each non-null column into its matching m_ field. Each
' property setter, and SetProperties in bulk, records a change by putting the column name in
' DirtyFields and the value in AssignmentParams under an "@param_" name. Every getter and setter
' refuses to work once IsAffected is True. GetProperties reads values back by name through
' reflection, so its keys must match the property names here once spaces are removed.
Imports Fennoren

''' <summary>
''' Both constructors are Protected and the class is MustInherit, so instances only come from a
''' derived class. The Serializable attribute lets the m_ fields below travel with an instance when
''' a formatter that honours the attribute serializes it.
''' </summary>
<Serializable()> Public MustInherit Class GenericL_salesOrderDetail
    Inherits GenericWrapper

#Region "Member Variables"
    ''' <summary>
    ''' Each m_ field holds the value last loaded from a row or assigned through its property. A
    ''' field starts at its type default (Nothing for strings, 0 for numbers). It keeps that value
    ''' when the column was NULL in the row read.
    ''' </summary>
    Private m_OrderNumber As String

    Private m_DivisionCode As String

    ''' <summary>
    ''' Integer columns such as this one are filled from whatever object the reader returns, so the
    ''' column's database type must convert to Integer.
    ''' </summary>
    Private m_ProductCode As Integer

    Private m_Qty As Double

    Private m_BatchCode As Integer

    Private m_Rate As Double

    Private m_SaleTaxCode As String

    Private m_Status As Integer

    Private m_BatchDescription As String

    Private m_TaxAmount As Double

    Private m_TransactionAmount As Double

    Private m_MRP As Double

    Private m_FreeQty As Double

    Private m_DiscAmt As Double

    Private m_DiscPer As Double

    ''' <summary>
    ''' Date is a value type, so a NULL OrderDate column leaves this at the default Date rather than
    ''' Nothing.
    ''' </summary>
    Private m_OrderDate As Date

    Private m_AttributeId As Integer

    Private m_AttributeValue As Integer

    Private m_AttributeValues As String

    Private m_Id As Integer

    Private m_PrintCount As Integer

    Private m_OrgCode As Integer

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Every property in this region follows the same pattern. The getter returns the field only
    ''' while IsAffected is False. The setter also refuses a column that already has an expression
    ''' parameter, then updates the field and records the change.
    ''' </summary>
    Public Property OrderNumber() As String
        Get
            ' When IsAffected is True even a plain read throws. Callers, including GetProperties
            ' through reflection, must check state before reading.
            If Me.IsAffected = False Then
                Return m_OrderNumber
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                ' A column cannot carry both an expression and a plain value. If
                ' "@param_OrderNumber" is already in ExpressionParams, the assignment is rejected
                ' before anything changes.
                If ExpressionParams.ContainsKey("@param_OrderNumber") Then
                    Throw New ExpressionFoundException("OrderNumber")
                End If
                ' The check above runs first, so a rejected assignment leaves the field,
                ' DirtyFields and AssignmentParams untouched.
                m_OrderNumber = Value
                ' DirtyFields is keyed and valued by the column name. Setting the same property
                ' twice leaves one entry, not two.
                DirtyFields("OrderNumber") = "OrderNumber"
                ' The parameter entry is overwritten on each set. Setting it to "A" and then "B"
                ' leaves "@param_OrderNumber" = "B".
                AssignmentParams("@param_OrderNumber") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    Public Property DivisionCode() As String
        Get
            If Me.IsAffected = False Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                End If
                m_DivisionCode = Value
                DirtyFields("DivisionCode") = "DivisionCode"
                AssignmentParams("@param_DivisionCode") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    Public Property ProductCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_ProductCode
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = Value
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams("@param_ProductCode") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Qty is a Double, so fractional quantities pass through unchanged. No setter here
    ''' recalculates amounts when Qty changes.
    ''' </summary>
    Public Property Qty() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Qty
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Qty") Then
                    Throw New ExpressionFoundException("Qty")
                End If
                m_Qty = Value
                DirtyFields("Qty") = "Qty"
                AssignmentParams("@param_Qty") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    Public Property BatchCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_BatchCode
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BatchCode") Then
                    Throw New ExpressionFoundException("BatchCode")
                End If
                m_BatchCode = Value
                DirtyFields("BatchCode") = "BatchCode"
                AssignmentParams("@param_BatchCode") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting Rate does not touch TaxAmount or TransactionAmount. Each is an independent column
    ''' that the caller must set itself.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Rate
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Rate") Then
                    Throw New ExpressionFoundException("Rate")
                End If
                m_Rate = Value
                DirtyFields("Rate") = "Rate"
                AssignmentParams("@param_Rate") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SaleTaxCode is a String. Like every String property here, a value of Nothing is accepted and
    ''' stored as given in both the field and AssignmentParams.
    ''' </summary>
    Public Property SaleTaxCode() As String
        Get
            If Me.IsAffected = False Then
                Return m_SaleTaxCode
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SaleTaxCode") Then
                    Throw New ExpressionFoundException("SaleTaxCode")
                End If
                m_SaleTaxCode = Value
                DirtyFields("SaleTaxCode") = "SaleTaxCode"
                AssignmentParams("@param_SaleTaxCode") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Status is stored as a plain Integer. This class attaches no meaning to particular values and
    ''' does no range check.
    ''' </summary>
    Public Property Status() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Status
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Status") Then
                    Throw New ExpressionFoundException("Status")
                End If
                m_Status = Value
                DirtyFields("Status") = "Status"
                AssignmentParams("@param_Status") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    Public Property BatchDescription() As String
        Get
            If Me.IsAffected = False Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then
                    Throw New ExpressionFoundException("BatchDescription")
                End If
                m_BatchDescription = Value
                DirtyFields("BatchDescription") = "BatchDescription"
                AssignmentParams("@param_BatchDescription") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TaxAmount is not derived from Rate, Qty or SaleTaxCode anywhere in this class. A caller who
    ''' changes those must also set this.
    ''' </summary>
    Public Property TaxAmount() As Double
        Get
            If Me.IsAffected = False Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TaxAmount") Then
                    Throw New ExpressionFoundException("TaxAmount")
                End If
                m_TaxAmount = Value
                DirtyFields("TaxAmount") = "TaxAmount"
                AssignmentParams("@param_TaxAmount") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransactionAmount is stored as given. The class does not compute it from Qty, Rate,
    ''' discounts or tax.
    ''' </summary>
    Public Property TransactionAmount() As Double
        Get
            If Me.IsAffected = False Then
                Return m_TransactionAmount
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransactionAmount") Then
                    Throw New ExpressionFoundException("TransactionAmount")
                End If
                m_TransactionAmount = Value
                DirtyFields("TransactionAmount") = "TransactionAmount"
                AssignmentParams("@param_TransactionAmount") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' MRP is kept apart from Rate; no code here compares or links the two.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Me.IsAffected = False Then
                Return m_MRP
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                End If
                m_MRP = Value
                DirtyFields("MRP") = "MRP"
                AssignmentParams("@param_MRP") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeQty is separate from Qty; setting one leaves the other as it was.
    ''' </summary>
    Public Property FreeQty() As Double
        Get
            If Me.IsAffected = False Then
                Return m_FreeQty
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FreeQty") Then
                    Throw New ExpressionFoundException("FreeQty")
                End If
                m_FreeQty = Value
                DirtyFields("FreeQty") = "FreeQty"
                AssignmentParams("@param_FreeQty") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscAmt and DiscPer are independent columns. Setting one does not recompute the other, so
    ''' the caller keeps them consistent.
    ''' </summary>
    Public Property DiscAmt() As Double
        Get
            If Me.IsAffected = False Then
                Return m_DiscAmt
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DiscAmt") Then
                    Throw New ExpressionFoundException("DiscAmt")
                End If
                m_DiscAmt = Value
                DirtyFields("DiscAmt") = "DiscAmt"
                AssignmentParams("@param_DiscAmt") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter does not limit DiscPer to any range; any Double is stored.
    ''' </summary>
    Public Property DiscPer() As Double
        Get
            If Me.IsAffected = False Then
                Return m_DiscPer
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DiscPer") Then
                    Throw New ExpressionFoundException("DiscPer")
                End If
                m_DiscPer = Value
                DirtyFields("DiscPer") = "DiscPer"
                AssignmentParams("@param_DiscPer") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' OrderDate uses the same gate. A Date is always a value, so assigning here always records a
    ''' parameter, never Nothing.
    ''' </summary>
    Public Property OrderDate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_OrderDate
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrderDate") Then
                    Throw New ExpressionFoundException("OrderDate")
                End If
                m_OrderDate = Value
                DirtyFields("OrderDate") = "OrderDate"
                AssignmentParams("@param_OrderDate") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' AttributeId, AttributeValue and AttributeValues are three separate columns. Setting one does
    ''' not affect the others.
    ''' </summary>
    Public Property AttributeId() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_AttributeId
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AttributeId") Then
                    Throw New ExpressionFoundException("AttributeId")
                End If
                m_AttributeId = Value
                DirtyFields("AttributeId") = "AttributeId"
                AssignmentParams("@param_AttributeId") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    Public Property AttributeValue() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_AttributeValue
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AttributeValue") Then
                    Throw New ExpressionFoundException("AttributeValue")
                End If
                m_AttributeValue = Value
                DirtyFields("AttributeValue") = "AttributeValue"
                AssignmentParams("@param_AttributeValue") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' AttributeValues is a String holding whatever text the caller assigns. This class does not
    ''' parse or split it.
    ''' </summary>
    Public Property AttributeValues() As String
        Get
            If Me.IsAffected = False Then
                Return m_AttributeValues
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AttributeValues") Then
                    Throw New ExpressionFoundException("AttributeValues")
                End If
                m_AttributeValues = Value
                DirtyFields("AttributeValues") = "AttributeValues"
                AssignmentParams("@param_AttributeValues") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Id is settable like any other column. Assigning it marks "Id" dirty and puts it in
    ''' AssignmentParams like any other field.
    ''' </summary>
    Public Property Id() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Id
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New ExpressionFoundException("Id")
                End If
                m_Id = Value
                DirtyFields("Id") = "Id"
                AssignmentParams("@param_Id") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PrintCount is only stored here. Nothing in this class increments it.
    ''' </summary>
    Public Property PrintCount() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_PrintCount
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PrintCount") Then
                    Throw New ExpressionFoundException("PrintCount")
                End If
                m_PrintCount = Value
                DirtyFields("PrintCount") = "PrintCount"
                AssignmentParams("@param_PrintCount") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' OrgCode is the last of the column properties. It follows the same gate, expression check and
    ''' dirty marking as the others.
    ''' </summary>
    Public Property OrgCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_OrgCode
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrgCode") Then
                    Throw New ExpressionFoundException("OrgCode")
                End If
                m_OrgCode = Value
                DirtyFields("OrgCode") = "OrgCode"
                AssignmentParams("@param_OrgCode") = Value
            Else
                Throw New NoCurrentL_salesOrderDetailException
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Sets Table after MyBase.New returns, so the base constructor runs before Table names this
    ''' table. The transaction is optional and is passed to the base unchanged.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "L_salesOrderDetail"
    End Sub

    ''' <summary>
    ''' Passes the condition, connection, transaction and lock flag straight to the base
    ''' constructor, then assigns the table name. Anything the base constructor does with the
    ''' condition runs before Table is set here.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "L_salesOrderDetail"
    End Sub

    ''' <summary>
    ''' Copies the current reader row into the m_ fields only, without touching DirtyFields or
    ''' AssignmentParams, so loaded values are not treated as changes. The reader must already be
    ''' positioned on a row. Every column named below must be present, because GetOrdinal throws for
    ''' a name the result set lacks.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try

            ' Each column is tested for NULL first. A NULL column skips the assignment, so the
            ' field keeps its earlier value instead of failing a conversion.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderNumber")) Then
                ' GetValue returns Object, and Visual Basic converts it to the field's type at run
                ' time. A column whose value cannot convert raises an exception here, and fields
                ' already filled keep their new values.
                m_OrderNumber = Reader.GetValue(Reader.GetOrdinal("OrderNumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                ' A numeric column with a fractional value is rounded when converted to the
                ' Integer field, not rejected.
                m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Qty")) Then
                m_Qty = Reader.GetValue(Reader.GetOrdinal("Qty"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
                m_BatchCode = Reader.GetValue(Reader.GetOrdinal("BatchCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
                m_Rate = Reader.GetValue(Reader.GetOrdinal("Rate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleTaxCode")) Then
                m_SaleTaxCode = Reader.GetValue(Reader.GetOrdinal("SaleTaxCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then
                m_Status = Reader.GetValue(Reader.GetOrdinal("Status"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
                m_BatchDescription = Reader.GetValue(Reader.GetOrdinal("BatchDescription"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
                m_TaxAmount = Reader.GetValue(Reader.GetOrdinal("TaxAmount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionAmount")) Then
                m_TransactionAmount = Reader.GetValue(Reader.GetOrdinal("TransactionAmount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
                m_FreeQty = Reader.GetValue(Reader.GetOrdinal("FreeQty"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) Then
                m_DiscAmt = Reader.GetValue(Reader.GetOrdinal("DiscAmt"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) Then
                m_DiscPer = Reader.GetValue(Reader.GetOrdinal("DiscPer"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) Then
                ' The value must convert to Date. A text column holding a date string would go
                ' through Visual Basic's string-to-date conversion.
                m_OrderDate = Reader.GetValue(Reader.GetOrdinal("OrderDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeId")) Then
                m_AttributeId = Reader.GetValue(Reader.GetOrdinal("AttributeId"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeValue")) Then
                m_AttributeValue = Reader.GetValue(Reader.GetOrdinal("AttributeValue"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeValues")) Then
                m_AttributeValues = Reader.GetValue(Reader.GetOrdinal("AttributeValues"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                ' Id is loaded like any other column, with no special handling.
                m_Id = Reader.GetValue(Reader.GetOrdinal("Id"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then
                m_PrintCount = Reader.GetValue(Reader.GetOrdinal("PrintCount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgCode")) Then
                ' OrgCode is the last column read. A failure here leaves every earlier field
                ' already updated from this row.
                m_OrgCode = Reader.GetValue(Reader.GetOrdinal("OrgCode"))
            End If


        Catch ex As Exception
            ' Any exception from a reader call or a conversion is thrown again to the caller.
            ' Nothing is undone, so the fields may be partly filled.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Bulk form of the property setters. Each key, with its spaces removed, is recorded in
    ''' DirtyFields and AssignmentParams. Unlike the setters it does not check IsAffected or
    ''' ExpressionParams, and it does not update the m_ fields, so getters still return the earlier
    ''' values.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
        Try
            Dim Key As String
            ' The loop only writes to DirtyFields and AssignmentParams, never to PropertyTable, so
            ' enumerating its Keys directly is fine. Hashtable enumeration order is unspecified.
            For Each Key In PropertyTable.Keys

                ' The dirty entry is keyed and valued by the name with its spaces removed;
                ' concatenating with empty strings changes nothing further.
                DirtyFields(Replace(Key.ToString, " ", "")) = "" & Replace(Key.ToString, " ", "") & ""
                ' Spaces are removed from both the parameter name and the DirtyFields key. For a key
                ' "Order Number", DirtyFields gets "OrderNumber" and AssignmentParams gets
                ' "@param_OrderNumber". Keys are not checked against the known properties, and a
                ' value of Nothing is stored as given.
                AssignmentParams("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable(Key)
            Next
        Catch ex As Exception
            ' A key that is not a String fails the loop variable conversion and is thrown again
            ' here. Keys processed before it stay recorded.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills each value in PropertyTable with the current value of the property named by its key.
    ''' Keys with spaces are matched after removing them, so "Order Number" reads OrderNumber.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
        Dim Key As String
        ' Writing to a Hashtable while enumerating its Keys invalidates the enumerator. The keys
        ' are first copied here, then the loop below walks the copy while it overwrites values in
        ' the original.
        Dim DuplicatePropertyTable As New Collections.Hashtable
        Try
            ' The runtime type is used, so public properties added by a derived class can also be
            ' read by name.
            Dim CurrentTipeInfo As Type = Me.GetType
            For Each Key In PropertyTable.Keys
                ' Add cannot meet a duplicate here, because the keys come from another Hashtable
                ' and are already unique.
                DuplicatePropertyTable.Add(Key, PropertyTable(Key))
            Next
            For Each Key In DuplicatePropertyTable.Keys
                ' Reflection lookup is by exact, case-sensitive name among public properties.
                ' "orderNumber" therefore finds nothing and falls to the exception below.
                Dim Property1 As Reflection.PropertyInfo = CurrentTipeInfo.GetProperty(Replace(Key, " ", ""))
                If Not Property1 Is Nothing Then
                    ' The value comes through the property getter, not the field. If IsAffected is
                    ' True the getter throws, and reflection reports it wrapped in a
                    ' TargetInvocationException.
                    PropertyTable(Key) = Property1.GetValue(Me, Nothing)
                Else
                    ' An unknown key aborts the loop. Keys handled before it already hold their
                    ' new values, and the rest keep what the caller put in.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type L_salesOrderDetail", Replace(Key, " ", ""), "L_salesOrderDetail")
                End If
            Next
        Catch ex As Exception
            ' Exceptions from lookup or getters go to the caller. PropertyTable may then be partly
            ' updated.
            Throw ex
        End Try

    End Sub

End Class
