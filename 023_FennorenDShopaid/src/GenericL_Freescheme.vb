Option Explicit On
Option Strict On
Option Infer Off
''' <summary>
''' Abstract base for one row of the L_Freeschemes table. Each column has a private field and a
''' public property. The setters record changes in the base class's DirtyFields and
''' AssignmentParams, and SetFieldValuesToFieldMembers fills the fields from a data reader.
''' SetProperties and GetProperties move values in bulk through a Hashtable keyed by property name.
''' Since the class is MustInherit and both constructors are Protected, only a derived class can
''' create an instance.
''' </summary>
<Serializable()> Public MustInherit Class GenericL_Freescheme
    Inherits GenericWrapper
    ''' <summary>
    ''' Holds 0 until a non-NULL Schemecode is loaded or the setter assigns a value.
    ''' </summary>
    Private m_Schemecode As Integer  'Integer      
    ''' <summary>
    ''' All properties below follow this pattern. The getter returns whatever the field last held,
    ''' which is the type's default for a value that was never set or was NULL on every load.
    ''' </summary>
    Public Property Schemecode() As Integer
        Get
            ' Reads are refused as well as writes once IsAffected is True. A caller cannot take
            ' values from the object after that point, not even ones loaded earlier.
            If IsAffected = False Then
                Return m_Schemecode
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The IsAffected check comes first, so a write to an affected record fails with
            ' NoCurrentL_FreeschemeException even when an expression is also registered.
            If Me.IsAffected = False Then
                ' A field can carry either a registered expression or a plain value, never both
                ' through this setter. On refusal nothing changes: not the field, DirtyFields or
                ' AssignmentParams.
                If Me.ExpressionParams.ContainsKey("@param_Schemecode") Then
                    ' The exception names the property with the same text that follows "@param_"
                    ' in the key tested above.
                    Throw (New ExpressionFoundException("Schemecode"))
                Else
                    ' These three steps belong together. If only the field were set, the new value
                    ' would show in the getter but would not be among the pending changes. Setting
                    ' the same property twice overwrites both entries, so the last value wins and
                    ' no duplicate is recorded.
                    m_Schemecode = Value
                    Me.DirtyFields("Schemecode") = "Schemecode"
                    ' The parameter key is "@param_" followed by the property name exactly as
                    ' spelled. The expression check above and SetProperties build the same key, so
                    ' renaming a property means changing all three spellings.
                    AssignmentParams.Item("@param_Schemecode") = Value
                End If
            Else
                ' This is the same exception the getter raises, so reads and writes fail alike on
                ' an affected object.
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Starts as Nothing. A NULL Description on load leaves either Nothing or the text from an
    ''' earlier load.
    ''' </summary>
    Private m_Description As String  'String
    Public Property Description() As String
        Get
            If IsAffected = False Then
                Return m_Description
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Description") Then
                    Throw (New ExpressionFoundException("Description"))
                Else
                    ' Nothing is accepted and queued as Nothing. The setter does not trim, measure
                    ' or otherwise check the text.
                    m_Description = Value
                    Me.DirtyFields("Description") = "Description"
                    AssignmentParams.Item("@param_Description") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    ''' <summary>
    ''' An Integer column. A row whose Productcode is NULL reads back as 0, or as the value from an
    ''' earlier load.
    ''' </summary>
    Private m_Productcode As Integer  'Integer      
    Public Property Productcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Productcode
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Productcode") Then
                    Throw (New ExpressionFoundException("Productcode"))
                Else
                    m_Productcode = Value
                    Me.DirtyFields("Productcode") = "Productcode"
                    AssignmentParams.Item("@param_Productcode") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Quantities are Doubles, so fractional amounts such as 2.5 are kept exactly as given rather
    ''' than rounded.
    ''' </summary>
    Private m_Orderquantity As Double  'Double      
    Public Property Orderquantity() As Double
        Get
            If IsAffected = False Then
                Return m_Orderquantity
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Orderquantity") Then
                    Throw (New ExpressionFoundException("Orderquantity"))
                Else
                    ' Any Double is accepted and queued, including negative values, zero, NaN and
                    ' infinity. No range check is made here.
                    m_Orderquantity = Value
                    Me.DirtyFields("Orderquantity") = "Orderquantity"
                    AssignmentParams.Item("@param_Orderquantity") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    Private m_Freequantity As Double  'Double      
    Public Property Freequantity() As Double
        Get
            If IsAffected = False Then
                Return m_Freequantity
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Freequantity") Then
                    Throw (New ExpressionFoundException("Freequantity"))
                Else
                    ' No relation to Orderquantity is enforced. A Freequantity of 5 with an
                    ' Orderquantity of 0 is stored and queued as it is.
                    m_Freequantity = Value
                    Me.DirtyFields("Freequantity") = "Freequantity"
                    AssignmentParams.Item("@param_Freequantity") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Another Integer code, held separately from Productcode. Nothing here compares the two or
    ''' requires them to differ.
    ''' </summary>
    Private m_Freeproductcode As Integer  'Integer      
    Public Property Freeproductcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Freeproductcode
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Freeproductcode") Then
                    Throw (New ExpressionFoundException("Freeproductcode"))
                Else
                    m_Freeproductcode = Value
                    Me.DirtyFields("Freeproductcode") = "Freeproductcode"
                    AssignmentParams.Item("@param_Freeproductcode") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Discounttype is a plain Integer. The setter accepts any Integer, and nothing in this class
    ''' limits it to a fixed set of values.
    ''' </summary>
    Private m_Discounttype As Integer  'Integer      
    Public Property Discounttype() As Integer
        Get
            If IsAffected = False Then
                Return m_Discounttype
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Discounttype") Then
                    Throw (New ExpressionFoundException("Discounttype"))
                Else
                    m_Discounttype = Value
                    Me.DirtyFields("Discounttype") = "Discounttype"
                    AssignmentParams.Item("@param_Discounttype") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    Private m_Discountvalue As Double  'Double      
    Public Property Discountvalue() As Double
        Get
            If IsAffected = False Then
                Return m_Discountvalue
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Discountvalue") Then
                    Throw (New ExpressionFoundException("Discountvalue"))
                Else
                    ' Discountvalue is queued unchanged. Nothing here interprets it according to
                    ' Discounttype or checks it against Orderquantity.
                    m_Discountvalue = Value
                    Me.DirtyFields("Discountvalue") = "Discountvalue"
                    AssignmentParams.Item("@param_Discountvalue") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    Private m_DiscountQuantityAllocated As Double  'Double      
    Public Property DiscountQuantityAllocated() As Double
        Get
            If IsAffected = False Then
                Return m_DiscountQuantityAllocated
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DiscountQuantityAllocated") Then
                    Throw (New ExpressionFoundException("DiscountQuantityAllocated"))
                Else
                    ' The allocated and issued amounts are separate fields. Setting one does not
                    ' adjust any other quantity in this class.
                    m_DiscountQuantityAllocated = Value
                    Me.DirtyFields("DiscountQuantityAllocated") = "DiscountQuantityAllocated"
                    AssignmentParams.Item("@param_DiscountQuantityAllocated") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    Private m_DiscountStockIssued As Double  'Double      
    Public Property DiscountStockIssued() As Double
        Get
            If IsAffected = False Then
                Return m_DiscountStockIssued
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DiscountStockIssued") Then
                    Throw (New ExpressionFoundException("DiscountStockIssued"))
                Else
                    m_DiscountStockIssued = Value
                    Me.DirtyFields("DiscountStockIssued") = "DiscountStockIssued"
                    AssignmentParams.Item("@param_DiscountStockIssued") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    Private m_Valueissued As Double  'Double      
    Public Property Valueissued() As Double
        Get
            If IsAffected = False Then
                Return m_Valueissued
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Valueissued") Then
                    Throw (New ExpressionFoundException("Valueissued"))
                Else
                    ' Valueissued is a Double like the quantity fields, and is stored and queued
                    ' without rounding.
                    m_Valueissued = Value
                    Me.DirtyFields("Valueissued") = "Valueissued"
                    AssignmentParams.Item("@param_Valueissued") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    ''' <summary>
    ''' This field and the ones after it carry no trailing type comment, but they follow the same
    ''' pattern as those above.
    ''' </summary>
    Private m_FreeQuantityAllocated As Double
    Public Property FreeQuantityAllocated() As Double
        Get
            If IsAffected = False Then
                Return m_FreeQuantityAllocated
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_FreeQuantityAllocated") Then
                    Throw (New ExpressionFoundException("FreeQuantityAllocated"))
                Else
                    m_FreeQuantityAllocated = Value
                    Me.DirtyFields("FreeQuantityAllocated") = "FreeQuantityAllocated"
                    AssignmentParams.Item("@param_FreeQuantityAllocated") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    Private m_Quantityissued As Double
    Public Property Quantityissued() As Double
        Get
            If IsAffected = False Then
                Return m_Quantityissued
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Quantityissued") Then
                    Throw (New ExpressionFoundException("Quantityissued"))
                Else
                    m_Quantityissued = Value
                    Me.DirtyFields("Quantityissued") = "Quantityissued"
                    AssignmentParams.Item("@param_Quantityissued") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    ''' <summary>
    ''' AvailableFreeQty is stored separately from Freequantity and FreeQuantityAllocated, and no
    ''' code here derives one from the others. For example, setting Freequantity to 10 and
    ''' FreeQuantityAllocated to 4 leaves AvailableFreeQty at whatever it held before, not 6.
    ''' </summary>
    Private m_AvailableFreeQty As Double
    Public Property AvailableFreeQty() As Double
        Get
            If IsAffected = False Then
                Return m_AvailableFreeQty
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AvailableFreeQty") Then
                    Throw (New ExpressionFoundException("AvailableFreeQty"))
                Else
                    m_AvailableFreeQty = Value
                    Me.DirtyFields("AvailableFreeQty") = "AvailableFreeQty"
                    AssignmentParams.Item("@param_AvailableFreeQty") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    ''' <summary>
    ''' AvailableDiscountQty is likewise independent of DiscountQuantityAllocated and
    ''' DiscountStockIssued. It has to be loaded or set on its own.
    ''' </summary>
    Private m_AvailableDiscountQty As Double
    Public Property AvailableDiscountQty() As Double
        Get
            If IsAffected = False Then
                Return m_AvailableDiscountQty
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AvailableDiscountQty") Then
                    Throw (New ExpressionFoundException("AvailableDiscountQty"))
                Else
                    m_AvailableDiscountQty = Value
                    Me.DirtyFields("AvailableDiscountQty") = "AvailableDiscountQty"
                    AssignmentParams.Item("@param_AvailableDiscountQty") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A DateTime that was never set, or was NULL on load, holds DateTime.MinValue. A setter queues
    ''' whatever value it is given, including that one.
    ''' </summary>
    Private m_Fromdate As DateTime  'DateTime     
    Public Property Fromdate() As DateTime
        Get
            If IsAffected = False Then
                Return m_Fromdate
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Fromdate") Then
                    Throw (New ExpressionFoundException("Fromdate"))
                Else
                    ' No check against Todate is made. A Fromdate later than Todate is stored and
                    ' queued as given.
                    m_Fromdate = Value
                    Me.DirtyFields("Fromdate") = "Fromdate"
                    AssignmentParams.Item("@param_Fromdate") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    Private m_Todate As DateTime  'DateTime     
    Public Property Todate() As DateTime
        Get
            If IsAffected = False Then
                Return m_Todate
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Todate") Then
                    Throw (New ExpressionFoundException("Todate"))
                Else
                    ' Todate is queued exactly as supplied, including its time part. No rounding
                    ' to a whole day is done here.
                    m_Todate = Value
                    Me.DirtyFields("Todate") = "Todate"
                    AssignmentParams.Item("@param_Todate") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    ''' <summary>
    ''' IsValid is held as a Byte, not a Boolean, so any value from 0 to 255 is accepted and queued
    ''' unchanged. IsImported, by contrast, is a Boolean.
    ''' </summary>
    Private m_IsValid As Byte  'Byte
    Public Property IsValid() As Byte
        Get
            If IsAffected = False Then
                Return m_IsValid
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Byte)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_IsValid") Then
                    Throw (New ExpressionFoundException("IsValid"))
                Else
                    ' The Byte is queued as a Byte, so the parameter value has that type and not
                    ' Boolean or Integer.
                    m_IsValid = Value
                    Me.DirtyFields("IsValid") = "IsValid"
                    AssignmentParams.Item("@param_IsValid") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    Private m_Creationdate As DateTime  'DateTime     
    Public Property Creationdate() As DateTime
        Get
            If IsAffected = False Then
                Return m_Creationdate
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Creationdate") Then
                    Throw (New ExpressionFoundException("Creationdate"))
                Else
                    ' Creationdate is filled only by a load or by this setter. Nothing else in the
                    ' class assigns it when a new row is prepared.
                    m_Creationdate = Value
                    Me.DirtyFields("Creationdate") = "Creationdate"
                    AssignmentParams.Item("@param_Creationdate") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    Private m_Modifieddate As DateTime  'DateTime     
    Public Property Modifieddate() As DateTime
        Get
            If IsAffected = False Then
                Return m_Modifieddate
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Modifieddate") Then
                    Throw (New ExpressionFoundException("Modifieddate"))
                Else
                    ' Changing another property does not touch Modifieddate. Setting Description,
                    ' for example, leaves this field and its pending entry as they were.
                    m_Modifieddate = Value
                    Me.DirtyFields("Modifieddate") = "Modifieddate"
                    AssignmentParams.Item("@param_Modifieddate") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    Private m_Createdbyuser As String  'String      
    Public Property Createdbyuser() As String
        Get
            If IsAffected = False Then
                Return m_Createdbyuser
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Createdbyuser") Then
                    Throw (New ExpressionFoundException("Createdbyuser"))
                Else
                    ' As with the other Strings, Nothing is accepted and queued unchanged.
                    m_Createdbyuser = Value
                    Me.DirtyFields("Createdbyuser") = "Createdbyuser"
                    AssignmentParams.Item("@param_Createdbyuser") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    Private m_Modifiedbyuser As String  'String      
    Public Property Modifiedbyuser() As String
        Get
            If IsAffected = False Then
                Return m_Modifiedbyuser
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Modifiedbyuser") Then
                    Throw (New ExpressionFoundException("Modifiedbyuser"))
                Else
                    m_Modifiedbyuser = Value
                    Me.DirtyFields("Modifiedbyuser") = "Modifiedbyuser"
                    AssignmentParams.Item("@param_Modifiedbyuser") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    Private m_Importeddate As DateTime  'DateTime     
    Public Property Importeddate() As DateTime
        Get
            If IsAffected = False Then
                Return m_Importeddate
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Importeddate") Then
                    Throw (New ExpressionFoundException("Importeddate"))
                Else
                    ' Importeddate and IsImported are set independently. Nothing here requires a
                    ' date when IsImported is True, or the reverse.
                    m_Importeddate = Value
                    Me.DirtyFields("Importeddate") = "Importeddate"
                    AssignmentParams.Item("@param_Importeddate") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    Private m_IsImported As Boolean  'Boolean    
    Public Property IsImported() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsImported
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_IsImported") Then
                    Throw (New ExpressionFoundException("IsImported"))
                Else
                    m_IsImported = Value
                    Me.DirtyFields("IsImported") = "IsImported"
                    AssignmentParams.Item("@param_IsImported") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    Private m_FileName As String  'String
    Public Property FileName() As String
        Get
            If IsAffected = False Then
                Return m_FileName
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_FileName") Then
                    Throw (New ExpressionFoundException("FileName"))
                Else
                    ' FileName is stored as plain text. No path or file check is made.
                    m_FileName = Value
                    Me.DirtyFields("FileName") = "FileName"
                    AssignmentParams.Item("@param_FileName") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    Private m_BatchDescription As String  'String
    Public Property BatchDescription() As String
        Get
            If IsAffected = False Then
                Return m_BatchDescription
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BatchDescription") Then
                    Throw (New ExpressionFoundException("BatchDescription"))
                Else
                    m_BatchDescription = Value
                    Me.DirtyFields("BatchDescription") = "BatchDescription"
                    AssignmentParams.Item("@param_BatchDescription") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    Private m_BatchCode As Integer  'Integer      
    Public Property BatchCode() As Integer
        Get
            If IsAffected = False Then
                Return m_BatchCode
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BatchCode") Then
                    Throw (New ExpressionFoundException("BatchCode"))
                Else
                    ' BatchCode and BatchDescription are not kept in step. Changing one does not
                    ' update the other.
                    m_BatchCode = Value
                    Me.DirtyFields("BatchCode") = "BatchCode"
                    AssignmentParams.Item("@param_BatchCode") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    Private m_FSF As Double  'Double      
    Public Property FSF() As Double
        Get
            If IsAffected = False Then
                Return m_FSF
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_FSF") Then
                    Throw (New ExpressionFoundException("FSF"))
                Else
                    ' FSF is held as a Double and is loaded and queued the same way as the
                    ' quantity fields.
                    m_FSF = Value
                    Me.DirtyFields("FSF") = "FSF"
                    AssignmentParams.Item("@param_FSF") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    ''' <summary>
    ''' isDeleted is also a Byte. Its lower-case spelling is what DirtyFields, the parameter key and
    ''' the column lookup all use, and GetProperties matches names case-sensitively.
    ''' </summary>
    Private m_isDeleted As Byte  'Byte
    Public Property isDeleted() As Byte
        Get
            If IsAffected = False Then
                Return m_isDeleted
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Byte)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_isDeleted") Then
                    Throw (New ExpressionFoundException("isDeleted"))
                Else
                    ' The flag is only held and queued here. Nothing in this class filters rows or
                    ' refuses access because of its value.
                    m_isDeleted = Value
                    Me.DirtyFields("isDeleted") = "isDeleted"
                    AssignmentParams.Item("@param_isDeleted") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    Private m_OrgCode As Integer  'Integer      
    Public Property OrgCode() As Integer
        Get
            If IsAffected = False Then
                Return m_OrgCode
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_OrgCode") Then
                    Throw (New ExpressionFoundException("OrgCode"))
                Else
                    ' OrgCode is an Integer like the other codes. It defaults to 0 and is queued
                    ' as given.
                    m_OrgCode = Value
                    Me.DirtyFields("OrgCode") = "OrgCode"
                    AssignmentParams.Item("@param_OrgCode") = Value
                End If
            Else
                Throw (New NoCurrentL_FreeschemeException)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Table is assigned only after MyBase.New returns. Both constructors name the same table.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' The table name is plural, unlike the class name and the type name in the
        ' PropertyNotFoundException message below. This string is the only one in the class that
        ' names the table.
        Table = "L_Freeschemes"
    End Sub
    ''' <summary>
    ''' Condition is handed to the base class unchanged. IsLockRequired defaults to False, so no
    ''' lock is requested unless the caller passes True.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' The second constructor repeats the same table name. Both strings must change together if
        ' the table is renamed.
        Table = "L_Freeschemes"
    End Sub
    ''' <summary>
    ''' This copies the current reader row straight into the backing fields and bypasses the
    ''' setters. A load therefore neither checks IsAffected, nor marks anything dirty, nor queues
    ''' assignment parameters. The reader must already be positioned on a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal throws IndexOutOfRangeException when a column is absent, so the result
            ' set must contain all thirty of these columns. A NULL column leaves the field at its
            ' previous value rather than clearing it. Reloading over a filled object therefore
            ' keeps old values wherever the database now has NULL.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Schemecode")) Then m_Schemecode = CType(Reader.GetValue(Reader.GetOrdinal("Schemecode")), Integer)
            ' Each line looks up its column twice by name, once for the NULL test and once for the
            ' read. Both calls must use the same spelling, and renaming a column means changing
            ' them along with the property's DirtyFields entry and parameter key.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then m_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")), String)
            ' CType to Integer rounds a fractional numeric value to the nearest whole number, with
            ' halves going to the even one, so 2.5 becomes 2 and 3.5 becomes 4.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), Integer)
            ' An integer or decimal column converts to Double. An integer 7 reads as 7.0.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Orderquantity")) Then m_Orderquantity = CType(Reader.GetValue(Reader.GetOrdinal("Orderquantity")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Freequantity")) Then m_Freequantity = CType(Reader.GetValue(Reader.GetOrdinal("Freequantity")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Freeproductcode")) Then m_Freeproductcode = CType(Reader.GetValue(Reader.GetOrdinal("Freeproductcode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discounttype")) Then m_Discounttype = CType(Reader.GetValue(Reader.GetOrdinal("Discounttype")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountvalue")) Then m_Discountvalue = CType(Reader.GetValue(Reader.GetOrdinal("Discountvalue")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountQuantityAllocated")) Then m_DiscountQuantityAllocated = CType(Reader.GetValue(Reader.GetOrdinal("DiscountQuantityAllocated")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStockIssued")) Then m_DiscountStockIssued = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStockIssued")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Valueissued")) Then m_Valueissued = CType(Reader.GetValue(Reader.GetOrdinal("Valueissued")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQuantityAllocated")) Then m_FreeQuantityAllocated = CType(Reader.GetValue(Reader.GetOrdinal("FreeQuantityAllocated")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantityissued")) Then m_Quantityissued = CType(Reader.GetValue(Reader.GetOrdinal("Quantityissued")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AvailableFreeQty")) Then m_AvailableFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("AvailableFreeQty")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("AvailableDiscountQty")) Then m_AvailableDiscountQty = CType(Reader.GetValue(Reader.GetOrdinal("AvailableDiscountQty")), Double)
            ' The DateTime is copied as read, with no time-zone or date-only adjustment.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Fromdate")) Then m_Fromdate = CType(Reader.GetValue(Reader.GetOrdinal("Fromdate")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Todate")) Then m_Todate = CType(Reader.GetValue(Reader.GetOrdinal("Todate")), DateTime)
            ' CType from Object converts from whatever type the reader returns. A value outside
            ' the target range, such as 300 read into this Byte, throws OverflowException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsValid")) Then m_IsValid = CType(Reader.GetValue(Reader.GetOrdinal("IsValid")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creationdate")) Then m_Creationdate = CType(Reader.GetValue(Reader.GetOrdinal("Creationdate")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Modifieddate")) Then m_Modifieddate = CType(Reader.GetValue(Reader.GetOrdinal("Modifieddate")), DateTime)
            ' A non-string column converts to its text form, so a numeric 42 reads as "42".
            If Not Reader.IsDBNull(Reader.GetOrdinal("Createdbyuser")) Then m_Createdbyuser = CType(Reader.GetValue(Reader.GetOrdinal("Createdbyuser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Modifiedbyuser")) Then m_Modifiedbyuser = CType(Reader.GetValue(Reader.GetOrdinal("Modifiedbyuser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Importeddate")) Then m_Importeddate = CType(Reader.GetValue(Reader.GetOrdinal("Importeddate")), DateTime)
            ' Conversion to Boolean gives False for 0 and True for any other number, so a stored 2
            ' reads as True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsImported")) Then m_IsImported = CType(Reader.GetValue(Reader.GetOrdinal("IsImported")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FileName")) Then m_FileName = CType(Reader.GetValue(Reader.GetOrdinal("FileName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")), Double)
            ' As with IsValid, a value outside 0 to 255 cannot fit in a Byte. A stored -1 throws
            ' OverflowException, just as 300 does.
            If Not Reader.IsDBNull(Reader.GetOrdinal("isDeleted")) Then m_isDeleted = CType(Reader.GetValue(Reader.GetOrdinal("isDeleted")), Byte)
            ' This is the last column copied. A failure on any earlier line leaves OrgCode at its
            ' previous value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgCode")) Then m_OrgCode = CType(Reader.GetValue(Reader.GetOrdinal("OrgCode")), Integer)
        Catch ex As Exception
            ' Any failure reaches the caller. Columns copied before the failing one keep their new
            ' values, so the object may be left partly loaded.
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' This assigns values by name in bulk, but it only writes DirtyFields and AssignmentParams.
    ''' The backing fields are not touched, so the getters keep returning the old values after this
    ''' call. Neither IsAffected nor ExpressionParams is checked, and the names are not matched
    ''' against properties. An empty table changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String
        Try
            ' Keys are visited in Hashtable order, which is not insertion order. This matters only
            ' when two keys become the same name once spaces are removed. "From date" and
            ' "Fromdate" both target "@param_Fromdate", and whichever is visited last decides the
            ' queued value.
            For Each PropertyName In PropertyTable.Keys
                ' DirtyFields and the parameter key both drop the name's spaces. For example, the
                ' key "Order quantity" gives DirtyFields("Orderquantity") and
                ' "@param_Orderquantity".
                Me.DirtyFields(Replace(PropertyName.ToString, " ", "")) = Replace(PropertyName.ToString, " ", "") & ""
                ' The value is queued as given, with no conversion to the property's type. The
                ' string "12" for Orderquantity goes into AssignmentParams as a String, not a
                ' Double.
                AssignmentParams.Item("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
            Next
        Catch ex As Exception
            ' An exception ends the loop partway. Keys handled before it stay in DirtyFields and
            ' AssignmentParams, so those changes remain queued.
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Each key of the given table is a property name, with spaces ignored, and its value is
    ''' replaced by that property's current value read through the getter. Keys go in and values
    ''' come out, and the same table is changed in place. An empty table comes back unchanged.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' This separate table lets the loop below write into PropertyTable without enumerating it
        ' at the same time.
        Dim TempPropertyTable As New Hashtable
        Dim PropertyName As String
        Dim PropertyInfo As Reflection.PropertyInfo
        ' The lookup below uses the runtime type. A property added by a derived class can
        ' therefore be read through this method as well.
        Dim t As Type = Me.GetType
        Try
            ' The keys are copied into a separate table first. Writing PropertyTable(PropertyName)
            ' while enumerating PropertyTable.Keys would make the Hashtable enumerator throw
            ' InvalidOperationException, even though only values change and no keys are added.
            For Each PropertyName In PropertyTable.Keys
                ' Add cannot meet a duplicate here, because the keys come from a Hashtable and are
                ' already distinct.
                TempPropertyTable.Add(PropertyName, PropertyTable(PropertyName))
            Next
            For Each PropertyName In TempPropertyTable.Keys
                ' The lookup uses the runtime type, so properties declared by a derived class are
                ' found too. It is case-sensitive, so "schemecode" does not match Schemecode.
                PropertyInfo = t.GetProperty(Replace(PropertyName, " ", ""))
                ' GetProperty matches any public property with the name, not only the column
                ' properties declared in this class. Whatever such a property returns is written
                ' into the table.
                If Not PropertyInfo Is Nothing Then
                    ' Because the getter runs through reflection, any exception it throws, such as
                    ' NoCurrentL_FreeschemeException, reaches the caller wrapped in
                    ' TargetInvocationException.
                    PropertyTable(PropertyName) = PropertyInfo.GetValue(Me, Nothing)
                Else
                    ' The first unknown name stops the loop. Entries handled before it already
                    ' hold their new values, and later ones keep what the caller put in. The order
                    ' follows Hashtable enumeration, which is not the insertion order.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") _
                    & " in type L_Freescheme", Replace(PropertyName, " ", ""), "L_Freescheme")
                End If
            Next
        Catch ex As Exception
            ' The exception is passed on as caught, and nothing written into PropertyTable before
            ' it is undone.
            Throw (ex)
        End Try
    End Sub
End Class
