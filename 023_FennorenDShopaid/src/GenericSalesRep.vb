Imports Fennoren.ErrorMessage

''' <summary>
''' Abstract base for one row of the SalesRep table. Values loaded from the database live in the m_
''' members. Changes for saving are recorded in DirtyFields and AssignmentParams, and no other state
''' is kept here. Derived classes supply the concrete type that callers create.
''' </summary>
<Serializable()> Public MustInherit Class GenericSalesRep

    Inherits GenericWrapper


#Region "Class Members"

    ''' <summary>
    ''' Loaded from the Salesmancode column and exposed through the Salesmancode property. It stays
    ''' 0 until a non-NULL value is loaded or the setter runs, so a 0 here cannot be told apart from
    ''' a stored 0.
    ''' </summary>
    Private m_Salesmancode As Integer

    ''' <summary>
    ''' Every String member in this region starts as Nothing, not as an empty string. The getters
    ''' return that Nothing unchanged, so callers that concatenate or compare these values must
    ''' allow for it.
    ''' </summary>
    Private m_Salesmanname As String

    Private m_Abbreviation As String

    ''' <summary>
    ''' The three address lines are independent members. Nothing here joins them, trims them or
    ''' requires them to be filled in order, so a blank second line between two filled ones is kept
    ''' as loaded.
    ''' </summary>
    Private m_Address1 As String

    Private m_Address2 As String

    Private m_Address3 As String

    ''' <summary>
    ''' Held as an Integer, so the loader's CInt has to succeed on whatever the Citycode column
    ''' holds. A text column with a non-numeric value stops the whole load at this column.
    ''' </summary>
    Private m_Citycode As Integer

    Private m_State As String

    ''' <summary>
    ''' Kept as a String, so a value such as "012345" keeps its leading zero, which an Integer
    ''' member would drop.
    ''' </summary>
    Private m_Pincode As String

    Private m_Phone As String

    Private m_Email As String

    ''' <summary>
    ''' Holds the column text exactly as CStr returns it. This class applies no other conversion to
    ''' it on load or on assignment.
    ''' </summary>
    Private m_Password As String

    ''' <summary>
    ''' Nothing in this class stamps the two date members when another field changes. A caller that
    ''' wants them current has to assign them through their properties before saving.
    ''' </summary>
    Private m_CreationDate As Date

    Private m_ModifiedDate As Date

    ''' <summary>
    ''' Like the dates, the two user-name members change only through their own setters or a load.
    ''' Editing any other property leaves them as they were.
    ''' </summary>
    Private m_CreatedbyUser As String

    Private m_ModifiedbyUser As String

    Private m_isActive As Boolean

    Private m_MobileNumber As String

    ''' <summary>
    ''' The three eligibility flags and the four commission values are separate members. No code
    ''' here ties a flag to its commission, so a commission can be nonzero while the matching flag
    ''' is False.
    ''' </summary>
    Private m_OrderEligible As Boolean

    Private m_DeliveryEligible As Boolean

    Private m_PaymentEligible As Boolean

    ''' <summary>
    ''' No range is checked on load or on assignment, so a negative or very large commission is held
    ''' and passed on as given.
    ''' </summary>
    Private m_OrderCommission As Double

    Private m_DeliveryCommission As Double

    Private m_PaymentCommission As Double

    Private m_DelayedPaymentCommission As Double

    Private m_ReceiptFromNo As Integer

    Private m_ReceiptToNo As Integer

    ''' <summary>
    ''' A String even though Salesmancode is an Integer, so a code in any text format can be stored
    ''' here.
    ''' </summary>
    Private m_OldCode As String

    ''' <summary>
    ''' Each password member has its own column, property, dirty-field key and parameter name.
    ''' Changing one of them leaves the others untouched and unsaved.
    ''' </summary>
    Private m_MobilePassword As String

    Private m_WebAccessPassword As String

    ''' <summary>
    ''' A String, unlike the Integer area-manager and customer codes that follow it. The loader
    ''' therefore uses CStr here and CInt for those two.
    ''' </summary>
    Private m_DivisionCode As String

    Private m_AreaManagerCode As Integer

    Private m_CustomerCode As Integer

    ''' <summary>
    ''' The acknowledgement number and its page number are stored as two separate Integers. Nothing
    ''' in this class advances either one or keeps them in step.
    ''' </summary>
    Private m_LastBillAckNumber As Integer

    Private m_LastBillAckPageNo As Integer

    Private m_CanFixAppointment As Boolean

    Private m_IsInternalSalesrep As Integer
    ''' <summary>
    ''' The members from here to the end of the region follow the same load and property pattern as
    ''' those above, each tied to a column and a property of the same name.
    ''' </summary>
    Private m_AllowSMS As Boolean
    Private m_WaiterBasedOperation As Boolean
    Private m_PickListGeneration As Boolean
    ''' <summary>
    ''' The cash-pickup flag and its password are independent. Turning the flag off through its
    ''' setter neither clears nor saves the password.
    ''' </summary>
    Private m_EnableCashPickup As Boolean
    Private m_CashPickupPassword As String


    '------------------------------------------------------------------------------------
#End Region

#Region "Protected methods"

    ''' <summary>
    ''' The base constructor runs before Table is assigned, because MyBase.New must be the first
    ''' statement. Anything it does therefore runs before the table name is set here.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Every instance of this class and its subclasses targets the SalesRep table. The
        ' GetProperties error message also names SalesRep.
        MyBase.Table = "SalesRep"
    End Sub

    ''' <summary>
    ''' The Condition and the lock flag are passed to the base unchanged. Table is set only after
    ''' the base constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Both constructors assign the same literal. A derived class that needs another table name
        ' has to overwrite Table after calling either one.
        MyBase.Table = "SalesRep"
    End Sub

    ''' <summary>
    ''' Copies one row into the members without going through the property setters, so a load never
    ''' marks fields dirty or adds assignment parameters. Every column is looked up by name, and
    ''' GetOrdinal throws IndexOutOfRangeException for a missing column, so the reader must carry
    ''' all of these columns. Derived classes override this to read further columns, and they should
    ''' call this version so the base columns still load.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Each column is looked up by name twice, once for IsDBNull and once for GetValue.
        ' Renaming a column therefore means changing both string literals in its block.
        Try
            ' A NULL column leaves its member unchanged. On a fresh object that is the type
            ' default (0, Nothing, False or Date.MinValue). On an object reused for another row,
            ' it is the previous row's value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salesmancode")) Then
                ' CInt rounds a fractional value to the nearest even integer, so 2.5 becomes 2 and
                ' 3.5 becomes 4. It throws OverflowException outside the Integer range.
                m_Salesmancode = CInt(Reader.GetValue(Reader.GetOrdinal("Salesmancode")))
            End If
            ' CStr on a column that is not text, such as a number, returns the value's text form,
            ' so the member takes that text.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salesmanname")) Then
                m_Salesmanname = CStr(Reader.GetValue(Reader.GetOrdinal("Salesmanname")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                m_Abbreviation = CStr(Reader.GetValue(Reader.GetOrdinal("Abbreviation")))
            End If
            ' The address columns are tested one by one. A NULL Address2 beside a non-NULL
            ' Address3 is loaded as it stands, with no shifting of lines.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then
                m_Address1 = CStr(Reader.GetValue(Reader.GetOrdinal("Address1")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then
                m_Address2 = CStr(Reader.GetValue(Reader.GetOrdinal("Address2")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then
                m_Address3 = CStr(Reader.GetValue(Reader.GetOrdinal("Address3")))
            End If
            ' Citycode goes through the same CInt rounding and overflow rules as Salesmancode.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Citycode")) Then
                m_Citycode = CInt(Reader.GetValue(Reader.GetOrdinal("Citycode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then
                m_State = CStr(Reader.GetValue(Reader.GetOrdinal("State")))
            End If
            ' CStr turns a numeric column value such as 12345 into "12345". A leading zero that a
            ' numeric column never stored is not restored here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then
                m_Pincode = CStr(Reader.GetValue(Reader.GetOrdinal("Pincode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Phone")) Then
                m_Phone = CStr(Reader.GetValue(Reader.GetOrdinal("Phone")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Email")) Then
                m_Email = CStr(Reader.GetValue(Reader.GetOrdinal("Email")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Password")) Then
                m_Password = CStr(Reader.GetValue(Reader.GetOrdinal("Password")))
            End If
            ' A NULL date leaves Date.MinValue on a fresh object, not Nothing, because Date is a
            ' value type.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                ' CDate takes a DateTime value as it is. A text column is parsed using the current
                ' culture, so the same text can give different dates under different culture
                ' settings.
                m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If
            ' The two user columns load as plain text with no check that the names refer to
            ' anything.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
            End If
            ' CBool turns any nonzero number into True and zero into False. A string column must
            ' hold "True" or "False" or a number, or the conversion throws.
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
            End If
            ' Read as text, so formatting characters such as spaces or a leading plus sign are
            ' kept.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MobileNumber")) Then
                m_MobileNumber = CStr(Reader.GetValue(Reader.GetOrdinal("MobileNumber")))
            End If
            ' Each eligibility flag is read on its own. A NULL in one flag does not affect the
            ' others.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderEligible")) Then
                m_OrderEligible = CBool(Reader.GetValue(Reader.GetOrdinal("OrderEligible")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryEligible")) Then
                m_DeliveryEligible = CBool(Reader.GetValue(Reader.GetOrdinal("DeliveryEligible")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentEligible")) Then
                m_PaymentEligible = CBool(Reader.GetValue(Reader.GetOrdinal("PaymentEligible")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderCommission")) Then
                ' Commissions are read as Double, so values stored as exact decimals may come back
                ' with binary rounding, for example 0.1 as 0.1000000000000000055.
                m_OrderCommission = CDbl(Reader.GetValue(Reader.GetOrdinal("OrderCommission")))
            End If
            ' Delivery, payment and delayed-payment commissions use the same CDbl conversion and
            ' Double rounding as the order commission.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryCommission")) Then
                m_DeliveryCommission = CDbl(Reader.GetValue(Reader.GetOrdinal("DeliveryCommission")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentCommission")) Then
                m_PaymentCommission = CDbl(Reader.GetValue(Reader.GetOrdinal("PaymentCommission")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DelayedPaymentCommission")) Then
                m_DelayedPaymentCommission = CDbl(Reader.GetValue(Reader.GetOrdinal("DelayedPaymentCommission")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptFromNo")) Then
                ' The receipt range is loaded as two independent integers. No relation between
                ' ReceiptFromNo and ReceiptToNo is enforced here or in their setters.
                m_ReceiptFromNo = CInt(Reader.GetValue(Reader.GetOrdinal("ReceiptFromNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptToNo")) Then
                m_ReceiptToNo = CInt(Reader.GetValue(Reader.GetOrdinal("ReceiptToNo")))
            End If
            ' Read with CStr, so a numeric OldCode column becomes its text form, for example 42
            ' becomes "42".
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                m_OldCode = CStr(Reader.GetValue(Reader.GetOrdinal("OldCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MobilePassword")) Then
                m_MobilePassword = CStr(Reader.GetValue(Reader.GetOrdinal("MobilePassword")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("WebAccessPassword")) Then
                m_WebAccessPassword = CStr(Reader.GetValue(Reader.GetOrdinal("WebAccessPassword")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = CStr(Reader.GetValue(Reader.GetOrdinal("DivisionCode")))
            End If
            ' The area manager and customer codes go through CInt, so a fractional or out-of-range
            ' value is handled by the same rounding and overflow rules noted above.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AreaManagerCode")) Then
                m_AreaManagerCode = CInt(Reader.GetValue(Reader.GetOrdinal("AreaManagerCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                m_CustomerCode = CInt(Reader.GetValue(Reader.GetOrdinal("CustomerCode")))
            End If
            ' Both acknowledgement columns are read independently. A NULL page number leaves the
            ' page member as it was even when the number loads.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillAckNumber")) Then
                m_LastBillAckNumber = CInt(Reader.GetValue(Reader.GetOrdinal("LastBillAckNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillAckPageNo")) Then
                m_LastBillAckPageNo = CInt(Reader.GetValue(Reader.GetOrdinal("LastBillAckPageNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CanFixAppointment")) Then
                m_CanFixAppointment = CBool(Reader.GetValue(Reader.GetOrdinal("CanFixAppointment")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsInternalSalesrep")) Then
                ' This column is read as an Integer, not a Boolean, so any numeric code the
                ' database holds is kept as is rather than collapsed to True or False.
                m_IsInternalSalesrep = CInt(Reader.GetValue(Reader.GetOrdinal("IsInternalSalesrep")))
            End If
            ' The columns from here to the end are looked up last. If the reader lacks any one of
            ' them, GetOrdinal throws only after every earlier member has been overwritten.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllowSMS")) Then
                m_AllowSMS = CBool(Reader.GetValue(Reader.GetOrdinal("AllowSMS")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("WaiterBasedOperation")) Then
                m_WaiterBasedOperation = CBool(Reader.GetValue(Reader.GetOrdinal("WaiterBasedOperation")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PickListGeneration")) Then
                m_PickListGeneration = CBool(Reader.GetValue(Reader.GetOrdinal("PickListGeneration")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("EnableCashPickup")) Then
                m_EnableCashPickup = CBool(Reader.GetValue(Reader.GetOrdinal("EnableCashPickup")))
            End If
            ' This is the last column. Reaching the end without an exception means each column was
            ' either copied or, when NULL, left as it was.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashPickupPassword")) Then
                m_CashPickupPassword = CStr(Reader.GetValue(Reader.GetOrdinal("CashPickupPassword")))
            End If
        Catch ex As Exception
            ' Any lookup or conversion failure propagates to the caller. Members assigned before
            ' the failing column keep their new values, so the object can be left holding part of
            ' a row.
            Throw ex
        End Try
    End Sub

#End Region

#Region "Class Properties"

    ''' <summary>
    ''' The setter allows the key column to be reassigned like any other column. Nothing here stops
    ''' Salesmancode from changing after a load.
    ''' </summary>
    Public Property Salesmancode() As Integer
        Get
            ' Reads throw while IsAffected is true, so callers must check IsAffected before
            ' reading, or catch NoCurrentSalesRepException. Every property in this region follows
            ' the same pattern as this one.
            If IsAffected Then
                ' Thrown before any member is touched, so a refused read has no side effect on the
                ' object's state.
                Throw New NoCurrentSalesRepException
            Else
                Return m_Salesmancode
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Writes are refused in the same state in which reads are refused.
            If Not IsAffected Then
                ' A column that already has an expression parameter cannot also take a literal
                ' value. The setter throws before anything changes, so the member and both tables
                ' stay as they were.
                If ExpressionParams.ContainsKey("@param_Salesmancode") Then
                    ' The exception receives the bare column name, without the "@param_" prefix
                    ' that the dictionary key carries.
                    Throw New ExpressionFoundException("Salesmancode")
                Else
                    m_Salesmancode = Value
                    ' The column name is used as both key and value, so setting the property again
                    ' keeps a single entry. Assigning the value the field already holds still
                    ' marks it dirty and saves it.
                    DirtyFields("Salesmancode") = "Salesmancode"
                    ' The parameter name is "@param_" followed by the column name with no
                    ' separator. SetProperties builds the same names, so its entries and the
                    ' setter's entries overwrite each other.
                    AssignmentParams("@param_Salesmancode") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' A Nothing value is accepted and recorded in AssignmentParams as Nothing, the same way as any
    ''' other string.
    ''' </summary>
    Public Property Salesmanname() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_Salesmanname
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Salesmanname") Then
                    Throw New ExpressionFoundException("Salesmanname")
                Else
                    m_Salesmanname = Value
                    DirtyFields("Salesmanname") = "Salesmanname"
                    AssignmentParams("@param_Salesmanname") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Follows the same pattern as Salesmancode. Nothing limits the text's length or content here.
    ''' </summary>
    Public Property Abbreviation() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_Abbreviation
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New ExpressionFoundException("Abbreviation")
                Else
                    m_Abbreviation = Value
                    DirtyFields("Abbreviation") = "Abbreviation"
                    AssignmentParams("@param_Abbreviation") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Each address line is set and saved on its own. Changing Address1 marks only Address1 dirty.
    ''' </summary>
    Public Property Address1() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_Address1
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address1") Then
                    Throw New ExpressionFoundException("Address1")
                Else
                    m_Address1 = Value
                    DirtyFields("Address1") = "Address1"
                    AssignmentParams("@param_Address1") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    Public Property Address2() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_Address2
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address2") Then
                    Throw New ExpressionFoundException("Address2")
                Else
                    m_Address2 = Value
                    DirtyFields("Address2") = "Address2"
                    AssignmentParams("@param_Address2") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    Public Property Address3() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_Address3
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Address3") Then
                    Throw New ExpressionFoundException("Address3")
                Else
                    m_Address3 = Value
                    DirtyFields("Address3") = "Address3"
                    AssignmentParams("@param_Address3") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    Public Property Citycode() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_Citycode
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Citycode") Then
                    Throw New ExpressionFoundException("Citycode")
                Else
                    m_Citycode = Value
                    DirtyFields("Citycode") = "Citycode"
                    AssignmentParams("@param_Citycode") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' GetProperties finds this property only by the exact key "State" or by a spaced form that
    ''' strips down to it.
    ''' </summary>
    Public Property State() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_State
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_State") Then
                    Throw New ExpressionFoundException("State")
                Else
                    m_State = Value
                    DirtyFields("State") = "State"
                    AssignmentParams("@param_State") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' The setter takes any string, including Nothing or an empty string, with no format check.
    ''' </summary>
    Public Property Pincode() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_Pincode
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Pincode") Then
                    Throw New ExpressionFoundException("Pincode")
                Else
                    m_Pincode = Value
                    DirtyFields("Pincode") = "Pincode"
                    AssignmentParams("@param_Pincode") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    Public Property Phone() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_Phone
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Phone") Then
                    Throw New ExpressionFoundException("Phone")
                Else
                    m_Phone = Value
                    DirtyFields("Phone") = "Phone"
                    AssignmentParams("@param_Phone") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    Public Property Email() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_Email
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Email") Then
                    Throw New ExpressionFoundException("Email")
                Else
                    m_Email = Value
                    DirtyFields("Email") = "Email"
                    AssignmentParams("@param_Email") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' While IsAffected is false, the getter returns the loaded text to any caller, in the same way
    ''' as every other property.
    ''' </summary>
    Public Property Password() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_Password
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Password") Then
                    Throw New ExpressionFoundException("Password")
                Else
                    m_Password = Value
                    DirtyFields("Password") = "Password"
                    AssignmentParams("@param_Password") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' A Date that was never loaded reads as Date.MinValue. Assigning that back still marks the
    ''' column dirty and records Date.MinValue as the value to save.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_CreationDate
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' No code here updates ModifiedDate when other properties change. It is saved only when a
    ''' caller assigns it.
    ''' </summary>
    Public Property ModifiedDate() As Date
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_ModifiedDate
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    Public Property CreatedbyUser() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_CreatedbyUser
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    Public Property ModifiedbyUser() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_ModifiedbyUser
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' The lower-case first letter is part of the property name. Because GetProperties looks names
    ''' up case-sensitively, a key of "IsActive" is not found and only "isActive" works.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_isActive
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    DirtyFields("isActive") = "isActive"
                    AssignmentParams("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    Public Property MobileNumber() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_MobileNumber
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MobileNumber") Then
                    Throw New ExpressionFoundException("MobileNumber")
                Else
                    m_MobileNumber = Value
                    DirtyFields("MobileNumber") = "MobileNumber"
                    AssignmentParams("@param_MobileNumber") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Setting this flag changes neither the order commission nor any other eligibility flag.
    ''' </summary>
    Public Property OrderEligible() As Boolean
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_OrderEligible
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderEligible") Then
                    Throw New ExpressionFoundException("OrderEligible")
                Else
                    m_OrderEligible = Value
                    DirtyFields("OrderEligible") = "OrderEligible"
                    AssignmentParams("@param_OrderEligible") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    Public Property DeliveryEligible() As Boolean
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_DeliveryEligible
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeliveryEligible") Then
                    Throw New ExpressionFoundException("DeliveryEligible")
                Else
                    m_DeliveryEligible = Value
                    DirtyFields("DeliveryEligible") = "DeliveryEligible"
                    AssignmentParams("@param_DeliveryEligible") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    Public Property PaymentEligible() As Boolean
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_PaymentEligible
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaymentEligible") Then
                    Throw New ExpressionFoundException("PaymentEligible")
                Else
                    m_PaymentEligible = Value
                    DirtyFields("PaymentEligible") = "PaymentEligible"
                    AssignmentParams("@param_PaymentEligible") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Setting 0.1 records the Double 0.1 as the parameter value. No rounding to a fixed number of
    ''' decimals happens here.
    ''' </summary>
    Public Property OrderCommission() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_OrderCommission
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderCommission") Then
                    Throw New ExpressionFoundException("OrderCommission")
                Else
                    m_OrderCommission = Value
                    DirtyFields("OrderCommission") = "OrderCommission"
                    AssignmentParams("@param_OrderCommission") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Same pattern as OrderCommission. The value is stored and recorded as a Double.
    ''' </summary>
    Public Property DeliveryCommission() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_DeliveryCommission
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeliveryCommission") Then
                    Throw New ExpressionFoundException("DeliveryCommission")
                Else
                    m_DeliveryCommission = Value
                    DirtyFields("DeliveryCommission") = "DeliveryCommission"
                    AssignmentParams("@param_DeliveryCommission") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    Public Property PaymentCommission() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_PaymentCommission
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaymentCommission") Then
                    Throw New ExpressionFoundException("PaymentCommission")
                Else
                    m_PaymentCommission = Value
                    DirtyFields("PaymentCommission") = "PaymentCommission"
                    AssignmentParams("@param_PaymentCommission") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    Public Property DelayedPaymentCommission() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_DelayedPaymentCommission
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DelayedPaymentCommission") Then
                    Throw New ExpressionFoundException("DelayedPaymentCommission")
                Else
                    m_DelayedPaymentCommission = Value
                    DirtyFields("DelayedPaymentCommission") = "DelayedPaymentCommission"
                    AssignmentParams("@param_DelayedPaymentCommission") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Setting ReceiptFromNo to 500 while ReceiptToNo is 100 is accepted, because each setter
    ''' checks only IsAffected and ExpressionParams.
    ''' </summary>
    Public Property ReceiptFromNo() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_ReceiptFromNo
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReceiptFromNo") Then
                    Throw New ExpressionFoundException("ReceiptFromNo")
                Else
                    m_ReceiptFromNo = Value
                    DirtyFields("ReceiptFromNo") = "ReceiptFromNo"
                    AssignmentParams("@param_ReceiptFromNo") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Changing only ReceiptToNo marks only that column dirty, so a save carries only the new upper
    ''' number.
    ''' </summary>
    Public Property ReceiptToNo() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_ReceiptToNo
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReceiptToNo") Then
                    Throw New ExpressionFoundException("ReceiptToNo")
                Else
                    m_ReceiptToNo = Value
                    DirtyFields("ReceiptToNo") = "ReceiptToNo"
                    AssignmentParams("@param_ReceiptToNo") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    Public Property OldCode() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_OldCode
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New ExpressionFoundException("OldCode")
                Else
                    m_OldCode = Value
                    DirtyFields("OldCode") = "OldCode"
                    AssignmentParams("@param_OldCode") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Independent of Password. Assigning one never marks the other dirty.
    ''' </summary>
    Public Property MobilePassword() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_MobilePassword
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MobilePassword") Then
                    Throw New ExpressionFoundException("MobilePassword")
                Else
                    m_MobilePassword = Value
                    DirtyFields("MobilePassword") = "MobilePassword"
                    AssignmentParams("@param_MobilePassword") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Stored and recorded exactly as assigned. The getter returns the same text back.
    ''' </summary>
    Public Property WebAccessPassword() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_WebAccessPassword
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_WebAccessPassword") Then
                    Throw New ExpressionFoundException("WebAccessPassword")
                Else
                    m_WebAccessPassword = Value
                    DirtyFields("WebAccessPassword") = "WebAccessPassword"
                    AssignmentParams("@param_WebAccessPassword") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    Public Property DivisionCode() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_DivisionCode
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else
                    m_DivisionCode = Value
                    DirtyFields("DivisionCode") = "DivisionCode"
                    AssignmentParams("@param_DivisionCode") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' An Integer, so assigning a code records a boxed Integer parameter. No lookup checks that the
    ''' code exists.
    ''' </summary>
    Public Property AreaManagerCode() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_AreaManagerCode
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AreaManagerCode") Then
                    Throw New ExpressionFoundException("AreaManagerCode")
                Else
                    m_AreaManagerCode = Value
                    DirtyFields("AreaManagerCode") = "AreaManagerCode"
                    AssignmentParams("@param_AreaManagerCode") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    Public Property CustomerCode() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_CustomerCode
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    m_CustomerCode = Value
                    DirtyFields("CustomerCode") = "CustomerCode"
                    AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Nothing here advances this number. A caller has to read it, work out the next value and
    ''' assign it back before saving.
    ''' </summary>
    Public Property LastBillAckNumber() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_LastBillAckNumber
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillAckNumber") Then
                    Throw New ExpressionFoundException("LastBillAckNumber")
                Else
                    m_LastBillAckNumber = Value
                    DirtyFields("LastBillAckNumber") = "LastBillAckNumber"
                    AssignmentParams("@param_LastBillAckNumber") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Set independently of LastBillAckNumber, so updating only one of the pair saves only that
    ''' one.
    ''' </summary>
    Public Property LastBillAckPageNo() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_LastBillAckPageNo
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillAckPageNo") Then
                    Throw New ExpressionFoundException("LastBillAckPageNo")
                Else
                    m_LastBillAckPageNo = Value
                    DirtyFields("LastBillAckPageNo") = "LastBillAckPageNo"
                    AssignmentParams("@param_LastBillAckPageNo") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Same Boolean pattern as the eligibility flags. The value is recorded as True or False.
    ''' </summary>
    Public Property CanFixAppointment() As Boolean
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_CanFixAppointment
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CanFixAppointment") Then
                    Throw New ExpressionFoundException("CanFixAppointment")
                Else
                    m_CanFixAppointment = Value
                    DirtyFields("CanFixAppointment") = "CanFixAppointment"
                    AssignmentParams("@param_CanFixAppointment") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Holds an Integer even though the name reads like a flag. Any Integer is accepted and saved
    ''' as given.
    ''' </summary>
    Public Property IsInternalSalesrep() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_IsInternalSalesrep
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsInternalSalesrep") Then
                    Throw New ExpressionFoundException("IsInternalSalesrep")
                Else
                    m_IsInternalSalesrep = Value
                    DirtyFields("IsInternalSalesrep") = "IsInternalSalesrep"
                    AssignmentParams("@param_IsInternalSalesrep") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Boolean property. Assigning False still marks the column dirty even when the loaded value
    ''' was already False.
    ''' </summary>
    Public Property AllowSMS() As Boolean
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_AllowSMS
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AllowSMS") Then
                    Throw New ExpressionFoundException("AllowSMS")
                Else
                    m_AllowSMS = Value
                    DirtyFields("AllowSMS") = "AllowSMS"
                    AssignmentParams("@param_AllowSMS") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as the other flags. The setter records only this column.
    ''' </summary>
    Public Property WaiterBasedOperation() As Boolean
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_WaiterBasedOperation
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_WaiterBasedOperation") Then
                    Throw New ExpressionFoundException("WaiterBasedOperation")
                Else
                    m_WaiterBasedOperation = Value
                    DirtyFields("WaiterBasedOperation") = "WaiterBasedOperation"
                    AssignmentParams("@param_WaiterBasedOperation") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changing this flag does not touch any other member or tracking entry.
    ''' </summary>
    Public Property PickListGeneration() As Boolean
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_PickListGeneration
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PickListGeneration") Then
                    Throw New ExpressionFoundException("PickListGeneration")
                Else
                    m_PickListGeneration = Value
                    DirtyFields("PickListGeneration") = "PickListGeneration"
                    AssignmentParams("@param_PickListGeneration") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Enabling cash pickup does not require CashPickupPassword to be set. Each property is saved
    ''' only if it was assigned.
    ''' </summary>
    Public Property EnableCashPickup() As Boolean
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_EnableCashPickup
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_EnableCashPickup") Then
                    Throw New ExpressionFoundException("EnableCashPickup")
                Else
                    m_EnableCashPickup = Value
                    DirtyFields("EnableCashPickup") = "EnableCashPickup"
                    AssignmentParams("@param_EnableCashPickup") = Value
                End If
            Else
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The last property in the region. Its getter and setter throw in the same IsAffected state as
    ''' all the others.
    ''' </summary>
    Public Property CashPickupPassword() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalesRepException
            Else
                Return m_CashPickupPassword
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CashPickupPassword") Then
                    Throw New ExpressionFoundException("CashPickupPassword")
                Else
                    m_CashPickupPassword = Value
                    DirtyFields("CashPickupPassword") = "CashPickupPassword"
                    AssignmentParams("@param_CashPickupPassword") = Value
                End If
            Else
                ' The same exception type is used for refused reads and refused writes, so a
                ' caller cannot tell which one failed from the type alone.
                Throw New NoCurrentSalesRepException
            End If
        End Set
    End Property


#End Region


    ''' <summary>
    ''' Sets several columns at once by name for the next save. Only the change tracking is written,
    ''' not the m_ members, so the getters keep returning the loaded values after this call. Unlike
    ''' the property setters, it checks neither IsAffected nor ExpressionParams, and it does not
    ''' check that a key names a real column. An empty table changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' Because values are stored unconverted, passing key "Salesmancode" with the value "7"
        ' records the String "7", whereas the property setter would record the Integer 7.
        Dim pName As String
        ' Passed Nothing instead of a table, the PropertyTable.Keys access throws
        ' NullReferenceException before any entry is written.
        Try
            ' Each key is read as a String, so a key of any other type throws
            ' InvalidCastException. Entries written for earlier keys remain in place.
            For Each pName In PropertyTable.Keys
                ' The dirty-field entry drops the key's spaces, as the parameter below does. For
                ' example, "Salesman name" is stored here as "Salesmanname" and the parameter
                ' becomes "@param_Salesmanname". Wrapping the name in empty strings leaves its value
                ' unchanged.
                DirtyFields(Replace(pName.ToString, " ", "")) = "" & Replace(pName.ToString, " ", "") & ""
                ' Repeating a key overwrites the earlier entry rather than adding a second one.
                ' Each value is stored as given, with no conversion to the column's type.
                AssignmentParams("@param_" & CStr(Replace(pName.ToString, " ", ""))) = PropertyTable(pName)
            Next
        Catch ex As Exception
            ' When this rethrows, entries added for earlier keys stay in DirtyFields and
            ' AssignmentParams, and nothing rolls them back.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the values of an existing table whose keys name properties. Keys may contain spaces,
    ''' which are removed before the lookup. The same table instance is updated in place, and its
    ''' keys are never added or removed.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim pName As String
        ' Receives the caller's keys together with their current values. Only the keys are used
        ' afterwards, so the copied values are never read.
        Dim pPropertyTable As New Hashtable
        ' Set again for each key. Nothing means the runtime type has no public property with the
        ' stripped name.
        Dim pInfo As System.Reflection.PropertyInfo
        Dim pType As System.Type
        Try
            ' GetType returns the runtime type, so properties declared by a derived class are
            ' found as well, although the error text below still names SalesRep.
            pType = Me.GetType
            ' The keys are copied into a separate table before any value is written back, because
            ' assigning PropertyTable(pName) while enumerating PropertyTable.Keys changes the
            ' Hashtable and makes the next enumeration step throw InvalidOperationException. Keep
            ' the two loops apart.
            For Each pName In PropertyTable.Keys
                ' Keys from one Hashtable are distinct, so Add cannot meet a duplicate here.
                pPropertyTable.Add(pName, PropertyTable(pName))
            Next
            ' Values are written into the caller's table while keys are read from the copy, so the
            ' enumeration never sees its own changes.
            For Each pName In pPropertyTable.Keys
                ' Spaces are stripped before the lookup, so a key of "Salesman name" reads the
                ' Salesmanname property. The lookup is case-sensitive, so "salesmanname" is not
                ' found.
                pInfo = pType.GetProperty(Replace(pName, " ", ""))
                ' GetProperty matches public properties only, and any public property inherited
                ' from the base class is matched too. A key naming a private member such as
                ' m_Salesmancode is never matched and ends in the exception below.
                If Not pInfo Is Nothing Then
                    ' The getter runs through reflection. When IsAffected is true, its
                    ' NoCurrentSalesRepException reaches the caller wrapped in a
                    ' TargetInvocationException rather than as itself.
                    PropertyTable(pName) = pInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop with PropertyNotFoundException. Keys handled
                    ' before it already hold their new values, and Hashtable order is unspecified,
                    ' so which keys were filled is not predictable. The message and arguments use
                    ' the stripped name.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(pName, " ", "") & " in type SalesRep", Replace(pName, " ", ""), "SalesRep")
                End If
            Next
        Catch ex As Exception
            ' A failure leaves PropertyTable partly updated: entries set before the failing key
            ' keep their new values.
            Throw ex
        End Try
    End Sub

End Class
