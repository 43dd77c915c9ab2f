' Holds one IndentInformation row as typed private fields and exposes each one as a property whose
' getter and setter both refuse to work while IsAffected is True. Data comes in through
' SetFieldValuesToFieldMembers, which copies reader columns straight into the fields. Data goes
' back out through the setters, which store the value and also record it in DirtyFields and
' AssignmentParams under names built from the property name. A setter rejects a literal value for
' any field whose "@param_" key is already in ExpressionParams. The constructors pass the
' connection, the optional transaction and, in one overload, a condition and a lock flag to
' GenericWrapper, then set Table.
Imports Fennoren
Imports Fennoren.Win.ShopaidExceptions
Imports System.Data


''' <summary>
''' Business Entity for IndentInformation 
''' </summary>
<Serializable()> _
Public MustInherit Class GenericIndentInformation
    Inherits GenericWrapper


#Region "Fields"
    ''' <summary>
    ''' The backing fields start at the .NET defaults: 0 for numbers, False for Booleans, Nothing
    ''' for Strings and 1/1/0001 00:00:00 for Dates. They keep those values until the loader or a
    ''' setter writes to them. A NULL column in the loader leaves the default in place, so reading a
    ''' property cannot tell a stored NULL from a stored 0, False or minimum date.
    ''' </summary>
    Private m_Ponumber As Integer
    Private m_Podate As Date
    Private m_Grnnumber As Integer
    Private m_Grndate As Date
    ''' <summary>
    ''' Stays Nothing when the column is NULL or was never loaded, so callers that use string
    ''' methods on Suppliercode must allow for Nothing as well as an empty string.
    ''' </summary>
    Private m_Suppliercode As String
    Private m_Discountpercentage As Double
    Private m_Discountamount As Double
    Private m_ProductDiscount As Double
    Private m_Invoicenumber As String
    Private m_Invoiceamount As Double
    ''' <summary>
    ''' Dates are stored as full Date values, time of day included, because the loader uses CDate on
    ''' the column value without truncating it.
    ''' </summary>
    Private m_Invoicedate As Date
    Private m_Duedate As Date
    Private m_Grossamount As Double
    Private m_Netamount As Double
    Private m_Nettax As Double
    Private m_Otherdebits As Double
    Private m_Othercredits As Double
    Private m_Invoicestatus As String
    Private m_Cancelleddate As Date
    Private m_Remarks As String
    Private m_Transactiontime As Date
    Private m_UserName As String
    Private m_Usercancelled As String
    Private m_Cancelledtime As Date
    Private m_Totalitems As Integer
    Private m_Totalquantity As Double
    Private m_TotalFreeQty As Double
    Private m_Locationid As Integer
    Private m_Rod As Double
    Private m_Mode As String
    Private m_InvoiceSeries As String
    ''' <summary>
    ''' Byte fields such as this one can hold only 0 to 255. When loading, CByte throws
    ''' OverflowException for a column value outside that range, such as 300, and rounds a fraction
    ''' to the nearest even number, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Private m_ReturnType As Byte
    Private m_SeriesTransID As Byte
    ''' <summary>
    ''' Boolean fields are filled with CBool. A numeric column maps 0 to False and any other number
    ''' to True. A string column must read as True, False or a number, or the conversion throws
    ''' InvalidCastException.
    ''' </summary>
    Private m_PaymentMode As Boolean
    Private m_TransactionValidity As Boolean
    Private m_TransNo As String
    Private m_DivisionCode As String
    Private m_OverAllMargin As Double
    Private m_CreditNoteValue As Double
    Private m_DebitNoteValue As Double
    Private m_StoreCode As Integer
    Private m_PrintCount As Integer
    ''' <summary>
    ''' Declared as Byte rather than Boolean, so this field can keep any value from 0 to 255, not
    ''' just two states.
    ''' </summary>
    Private m_BatchLocked As Byte
    Private m_BatchReleasedDate As Date
    Private m_BatchReleasedUser As String
    Private m_POTransNo As String
    Private m_FAUpdatedStatus As Boolean
    Private m_FACancelledStatus As Boolean
    Private m_CancelRemark As String
    Private m_TotMarginPercentage As Double
    Private m_TotMarginValue As Double
    Private m_IsBeforeDiscount As Boolean
    Private m_IsBeforeOverAllDiscount As Boolean
    Private m_ProductionCentreCode As Integer
    Private m_OtherAdditionalCost As Double
#End Region


#Region "Properties"

    ''' <summary>
    ''' Property for Ponumber :
    ''' </summary>
    Public Property Ponumber() As Integer
        Get
            ' Every getter in this class checks IsAffected first. When it is True, the getter
            ' throws NoCurrentIndentInformationException instead of returning the field, so a
            ' value can be read only while IsAffected is False. The getter never looks at
            ' ExpressionParams, DirtyFields or AssignmentParams.
            If Not IsAffected Then
                Return m_Ponumber
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Integer)
            ' The setter runs its checks before any write. If IsAffected is True, or an expression
            ' is already registered for the field, it throws and leaves the backing field,
            ' DirtyFields and AssignmentParams exactly as they were.
            If Not IsAffected Then
                ' ExpressionParams uses the same "@param_" key as AssignmentParams, so one field
                ' cannot carry both an expression and a literal value. Assigning after an
                ' expression has been registered throws ExpressionFoundException with the property
                ' name, for example "Ponumber".
                If ExpressionParams.ContainsKey("@param_Ponumber") Then Throw New Fennoren.ExpressionFoundException("Ponumber")
                m_Ponumber = value
                ' DirtyFields is keyed and valued by the plain property name, while
                ' AssignmentParams uses "@param_" plus that name. To rename a property, change
                ' these strings, the ExpressionParams key and the column name in
                ' SetFieldValuesToFieldMembers together, or the pieces stop matching.
                DirtyFields("Ponumber") = "Ponumber"
                ' The setter does not compare the new value with the old one. Assigning the value
                ' the field already holds still marks it dirty and records a parameter.
                AssignmentParams("@param_Ponumber") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Podate :
    ''' </summary>
    Public Property Podate() As Date
        Get
            If Not IsAffected Then
                ' Returns the backing field even if nothing was ever loaded or assigned, in which
                ' case the result is 1/1/0001 rather than an error.
                Return m_Podate
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Date)
            ' Date setters accept any Date, including the 1/1/0001 default left by a NULL column.
            ' If that default is read and written straight back, the setter records it in
            ' DirtyFields and AssignmentParams like any other value.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Podate") Then Throw New Fennoren.ExpressionFoundException("Podate")
                m_Podate = value
                DirtyFields("Podate") = "Podate"
                AssignmentParams("@param_Podate") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Grnnumber :
    ''' </summary>
    Public Property Grnnumber() As Integer
        Get
            ' After an expression has been registered for Grnnumber, reading the property still
            ' returns m_Grnnumber, because the getter looks only at the backing field.
            If Not IsAffected Then
                Return m_Grnnumber
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Grnnumber") Then Throw New Fennoren.ExpressionFoundException("Grnnumber")
                m_Grnnumber = value
                DirtyFields("Grnnumber") = "Grnnumber"
                AssignmentParams("@param_Grnnumber") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Grndate :
    ''' </summary>
    Public Property Grndate() As Date
        Get
            If Not IsAffected Then
                Return m_Grndate
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Date)
            If Not IsAffected Then
                ' Grndate is set on its own. No setter here checks it against Podate or
                ' Invoicedate, so any order of these dates is accepted.
                If ExpressionParams.ContainsKey("@param_Grndate") Then Throw New Fennoren.ExpressionFoundException("Grndate")
                m_Grndate = value
                DirtyFields("Grndate") = "Grndate"
                AssignmentParams("@param_Grndate") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Suppliercode :
    ''' </summary>
    Public Property Suppliercode() As String
        Get
            If Not IsAffected Then
                Return m_Suppliercode
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Suppliercode") Then Throw New Fennoren.ExpressionFoundException("Suppliercode")
                ' String setters store the value exactly as given, with no trimming or length
                ' check. Nothing and an empty string are both accepted and reach AssignmentParams
                ' as different values.
                m_Suppliercode = value
                DirtyFields("Suppliercode") = "Suppliercode"
                AssignmentParams("@param_Suppliercode") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Discountpercentage :
    ''' </summary>
    Public Property Discountpercentage() As Double
        Get
            If Not IsAffected Then
                Return m_Discountpercentage
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            ' No range check is made. A percentage below 0 or above 100 is stored as given, and
            ' Discountamount is not recalculated from it; the two are set separately.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountpercentage") Then Throw New Fennoren.ExpressionFoundException("Discountpercentage")
                m_Discountpercentage = value
                DirtyFields("Discountpercentage") = "Discountpercentage"
                AssignmentParams("@param_Discountpercentage") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Discountamount :
    ''' </summary>
    Public Property Discountamount() As Double
        Get
            If Not IsAffected Then
                Return m_Discountamount
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            ' Double setters accept negative numbers, NaN and infinities, because nothing between
            ' the expression check and the assignment validates the value.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountamount") Then Throw New Fennoren.ExpressionFoundException("Discountamount")
                m_Discountamount = value
                DirtyFields("Discountamount") = "Discountamount"
                AssignmentParams("@param_Discountamount") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for ProductDiscount :
    ''' </summary>
    Public Property ProductDiscount() As Double
        Get
            If Not IsAffected Then
                Return m_ProductDiscount
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                ' Held separately from Discountamount and Discountpercentage. Changing one of the
                ' three never changes the others.
                If ExpressionParams.ContainsKey("@param_ProductDiscount") Then Throw New Fennoren.ExpressionFoundException("ProductDiscount")
                m_ProductDiscount = value
                DirtyFields("ProductDiscount") = "ProductDiscount"
                AssignmentParams("@param_ProductDiscount") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Invoicenumber :
    ''' </summary>
    Public Property Invoicenumber() As String
        Get
            If Not IsAffected Then
                Return m_Invoicenumber
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Invoicenumber") Then Throw New Fennoren.ExpressionFoundException("Invoicenumber")
                ' Invoicenumber is a String while Ponumber and Grnnumber are Integers, so
                ' characters such as leading zeros are kept. The loader converts whatever the
                ' column holds through CStr.
                m_Invoicenumber = value
                DirtyFields("Invoicenumber") = "Invoicenumber"
                AssignmentParams("@param_Invoicenumber") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Invoiceamount :
    ''' </summary>
    Public Property Invoiceamount() As Double
        Get
            If Not IsAffected Then
                Return m_Invoiceamount
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Invoiceamount") Then Throw New Fennoren.ExpressionFoundException("Invoiceamount")
                ' Not compared with Grossamount or Netamount. The invoice amount is stored as
                ' given even when it differs from the totals.
                m_Invoiceamount = value
                DirtyFields("Invoiceamount") = "Invoiceamount"
                AssignmentParams("@param_Invoiceamount") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Invoicedate :
    ''' </summary>
    Public Property Invoicedate() As Date
        Get
            If Not IsAffected Then
                Return m_Invoicedate
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Invoicedate") Then Throw New Fennoren.ExpressionFoundException("Invoicedate")
                m_Invoicedate = value
                DirtyFields("Invoicedate") = "Invoicedate"
                AssignmentParams("@param_Invoicedate") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Duedate :
    ''' </summary>
    Public Property Duedate() As Date
        Get
            If Not IsAffected Then
                Return m_Duedate
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Date)
            If Not IsAffected Then
                ' Duedate is not derived from Invoicedate. Both are plain assignments, so a due
                ' date earlier than the invoice date is stored without complaint.
                If ExpressionParams.ContainsKey("@param_Duedate") Then Throw New Fennoren.ExpressionFoundException("Duedate")
                m_Duedate = value
                DirtyFields("Duedate") = "Duedate"
                AssignmentParams("@param_Duedate") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Grossamount :
    ''' </summary>
    Public Property Grossamount() As Double
        Get
            If Not IsAffected Then
                Return m_Grossamount
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Grossamount") Then Throw New Fennoren.ExpressionFoundException("Grossamount")
                m_Grossamount = value
                DirtyFields("Grossamount") = "Grossamount"
                AssignmentParams("@param_Grossamount") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Netamount :
    ''' </summary>
    Public Property Netamount() As Double
        Get
            If Not IsAffected Then
                Return m_Netamount
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                ' Netamount is not computed anywhere in this class from Grossamount, Nettax, the
                ' discounts, Otherdebits or Othercredits. Each value is stored exactly as assigned
                ' or loaded, so keeping them consistent is up to the caller.
                If ExpressionParams.ContainsKey("@param_Netamount") Then Throw New Fennoren.ExpressionFoundException("Netamount")
                m_Netamount = value
                DirtyFields("Netamount") = "Netamount"
                AssignmentParams("@param_Netamount") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Nettax :
    ''' </summary>
    Public Property Nettax() As Double
        Get
            If Not IsAffected Then
                Return m_Nettax
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Nettax") Then Throw New Fennoren.ExpressionFoundException("Nettax")
                m_Nettax = value
                DirtyFields("Nettax") = "Nettax"
                AssignmentParams("@param_Nettax") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Otherdebits :
    ''' </summary>
    Public Property Otherdebits() As Double
        Get
            If Not IsAffected Then
                Return m_Otherdebits
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Otherdebits") Then Throw New Fennoren.ExpressionFoundException("Otherdebits")
                m_Otherdebits = value
                DirtyFields("Otherdebits") = "Otherdebits"
                AssignmentParams("@param_Otherdebits") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Othercredits :
    ''' </summary>
    Public Property Othercredits() As Double
        Get
            If Not IsAffected Then
                Return m_Othercredits
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Othercredits") Then Throw New Fennoren.ExpressionFoundException("Othercredits")
                m_Othercredits = value
                DirtyFields("Othercredits") = "Othercredits"
                AssignmentParams("@param_Othercredits") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Invoicestatus :
    ''' </summary>
    Public Property Invoicestatus() As String
        Get
            If Not IsAffected Then
                Return m_Invoicestatus
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                ' The status is free text. No list of allowed values is checked, so any string,
                ' Nothing included, is stored and marked dirty.
                If ExpressionParams.ContainsKey("@param_Invoicestatus") Then Throw New Fennoren.ExpressionFoundException("Invoicestatus")
                m_Invoicestatus = value
                DirtyFields("Invoicestatus") = "Invoicestatus"
                AssignmentParams("@param_Invoicestatus") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Cancelleddate :
    ''' </summary>
    Public Property Cancelleddate() As Date
        Get
            If Not IsAffected Then
                Return m_Cancelleddate
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Date)
            ' Cancelleddate, Cancelledtime, Usercancelled and CancelRemark are separate fields
            ' with separate dirty entries. Setting one does not set the others, so a cancellation
            ' written through these properties records only the fields actually assigned.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cancelleddate") Then Throw New Fennoren.ExpressionFoundException("Cancelleddate")
                m_Cancelleddate = value
                DirtyFields("Cancelleddate") = "Cancelleddate"
                AssignmentParams("@param_Cancelleddate") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Remarks :
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then Throw New Fennoren.ExpressionFoundException("Remarks")
                m_Remarks = value
                DirtyFields("Remarks") = "Remarks"
                AssignmentParams("@param_Remarks") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Transactiontime :
    ''' </summary>
    Public Property Transactiontime() As Date
        Get
            If Not IsAffected Then
                Return m_Transactiontime
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Date)
            If Not IsAffected Then
                ' Keeps the time part of the Date as given. A value built from a date alone is
                ' stored with a time of 00:00:00.
                If ExpressionParams.ContainsKey("@param_Transactiontime") Then Throw New Fennoren.ExpressionFoundException("Transactiontime")
                m_Transactiontime = value
                DirtyFields("Transactiontime") = "Transactiontime"
                AssignmentParams("@param_Transactiontime") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for UserName :
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                ' Accepts any string. Nothing here ties it to the current login or to
                ' BatchReleasedUser or Usercancelled.
                If ExpressionParams.ContainsKey("@param_UserName") Then Throw New Fennoren.ExpressionFoundException("UserName")
                m_UserName = value
                DirtyFields("UserName") = "UserName"
                AssignmentParams("@param_UserName") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Usercancelled :
    ''' </summary>
    Public Property Usercancelled() As String
        Get
            If Not IsAffected Then
                Return m_Usercancelled
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Usercancelled") Then Throw New Fennoren.ExpressionFoundException("Usercancelled")
                m_Usercancelled = value
                DirtyFields("Usercancelled") = "Usercancelled"
                AssignmentParams("@param_Usercancelled") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Cancelledtime :
    ''' </summary>
    Public Property Cancelledtime() As Date
        Get
            If Not IsAffected Then
                Return m_Cancelledtime
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Cancelledtime") Then Throw New Fennoren.ExpressionFoundException("Cancelledtime")
                m_Cancelledtime = value
                DirtyFields("Cancelledtime") = "Cancelledtime"
                AssignmentParams("@param_Cancelledtime") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Totalitems :
    ''' </summary>
    Public Property Totalitems() As Integer
        Get
            If Not IsAffected Then
                Return m_Totalitems
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                ' Totalitems is not counted from any list of items in this class. It is whatever
                ' was last assigned or loaded, and it can differ from Totalquantity and
                ' TotalFreeQty.
                If ExpressionParams.ContainsKey("@param_Totalitems") Then Throw New Fennoren.ExpressionFoundException("Totalitems")
                m_Totalitems = value
                DirtyFields("Totalitems") = "Totalitems"
                AssignmentParams("@param_Totalitems") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Totalquantity :
    ''' </summary>
    Public Property Totalquantity() As Double
        Get
            If Not IsAffected Then
                Return m_Totalquantity
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                ' A Double, so fractional quantities such as 2.5 are kept, unlike the Integer
                ' Totalitems.
                If ExpressionParams.ContainsKey("@param_Totalquantity") Then Throw New Fennoren.ExpressionFoundException("Totalquantity")
                m_Totalquantity = value
                DirtyFields("Totalquantity") = "Totalquantity"
                AssignmentParams("@param_Totalquantity") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for TotalFreeQty :
    ''' </summary>
    Public Property TotalFreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_TotalFreeQty
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalFreeQty") Then Throw New Fennoren.ExpressionFoundException("TotalFreeQty")
                m_TotalFreeQty = value
                DirtyFields("TotalFreeQty") = "TotalFreeQty"
                AssignmentParams("@param_TotalFreeQty") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Locationid :
    ''' </summary>
    Public Property Locationid() As Integer
        Get
            If Not IsAffected Then
                Return m_Locationid
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                ' An Integer read with CInt by the loader. Any whole number, including 0 and
                ' negatives, is accepted by this setter.
                If ExpressionParams.ContainsKey("@param_Locationid") Then Throw New Fennoren.ExpressionFoundException("Locationid")
                m_Locationid = value
                DirtyFields("Locationid") = "Locationid"
                AssignmentParams("@param_Locationid") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Rod :
    ''' </summary>
    Public Property Rod() As Double
        Get
            If Not IsAffected Then
                Return m_Rod
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                ' Stored as a Double with no range check. The name is used as it stands in the
                ' DirtyFields and parameter keys.
                If ExpressionParams.ContainsKey("@param_Rod") Then Throw New Fennoren.ExpressionFoundException("Rod")
                m_Rod = value
                DirtyFields("Rod") = "Rod"
                AssignmentParams("@param_Rod") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Mode :
    ''' </summary>
    Public Property Mode() As String
        Get
            If Not IsAffected Then
                Return m_Mode
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Mode") Then Throw New Fennoren.ExpressionFoundException("Mode")
                m_Mode = value
                DirtyFields("Mode") = "Mode"
                AssignmentParams("@param_Mode") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for InvoiceSeries :
    ''' </summary>
    Public Property InvoiceSeries() As String
        Get
            If Not IsAffected Then
                Return m_InvoiceSeries
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                ' Stored as a String next to the Byte SeriesTransID. Neither property checks the
                ' other.
                If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then Throw New Fennoren.ExpressionFoundException("InvoiceSeries")
                m_InvoiceSeries = value
                DirtyFields("InvoiceSeries") = "InvoiceSeries"
                AssignmentParams("@param_InvoiceSeries") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for ReturnType :
    ''' </summary>
    Public Property ReturnType() As Byte
        Get
            If Not IsAffected Then
                Return m_ReturnType
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Byte)
            ' The property type is Byte, so a value outside 0 to 255 fails when it is converted to
            ' Byte and never reaches this setter. Any in-range value is stored as given.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnType") Then Throw New Fennoren.ExpressionFoundException("ReturnType")
                m_ReturnType = value
                DirtyFields("ReturnType") = "ReturnType"
                AssignmentParams("@param_ReturnType") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for SeriesTransID :
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If Not IsAffected Then
                Return m_SeriesTransID
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Byte)
            If Not IsAffected Then
                ' Like ReturnType, limited to 0 to 255 by its Byte type. Neither setter enforces
                ' any smaller set of values.
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then Throw New Fennoren.ExpressionFoundException("SeriesTransID")
                m_SeriesTransID = value
                DirtyFields("SeriesTransID") = "SeriesTransID"
                AssignmentParams("@param_SeriesTransID") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for PaymentMode :
    ''' </summary>
    Public Property PaymentMode() As Boolean
        Get
            If Not IsAffected Then
                Return m_PaymentMode
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Boolean)
            ' A NULL PaymentMode column loads as False, the field default, so this property cannot
            ' report that no value was stored.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaymentMode") Then Throw New Fennoren.ExpressionFoundException("PaymentMode")
                m_PaymentMode = value
                DirtyFields("PaymentMode") = "PaymentMode"
                AssignmentParams("@param_PaymentMode") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for TransactionValidity :
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                ' Only True or False can be stored. Setting it does not affect whether the other
                ' properties can be read or written; that depends only on IsAffected.
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then Throw New Fennoren.ExpressionFoundException("TransactionValidity")
                m_TransactionValidity = value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for TransNo :
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                ' Stored as free text, separate from POTransNo. Setting one never fills in the
                ' other.
                If ExpressionParams.ContainsKey("@param_TransNo") Then Throw New Fennoren.ExpressionFoundException("TransNo")
                m_TransNo = value
                DirtyFields("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for divisionCode
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then Throw New Fennoren.ExpressionFoundException("DivisionCode")
                m_DivisionCode = value
                DirtyFields("DivisionCode") = "DivisionCode"
                AssignmentParams("@param_DivisionCode") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Property for OverAllMargin :
    ''' </summary>
    Public Property OverAllMargin() As Double
        Get
            If Not IsAffected Then
                Return m_OverAllMargin
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                ' OverAllMargin, TotMarginPercentage and TotMarginValue are three independent
                ' values. None is computed from another in this class.
                If ExpressionParams.ContainsKey("@param_OverAllMargin") Then Throw New Fennoren.ExpressionFoundException("OverAllMargin")
                m_OverAllMargin = value
                DirtyFields("OverAllMargin") = "OverAllMargin"
                AssignmentParams("@param_OverAllMargin") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for CreditNoteValue :
    ''' </summary>
    Public Property CreditNoteValue() As Double
        Get
            If Not IsAffected Then
                Return m_CreditNoteValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                ' CreditNoteValue and DebitNoteValue are not netted against each other or against
                ' Otherdebits and Othercredits. Each is stored as given.
                If ExpressionParams.ContainsKey("@param_CreditNoteValue") Then Throw New Fennoren.ExpressionFoundException("CreditNoteValue")
                m_CreditNoteValue = value
                DirtyFields("CreditNoteValue") = "CreditNoteValue"
                AssignmentParams("@param_CreditNoteValue") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for DebitNoteValue :
    ''' </summary>
    Public Property DebitNoteValue() As Double
        Get
            If Not IsAffected Then
                Return m_DebitNoteValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DebitNoteValue") Then Throw New Fennoren.ExpressionFoundException("DebitNoteValue")
                m_DebitNoteValue = value
                DirtyFields("DebitNoteValue") = "DebitNoteValue"
                AssignmentParams("@param_DebitNoteValue") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for StoreCode :
    ''' </summary>
    Public Property StoreCode() As Integer
        Get
            If Not IsAffected Then
                Return m_StoreCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                ' StoreCode, Locationid and ProductionCentreCode are separate Integers with no
                ' cross-check between them.
                If ExpressionParams.ContainsKey("@param_StoreCode") Then Throw New Fennoren.ExpressionFoundException("StoreCode")
                m_StoreCode = value
                DirtyFields("StoreCode") = "StoreCode"
                AssignmentParams("@param_StoreCode") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for PrintCount :
    ''' </summary>
    Public Property PrintCount() As Integer
        Get
            If Not IsAffected Then
                Return m_PrintCount
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                ' PrintCount is never incremented by this class. A caller that counts prints must
                ' read it, add one and assign it back. That goes through the same IsAffected and
                ' expression checks and marks the field dirty, so an expression already registered
                ' for PrintCount makes the assignment throw.
                If ExpressionParams.ContainsKey("@param_PrintCount") Then Throw New Fennoren.ExpressionFoundException("PrintCount")
                m_PrintCount = value
                DirtyFields("PrintCount") = "PrintCount"
                AssignmentParams("@param_PrintCount") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for BatchLocked :
    ''' </summary>
    Public Property BatchLocked() As Byte
        Get
            If Not IsAffected Then
                Return m_BatchLocked
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Byte)
            If Not IsAffected Then
                ' Setting BatchLocked does not set BatchReleasedDate or BatchReleasedUser, and
                ' setting those does not clear BatchLocked. Each must be assigned separately.
                If ExpressionParams.ContainsKey("@param_BatchLocked") Then Throw New Fennoren.ExpressionFoundException("BatchLocked")
                m_BatchLocked = value
                DirtyFields("BatchLocked") = "BatchLocked"
                AssignmentParams("@param_BatchLocked") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for BatchReleasedDate :
    ''' </summary>
    Public Property BatchReleasedDate() As Date
        Get
            If Not IsAffected Then
                Return m_BatchReleasedDate
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedDate") Then Throw New Fennoren.ExpressionFoundException("BatchReleasedDate")
                m_BatchReleasedDate = value
                DirtyFields("BatchReleasedDate") = "BatchReleasedDate"
                AssignmentParams("@param_BatchReleasedDate") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for BatchReleasedUser :
    ''' </summary>
    Public Property BatchReleasedUser() As String
        Get
            If Not IsAffected Then
                Return m_BatchReleasedUser
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchReleasedUser") Then Throw New Fennoren.ExpressionFoundException("BatchReleasedUser")
                m_BatchReleasedUser = value
                DirtyFields("BatchReleasedUser") = "BatchReleasedUser"
                AssignmentParams("@param_BatchReleasedUser") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for POTransNo :
    ''' </summary>
    Public Property POTransNo() As String
        Get
            If Not IsAffected Then
                Return m_POTransNo
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POTransNo") Then Throw New Fennoren.ExpressionFoundException("POTransNo")
                m_POTransNo = value
                DirtyFields("POTransNo") = "POTransNo"
                AssignmentParams("@param_POTransNo") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for FAUpdatedStatus :
    ''' </summary>
    Public Property FAUpdatedStatus() As Boolean
        Get
            If Not IsAffected Then
                Return m_FAUpdatedStatus
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                ' FAUpdatedStatus and FACancelledStatus are separate flags. Both can be True at
                ' once, since neither setter looks at the other.
                If ExpressionParams.ContainsKey("@param_FAUpdatedStatus") Then Throw New Fennoren.ExpressionFoundException("FAUpdatedStatus")
                m_FAUpdatedStatus = value
                DirtyFields("FAUpdatedStatus") = "FAUpdatedStatus"
                AssignmentParams("@param_FAUpdatedStatus") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for FACancelledStatus :
    ''' </summary>
    Public Property FACancelledStatus() As Boolean
        Get
            If Not IsAffected Then
                Return m_FACancelledStatus
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FACancelledStatus") Then Throw New Fennoren.ExpressionFoundException("FACancelledStatus")
                m_FACancelledStatus = value
                DirtyFields("FACancelledStatus") = "FACancelledStatus"
                AssignmentParams("@param_FACancelledStatus") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for CancelRemark :
    ''' </summary>
    Public Property CancelRemark() As String
        Get
            If Not IsAffected Then
                Return m_CancelRemark
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                ' Separate from Remarks. Assigning one leaves the other and its dirty entry
                ' unchanged.
                If ExpressionParams.ContainsKey("@param_CancelRemark") Then Throw New Fennoren.ExpressionFoundException("CancelRemark")
                m_CancelRemark = value
                DirtyFields("CancelRemark") = "CancelRemark"
                AssignmentParams("@param_CancelRemark") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for TotMarginPercentage :
    ''' </summary>
    Public Property TotMarginPercentage() As Double
        Get
            If Not IsAffected Then
                Return m_TotMarginPercentage
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotMarginPercentage") Then Throw New Fennoren.ExpressionFoundException("TotMarginPercentage")
                m_TotMarginPercentage = value
                DirtyFields("TotMarginPercentage") = "TotMarginPercentage"
                AssignmentParams("@param_TotMarginPercentage") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for TotMarginValue :
    ''' </summary>
    Public Property TotMarginValue() As Double
        Get
            If Not IsAffected Then
                Return m_TotMarginValue
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotMarginValue") Then Throw New Fennoren.ExpressionFoundException("TotMarginValue")
                m_TotMarginValue = value
                DirtyFields("TotMarginValue") = "TotMarginValue"
                AssignmentParams("@param_TotMarginValue") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for IsBeforeDiscount :
    ''' </summary>
    Public Property IsBeforeDiscount() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsBeforeDiscount
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                ' These flags are only stored and recorded. No amount in this class is
                ' recalculated when IsBeforeDiscount or IsBeforeOverAllDiscount changes.
                If ExpressionParams.ContainsKey("@param_IsBeforeDiscount") Then Throw New Fennoren.ExpressionFoundException("IsBeforeDiscount")
                m_IsBeforeDiscount = value
                DirtyFields("IsBeforeDiscount") = "IsBeforeDiscount"
                AssignmentParams("@param_IsBeforeDiscount") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for IsBeforeOverAllDiscount :
    ''' </summary>
    Public Property IsBeforeOverAllDiscount() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsBeforeOverAllDiscount
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsBeforeOverAllDiscount") Then Throw New Fennoren.ExpressionFoundException("IsBeforeOverAllDiscount")
                m_IsBeforeOverAllDiscount = value
                DirtyFields("IsBeforeOverAllDiscount") = "IsBeforeOverAllDiscount"
                AssignmentParams("@param_IsBeforeOverAllDiscount") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for ProductionCentreCode :
    ''' </summary>
    Public Property ProductionCentreCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductionCentreCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductionCentreCode") Then Throw New Fennoren.ExpressionFoundException("ProductionCentreCode")
                m_ProductionCentreCode = value
                DirtyFields("ProductionCentreCode") = "ProductionCentreCode"
                AssignmentParams("@param_ProductionCentreCode") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentIndentInformationException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Property for Other Additional Cost :
    ''' </summary>
    Public Property OtherAdditionalCost() As Double
        Get
            ' Uses Me.IsAffected and the unqualified exception name, which is resolved through the
            ' file's Imports rather than the fully qualified Fennoren.DShopaid name used by the
            ' other properties. Otherwise the read check works like every other getter here.
            If Not Me.IsAffected Then
                Return m_OtherAdditionalCost
            Else
                Throw New NoCurrentIndentInformationException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                ' The line continuation splits the single-line If across two lines. The expression
                ' check still runs before the field is written, exactly as in the other setters.
                If ExpressionParams.ContainsKey("@param_OtherAdditionalCost") Then _
                    Throw New Fennoren.ExpressionFoundException("OtherAdditionalCost")
                m_OtherAdditionalCost = value
                DirtyFields("OtherAdditionalCost") = "OtherAdditionalCost"
                AssignmentParams("@param_OtherAdditionalCost") = value
            Else
                Throw New NoCurrentIndentInformationException()
            End If
        End Set
    End Property
#End Region


#Region "Constructor"
    ''' <summary>
    ''' Constructor for Indent class
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Base constructor
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New returns, because Visual Basic requires the base
        ' constructor call to be the first statement. Any work done inside the base constructor
        ' therefore runs before this assignment.
        Me.Table = "IndentInformation"

    End Sub

    ''' <summary>
    ''' Passes Condition, Connection, the optional Transaction (default Nothing) and IsLockRequired
    ''' (default False) to the base constructor unchanged. This class never inspects or builds on
    ''' Condition itself.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Both overloads assign the same table name, so the instance has Table set to
        ' IndentInformation whichever constructor a subclass calls.
        Me.Table = "IndentInformation"
    End Sub
#End Region


#Region "FieldvaluestoFieldMembers"
    ''' <summary>
    ''' This function sets the values obtained from reader to the fields of the class.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Reads only the reader's current row. The caller must already have moved the reader onto
        ' a row, because this method never calls Read and never checks for an empty result.
        Try
            ' Each column is found by name with GetOrdinal, so a result set missing any of these
            ' columns throws at the first one missing. The ordinal is looked up twice per column,
            ' once for the NULL test and once for the value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Ponumber")) Then
                ' Values go straight into the backing fields and bypass the setters. Loading
                ' therefore skips the IsAffected and ExpressionParams checks and adds nothing to
                ' DirtyFields or AssignmentParams.
                Me.m_Ponumber = CInt(Reader.GetValue(Reader.GetOrdinal("Ponumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Podate")) Then
                ' CDate returns a date column value as it is. A string column is parsed using the
                ' current culture's date format.
                Me.m_Podate = CDate(Reader.GetValue(Reader.GetOrdinal("Podate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) Then
                ' CInt rounds a fractional column to the nearest even number, so 12.5 becomes 12
                ' and 13.5 becomes 14. It throws OverflowException outside the Integer range.
                Me.m_Grnnumber = CInt(Reader.GetValue(Reader.GetOrdinal("Grnnumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grndate")) Then
                Me.m_Grndate = CDate(Reader.GetValue(Reader.GetOrdinal("Grndate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) Then
                ' CStr turns a non-string column, such as a number, into its text form. NULL never
                ' reaches here because of the IsDBNull test.
                Me.m_Suppliercode = CStr(Reader.GetValue(Reader.GetOrdinal("Suppliercode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) Then
                ' CDbl turns a Decimal column into the nearest Double, so an exact decimal such as
                ' 0.1 is held as its closest binary approximation.
                Me.m_Discountpercentage = CDbl(Reader.GetValue(Reader.GetOrdinal("Discountpercentage")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then
                Me.m_Discountamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Discountamount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscount")) Then
                Me.m_ProductDiscount = CDbl(Reader.GetValue(Reader.GetOrdinal("ProductDiscount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicenumber")) Then
                Me.m_Invoicenumber = CStr(Reader.GetValue(Reader.GetOrdinal("Invoicenumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoiceamount")) Then
                Me.m_Invoiceamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Invoiceamount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicedate")) Then
                Me.m_Invoicedate = CDate(Reader.GetValue(Reader.GetOrdinal("Invoicedate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Duedate")) Then
                Me.m_Duedate = CDate(Reader.GetValue(Reader.GetOrdinal("Duedate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grossamount")) Then
                Me.m_Grossamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Grossamount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Netamount")) Then
                Me.m_Netamount = CDbl(Reader.GetValue(Reader.GetOrdinal("Netamount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Nettax")) Then
                Me.m_Nettax = CDbl(Reader.GetValue(Reader.GetOrdinal("Nettax")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Otherdebits")) Then
                Me.m_Otherdebits = CDbl(Reader.GetValue(Reader.GetOrdinal("Otherdebits")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Othercredits")) Then
                Me.m_Othercredits = CDbl(Reader.GetValue(Reader.GetOrdinal("Othercredits")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicestatus")) Then
                Me.m_Invoicestatus = CStr(Reader.GetValue(Reader.GetOrdinal("Invoicestatus")))
            End If
            ' NULL columns are skipped rather than cleared. Loading a second row into the same
            ' object leaves the first row's value in any field whose column is NULL in the second
            ' row, for example an earlier Cancelleddate.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) Then
                Me.m_Cancelleddate = CDate(Reader.GetValue(Reader.GetOrdinal("Cancelleddate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                Me.m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) Then
                Me.m_Transactiontime = CDate(Reader.GetValue(Reader.GetOrdinal("Transactiontime")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                Me.m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) Then
                Me.m_Usercancelled = CStr(Reader.GetValue(Reader.GetOrdinal("Usercancelled")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) Then
                Me.m_Cancelledtime = CDate(Reader.GetValue(Reader.GetOrdinal("Cancelledtime")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) Then
                Me.m_Totalitems = CInt(Reader.GetValue(Reader.GetOrdinal("Totalitems")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) Then
                Me.m_Totalquantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Totalquantity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) Then
                Me.m_TotalFreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then
                Me.m_Locationid = CInt(Reader.GetValue(Reader.GetOrdinal("Locationid")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rod")) Then
                Me.m_Rod = CDbl(Reader.GetValue(Reader.GetOrdinal("Rod")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Mode")) Then
                Me.m_Mode = CStr(Reader.GetValue(Reader.GetOrdinal("Mode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then
                Me.m_InvoiceSeries = CStr(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnType")) Then
                ' CByte throws OverflowException for a column value above 255 or below 0, so one
                ' out-of-range ReturnType stops the load at this point.
                Me.m_ReturnType = CByte(Reader.GetValue(Reader.GetOrdinal("ReturnType")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                Me.m_SeriesTransID = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then
                ' A bit column arrives as a Boolean and passes through unchanged. A numeric column
                ' becomes True for any non-zero value, so 2 loads as True.
                Me.m_PaymentMode = CBool(Reader.GetValue(Reader.GetOrdinal("PaymentMode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                Me.m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                Me.m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                Me.m_DivisionCode = CStr(Reader.GetValue(Reader.GetOrdinal("DivisionCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverAllMargin")) Then
                Me.m_OverAllMargin = CDbl(Reader.GetValue(Reader.GetOrdinal("OverAllMargin")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditNoteValue")) Then
                Me.m_CreditNoteValue = CDbl(Reader.GetValue(Reader.GetOrdinal("CreditNoteValue")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DebitNoteValue")) Then
                Me.m_DebitNoteValue = CDbl(Reader.GetValue(Reader.GetOrdinal("DebitNoteValue")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StoreCode")) Then
                Me.m_StoreCode = CInt(Reader.GetValue(Reader.GetOrdinal("StoreCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then
                Me.m_PrintCount = CInt(Reader.GetValue(Reader.GetOrdinal("PrintCount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLocked")) Then
                ' Loaded with CByte even though the value works as a lock flag. A column value of
                ' 5 is kept as 5 rather than being reduced to 1.
                Me.m_BatchLocked = CByte(Reader.GetValue(Reader.GetOrdinal("BatchLocked")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedDate")) Then
                Me.m_BatchReleasedDate = CDate(Reader.GetValue(Reader.GetOrdinal("BatchReleasedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchReleasedUser")) Then
                Me.m_BatchReleasedUser = CStr(Reader.GetValue(Reader.GetOrdinal("BatchReleasedUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("POTransNo")) Then
                Me.m_POTransNo = CStr(Reader.GetValue(Reader.GetOrdinal("POTransNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FAUpdatedStatus")) Then
                Me.m_FAUpdatedStatus = CBool(Reader.GetValue(Reader.GetOrdinal("FAUpdatedStatus")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FACancelledStatus")) Then
                Me.m_FACancelledStatus = CBool(Reader.GetValue(Reader.GetOrdinal("FACancelledStatus")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelRemark")) Then
                Me.m_CancelRemark = CStr(Reader.GetValue(Reader.GetOrdinal("CancelRemark")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotMarginPercentage")) Then
                Me.m_TotMarginPercentage = CDbl(Reader.GetValue(Reader.GetOrdinal("TotMarginPercentage")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotMarginValue")) Then
                Me.m_TotMarginValue = CDbl(Reader.GetValue(Reader.GetOrdinal("TotMarginValue")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsBeforeDiscount")) Then
                Me.m_IsBeforeDiscount = CBool(Reader.GetValue(Reader.GetOrdinal("IsBeforeDiscount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsBeforeOverAllDiscount")) Then
                Me.m_IsBeforeOverAllDiscount = CBool(Reader.GetValue(Reader.GetOrdinal("IsBeforeOverAllDiscount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductionCentreCode")) Then
                Me.m_ProductionCentreCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductionCentreCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherAdditionalCost")) Then
                ' OtherAdditionalCost is the last column read, so it is filled only if every
                ' earlier column was found and converted without error.
                Me.m_OtherAdditionalCost = CDbl(Reader.GetValue(Reader.GetOrdinal("OtherAdditionalCost")))
            End If
        Catch ex As Exception
            ' Any failure, whether a missing column or a failed conversion, stops the copy
            ' partway. Fields for columns earlier in this list already hold the new row's values,
            ' later ones keep their previous contents, and the same exception object is thrown on
            ' to the caller.
            Throw ex
        End Try
    End Sub
#End Region

End Class
