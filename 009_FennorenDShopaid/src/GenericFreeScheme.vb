' Maps one row of the FreeSchemes table onto typed fields and records which columns a caller
' changes. A MustInherit base for a concrete FreeScheme class, it builds on GenericWrapper. Rows
' come in through SetFieldValuesToFieldMembers, which copies each non-NULL column into its m_
' field; values go out through the property getters or, by name, through GetProperties. Each
' property setter and SetProperties write the change into the inherited DirtyFields and
' AssignmentParams under an "@param_" key. Every property throws NoCurrentFreeSchemeException
' while IsAffected is true, and a setter refuses a column that already has an entry in
' ExpressionParams.
Option Explicit On 

Imports System
Imports System.Data
Imports Fennoren

''' <summary>
''' An object representation of the FreeSchemes table
''' </summary>
<Serializable()> _
Public MustInherit Class GenericFreeScheme
	Inherits GenericWrapper


#Region "Private current Field member variables"
    ''' <summary>
    ''' Backing fields hold the last value loaded or assigned for each column; because the loader
    ''' skips NULL columns, a fresh instance keeps 0, Nothing or False for them, and a reused
    ''' instance keeps whatever the previous row left.
    ''' </summary>
    Private m_Schemecode As Integer
    Private m_Description As String
    Private m_Productcode As Integer
    Private m_Orderquantity As Double
    Private m_Freequantity As Double
    Private m_Freeproductcode As Integer
    Private m_Discounttype As Integer
    Private m_Discountvalue As Double
    Private m_DiscountQuantityAllocated As Double
    Private m_DiscountStockIssued As Double
    Private m_Valueissued As Double
    Private m_FreeQuantityAllocated As Double
    Private m_Quantityissued As Double
    Private m_AvailableFreeQty As Double
    Private m_AvailableDiscountQty As Double
    ''' <summary>
    ''' Date is a value type, so a NULL Fromdate or Todate never becomes Nothing here; on a fresh
    ''' instance it stays Date.MinValue, which callers must treat as "no date".
    ''' </summary>
    Private m_Fromdate As Date
    Private m_Todate As Date
    ''' <summary>
    ''' Held as a Byte rather than a Boolean, so the loader's CType needs a column value convertible
    ''' to the range 0 to 255 and callers compare it numerically.
    ''' </summary>
    Private m_IsValid As Byte
    Private m_Creationdate As Date
    Private m_Modifieddate As Date
    Private m_Createdbyuser As String
    Private m_Modifiedbyuser As String
    Private m_Importeddate As Date
    Private m_IsImported As Boolean
    Private m_FileName As String
    Private m_BatchDescription As String
    Private m_BatchCode As Integer
    Private m_FSF As Double
    Private m_isDeleted As Boolean
#End Region

#Region "Public Current Field Properties"

    ''' <summary>
    ''' Every column property follows this same guarded pattern; the getter and setter check
    ''' IsAffected first, and the setter also checks ExpressionParams before recording anything, so
    ''' a refused assignment leaves the field, DirtyFields and AssignmentParams untouched.
    ''' </summary>
    Public Property Schemecode() As Integer
        Get
            ' While IsAffected is true the stored value is not handed out at all; the getter
            ' throws instead of returning a possibly stale number.
            If Not IsAffected Then
                Return m_Schemecode
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Integer)
            If Not IsAffected Then
                ' A column already bound to an expression in ExpressionParams cannot also take a
                ' plain value, so the two parameter sets never both carry Schemecode.
                If ExpressionParams.ContainsKey("@param_Schemecode") Then
                    Throw New ExpressionFoundException("Schemecode")
                Else
                    m_Schemecode = Value
                    ' DirtyFields uses the column name as both key and value, so assigning the
                    ' same property twice overwrites one entry rather than adding a second.
                    DirtyFields("Schemecode") = "Schemecode"
                    ' The parameter key is "@param_" plus the exact property name; SetProperties
                    ' builds its keys the same way, so both paths land on the same entry for a
                    ' given spelling.
                    AssignmentParams("@param_Schemecode") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column; it holds Nothing when the loaded row's Description was NULL, because the
    ''' loader never assigns NULL columns.
    ''' </summary>
    Public Property Description() As String
        Get

            If Not IsAffected Then
                Return m_Description
            Else
                Throw New NoCurrentFreeSchemeException
            End If

        End Get
        Set(Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New ExpressionFoundException("Description")
                Else
                    m_Description = Value
                    DirtyFields("Description") = "Description"
                    ' The value is stored as given, including Nothing; no trimming or length check
                    ' happens before it becomes a parameter.
                    AssignmentParams("@param_Description") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column; no range check is done here, so any Integer value is accepted and forwarded.
    ''' </summary>
    Public Property Productcode() As Integer
        Get
            If Not IsAffected Then
                Return m_Productcode
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Productcode") Then
                    Throw New ExpressionFoundException("Productcode")
                Else
                    m_Productcode = Value
                    DirtyFields("Productcode") = "Productcode"
                    AssignmentParams("@param_Productcode") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    Public Property Orderquantity() As Double
        Get
            If Not IsAffected Then
                Return m_Orderquantity
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Orderquantity") Then
                    Throw New ExpressionFoundException("Orderquantity")
                Else
                    m_Orderquantity = Value
                    DirtyFields("Orderquantity") = "Orderquantity"
                    ' Example: setting Orderquantity to 12 with no expression bound leaves
                    ' m_Orderquantity = 12, DirtyFields("Orderquantity") = "Orderquantity" and
                    ' AssignmentParams("@param_Orderquantity") = 12.
                    AssignmentParams("@param_Orderquantity") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column; nothing here relates Freequantity to Orderquantity, so any ratio between them
    ''' is left to the caller.
    ''' </summary>
    Public Property Freequantity() As Double
        Get
            If Not IsAffected Then
                Return m_Freequantity
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Freequantity") Then
                    Throw New ExpressionFoundException("Freequantity")
                Else
                    m_Freequantity = Value
                    DirtyFields("Freequantity") = "Freequantity"
                    AssignmentParams("@param_Freequantity") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column; stored independently of Productcode, with no check that the two differ or
    ''' refer to existing rows.
    ''' </summary>
    Public Property Freeproductcode() As Integer
        Get
            If Not IsAffected Then
                Return m_Freeproductcode
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Freeproductcode") Then
                    Throw New ExpressionFoundException("Freeproductcode")
                Else
                    m_Freeproductcode = Value
                    DirtyFields("Freeproductcode") = "Freeproductcode"
                    AssignmentParams("@param_Freeproductcode") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column; the setter accepts any Integer, so the set of meaningful Discounttype codes
    ''' is not enforced in this class.
    ''' </summary>
    Public Property Discounttype() As Integer
        Get
            If Not IsAffected Then
                Return m_Discounttype
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discounttype") Then
                    Throw New ExpressionFoundException("Discounttype")
                Else
                    m_Discounttype = Value
                    DirtyFields("Discounttype") = "Discounttype"
                    AssignmentParams("@param_Discounttype") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column; no sign or range check is made, and how the value is applied is not decided
    ''' here.
    ''' </summary>
    Public Property Discountvalue() As Double
        Get
            If Not IsAffected Then
                Return m_Discountvalue
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discountvalue") Then
                    Throw New ExpressionFoundException("Discountvalue")
                Else
                    m_Discountvalue = Value
                    DirtyFields("Discountvalue") = "Discountvalue"
                    AssignmentParams("@param_Discountvalue") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column; it is stored on its own, with no check against DiscountStockIssued or
    ''' AvailableDiscountQty.
    ''' </summary>
    Public Property DiscountQuantityAllocated() As Double
        Get
            If Not IsAffected Then
                Return m_DiscountQuantityAllocated
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountQuantityAllocated") Then
                    Throw New ExpressionFoundException("DiscountQuantityAllocated")
                Else
                    m_DiscountQuantityAllocated = Value
                    DirtyFields("DiscountQuantityAllocated") = "DiscountQuantityAllocated"
                    AssignmentParams("@param_DiscountQuantityAllocated") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column; assigning it does not adjust AvailableDiscountQty or any other quantity.
    ''' </summary>
    Public Property DiscountStockIssued() As Double
        Get
            If Not IsAffected Then
                Return m_DiscountStockIssued
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountStockIssued") Then
                    Throw New ExpressionFoundException("DiscountStockIssued")
                Else
                    m_DiscountStockIssued = Value
                    DirtyFields("DiscountStockIssued") = "DiscountStockIssued"
                    AssignmentParams("@param_DiscountStockIssued") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    Public Property Valueissued() As Double
        Get
            If Not IsAffected Then
                Return m_Valueissued
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Valueissued") Then
                    Throw New ExpressionFoundException("Valueissued")
                Else
                    m_Valueissued = Value
                    DirtyFields("Valueissued") = "Valueissued"
                    AssignmentParams("@param_Valueissued") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column; FreeQuantityAllocated, Quantityissued and AvailableFreeQty are all assigned
    ''' separately, so keeping them consistent is the caller's job.
    ''' </summary>
    Public Property FreeQuantityAllocated() As Double
        Get
            If Not IsAffected Then
                Return m_FreeQuantityAllocated
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeQuantityAllocated") Then
                    Throw New ExpressionFoundException("FreeQuantityAllocated")
                Else
                    m_FreeQuantityAllocated = Value
                    DirtyFields("FreeQuantityAllocated") = "FreeQuantityAllocated"
                    AssignmentParams("@param_FreeQuantityAllocated") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    Public Property Quantityissued() As Double
        Get
            If Not IsAffected Then
                Return m_Quantityissued
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Quantityissued") Then
                    Throw New ExpressionFoundException("Quantityissued")
                Else
                    m_Quantityissued = Value
                    DirtyFields("Quantityissued") = "Quantityissued"
                    AssignmentParams("@param_Quantityissued") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column; it is a stored value, not computed from Freequantity and
    ''' FreeQuantityAllocated when read.
    ''' </summary>
    Public Property AvailableFreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_AvailableFreeQty
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AvailableFreeQty") Then
                    Throw New ExpressionFoundException("AvailableFreeQty")
                Else
                    m_AvailableFreeQty = Value
                    DirtyFields("AvailableFreeQty") = "AvailableFreeQty"
                    AssignmentParams("@param_AvailableFreeQty") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column; stored and returned as is, not derived from the discount quantities.
    ''' </summary>
    Public Property AvailableDiscountQty() As Double
        Get
            If Not IsAffected Then
                Return m_AvailableDiscountQty
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AvailableDiscountQty") Then
                    Throw New ExpressionFoundException("AvailableDiscountQty")
                Else
                    m_AvailableDiscountQty = Value
                    DirtyFields("AvailableDiscountQty") = "AvailableDiscountQty"
                    AssignmentParams("@param_AvailableDiscountQty") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date column; the setter does not compare it with Todate, so a range whose start follows its
    ''' end is accepted.
    ''' </summary>
    Public Property Fromdate() As Date
        Get
            If Not IsAffected Then
                Return m_Fromdate
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Fromdate") Then
                    Throw New ExpressionFoundException("Fromdate")
                Else
                    m_Fromdate = Value
                    DirtyFields("Fromdate") = "Fromdate"
                    AssignmentParams("@param_Fromdate") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    Public Property Todate() As Date
        Get
            If Not IsAffected Then
                Return m_Todate
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Todate") Then
                    Throw New ExpressionFoundException("Todate")
                Else
                    m_Todate = Value
                    DirtyFields("Todate") = "Todate"
                    AssignmentParams("@param_Todate") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte column exposed as a number; assigning any value from 0 to 255 is accepted unchanged.
    ''' </summary>
    Public Property IsValid() As Byte
        Get
            If Not IsAffected Then
                Return m_IsValid
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsValid") Then
                    Throw New ExpressionFoundException("IsValid")
                Else
                    m_IsValid = Value
                    DirtyFields("IsValid") = "IsValid"
                    AssignmentParams("@param_IsValid") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date column; nothing here stamps it automatically, so it changes only when a caller assigns
    ''' it or a row is loaded.
    ''' </summary>
    Public Property Creationdate() As Date
        Get
            If Not IsAffected Then
                Return m_Creationdate
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creationdate") Then
                    Throw New ExpressionFoundException("Creationdate")
                Else
                    m_Creationdate = Value
                    DirtyFields("Creationdate") = "Creationdate"
                    AssignmentParams("@param_Creationdate") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date column; like Creationdate, it is not updated by assigning other properties.
    ''' </summary>
    Public Property Modifieddate() As Date
        Get
            If Not IsAffected Then
                Return m_Modifieddate
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Modifieddate") Then
                    Throw New ExpressionFoundException("Modifieddate")
                Else
                    m_Modifieddate = Value
                    DirtyFields("Modifieddate") = "Modifieddate"
                    AssignmentParams("@param_Modifieddate") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column; stored exactly as given, with no lookup or validation of the name.
    ''' </summary>
    Public Property Createdbyuser() As String
        Get
            If Not IsAffected Then
                Return m_Createdbyuser
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Createdbyuser") Then
                    Throw New ExpressionFoundException("Createdbyuser")
                Else
                    m_Createdbyuser = Value
                    DirtyFields("Createdbyuser") = "Createdbyuser"
                    AssignmentParams("@param_Createdbyuser") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column; not filled in automatically when other properties change.
    ''' </summary>
    Public Property Modifiedbyuser() As String
        Get
            If Not IsAffected Then
                Return m_Modifiedbyuser
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Modifiedbyuser") Then
                    Throw New ExpressionFoundException("Modifiedbyuser")
                Else
                    m_Modifiedbyuser = Value
                    DirtyFields("Modifiedbyuser") = "Modifiedbyuser"
                    AssignmentParams("@param_Modifiedbyuser") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date column; independent of IsImported, so one can be set without the other.
    ''' </summary>
    Public Property Importeddate() As Date
        Get
            If Not IsAffected Then
                Return m_Importeddate
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Importeddate") Then
                    Throw New ExpressionFoundException("Importeddate")
                Else
                    m_Importeddate = Value
                    DirtyFields("Importeddate") = "Importeddate"
                    AssignmentParams("@param_Importeddate") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column; the loader converts the stored value with CType, so it must be convertible
    ''' to Boolean.
    ''' </summary>
    Public Property IsImported() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsImported
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsImported") Then
                    Throw New ExpressionFoundException("IsImported")
                Else
                    m_IsImported = Value
                    DirtyFields("IsImported") = "IsImported"
                    AssignmentParams("@param_IsImported") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    Public Property FileName() As String
        Get
            If Not IsAffected Then
                Return m_FileName
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FileName") Then
                    Throw New ExpressionFoundException("FileName")
                Else
                    m_FileName = Value
                    DirtyFields("FileName") = "FileName"
                    AssignmentParams("@param_FileName") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column; no link to BatchCode is enforced when either is set.
    ''' </summary>
    Public Property BatchDescription() As String
        Get
            If Not IsAffected Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then
                    Throw New ExpressionFoundException("BatchDescription")
                Else
                    m_BatchDescription = Value
                    DirtyFields("BatchDescription") = "BatchDescription"
                    AssignmentParams("@param_BatchDescription") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    Public Property BatchCode() As Integer
        Get
            If Not IsAffected Then
                Return m_BatchCode
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchCode") Then
                    Throw New ExpressionFoundException("BatchCode")
                Else
                    m_BatchCode = Value
                    DirtyFields("BatchCode") = "BatchCode"
                    AssignmentParams("@param_BatchCode") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    Public Property FSF() As Double
        Get
            If Not IsAffected Then
                Return m_FSF
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FSF") Then
                    Throw New ExpressionFoundException("FSF")
                Else
                    m_FSF = Value
                    DirtyFields("FSF") = "FSF"
                    AssignmentParams("@param_FSF") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

    Public Property isDeleted() As Boolean
        Get
            If Not IsAffected Then
                Return m_isDeleted
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Get
        Set(Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isDeleted") Then
                    Throw New ExpressionFoundException("isDeleted")
                Else
                    m_isDeleted = Value
                    DirtyFields("isDeleted") = "isDeleted"
                    AssignmentParams("@param_isDeleted") = Value
                End If
            Else
                Throw New NoCurrentFreeSchemeException
            End If
        End Set
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Creates a wrapper with no row condition; the connection and optional transaction go straight
    ''' to GenericWrapper.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned after the base constructor returns, so code that runs once
        ' construction is complete sees "FreeSchemes".
        Me.Table = "FreeSchemes" 'specify TableName
    End Sub
    ''' <summary>
    ''' Passes a row condition and the IsLockRequired flag through to GenericWrapper; what the
    ''' condition selects and how locking works are handled there.
    ''' </summary>
    Protected Sub New(Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "FreeSchemes" 'specify TableName
    End Sub

#End Region

#Region "Protected functions"
    ''' <summary>
    ''' Copies one reader row into the m_ fields by column name, so column order in the query does
    ''' not matter but every listed column must exist; IDataReader.GetOrdinal throws for a missing
    ''' name. The assignments bypass the property setters, so loading adds nothing to DirtyFields or
    ''' AssignmentParams.
    ''' </summary>
    Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column's ordinal is looked up with GetOrdinal, checked for DBNull, and only
            ' then converted; a NULL leaves the field's previous value in place.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Schemecode")) Then m_Schemecode = CType(Reader.GetValue(Reader.GetOrdinal("Schemecode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then m_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), Integer)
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
            If Not Reader.IsDBNull(Reader.GetOrdinal("Fromdate")) Then m_Fromdate = CType(Reader.GetValue(Reader.GetOrdinal("Fromdate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Todate")) Then m_Todate = CType(Reader.GetValue(Reader.GetOrdinal("Todate")), Date)
            ' CType to Byte throws an OverflowException if the stored number falls outside 0 to
            ' 255.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsValid")) Then m_IsValid = CType(Reader.GetValue(Reader.GetOrdinal("IsValid")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creationdate")) Then m_Creationdate = CType(Reader.GetValue(Reader.GetOrdinal("Creationdate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Modifieddate")) Then m_Modifieddate = CType(Reader.GetValue(Reader.GetOrdinal("Modifieddate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Createdbyuser")) Then m_Createdbyuser = CType(Reader.GetValue(Reader.GetOrdinal("Createdbyuser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Modifiedbyuser")) Then m_Modifiedbyuser = CType(Reader.GetValue(Reader.GetOrdinal("Modifiedbyuser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Importeddate")) Then m_Importeddate = CType(Reader.GetValue(Reader.GetOrdinal("Importeddate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsImported")) Then m_IsImported = CType(Reader.GetValue(Reader.GetOrdinal("IsImported")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FileName")) Then m_FileName = CType(Reader.GetValue(Reader.GetOrdinal("FileName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")), Double)
            ' Last column; when every column succeeds, all 29 fields reflect the current row
            ' except those whose columns were NULL.
            If Not Reader.IsDBNull(Reader.GetOrdinal("isDeleted")) Then m_isDeleted = CType(Reader.GetValue(Reader.GetOrdinal("isDeleted")), Boolean)
        Catch Ex As Exception
            ' Any failure, such as a missing column or a failed conversion, is rethrown and stops
            ' the copy partway, so fields before the failing column are already updated and later
            ' ones are not.
            Throw Ex
        End Try
    End Sub
#End Region

#Region "Public Functions"
    ''' <summary>
    ''' Sets the properties from a PropertyTable
    ''' </summary>
    Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' Walks the Hashtable's keys and records each as a dirty field with its value as an
        ' assignment parameter; the m_ fields are not changed, so getters keep returning the
        ' previously loaded or assigned values.
        Dim name As String
        Try
            ' Unlike the property setters, this loop checks neither IsAffected nor
            ' ExpressionParams, and any key is accepted whether or not a matching column exists.
            For Each name In PropertyTable.Keys
                ' The DirtyFields key keeps the name as given, spaces included; only the parameter
                ' key has its spaces removed.
                DirtyFields(name) = name
                ' Example: a key "Order quantity" with value 12 gives DirtyFields("Order
                ' quantity") and AssignmentParams("@param_Orderquantity") = 12.
                AssignmentParams("@param_" & Replace(name.ToString, " ", "")) = PropertyTable(name)
            Next
        Catch ex As Exception
            ' Rethrows whatever failed; entries written before the failure stay in DirtyFields and
            ' AssignmentParams.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns a property table consisting of the values based on the propertytable passed as argument.
    ''' The passed argument PropertyTable should contain the desired fieldnames as keys.
    ''' </summary>
    ''' <param name="PropertyTable">PropertyTable Hashtable reference whose Keys collection contains the desired field names.</param>
    Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' Fills the caller's Hashtable in place: each key names a property (spaces are removed
        ' before lookup) and its value is replaced with that property's current value, read
        ' through reflection.
        Dim propertyname As String
        Dim propertyInfoObj As Reflection.PropertyInfo
        Dim typeObj As System.Type
        Dim PropertiesOnly As New Hashtable
        Try

            'Get the Type object for this class instance
            typeObj = Me.GetType

            'Copy the incoming Hashtable to a new Hashtable
            For Each propertyname In PropertyTable.Keys
                ' The keys are copied to a separate table first because the second loop writes
                ' back into PropertyTable, and changing a Hashtable while enumerating its own Keys
                ' throws InvalidOperationException.
                PropertiesOnly.Add(propertyname, PropertyTable(propertyname))
            Next

            'Add the value of each object property in each class instance to the PropertyTable
            For Each propertyname In PropertiesOnly.Keys
                'PropertyInfo object corresponding to each property
                propertyInfoObj = typeObj.GetProperty(Replace(propertyname, " ", ""))

                'Check to see if the PropertyInfo is Nothing before adding the corresponding
                'value to PropertyTable.
                If Not propertyInfoObj Is Nothing Then
                    ' Reading goes through the property getter, so while IsAffected is true the
                    ' NoCurrentFreeSchemeException surfaces wrapped in a TargetInvocationException
                    ' from GetValue. Any public property of the runtime type can be read this way,
                    ' not only the column properties.
                    PropertyTable(propertyname) = propertyInfoObj.GetValue(Me, Nothing)


                Else
                    ' An unknown name, including one with the wrong letter case, stops the loop
                    ' with PropertyNotFoundException; keys handled before it already hold their
                    ' new values.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(propertyname, " ", "") & " in type FreeScheme", Replace(propertyname, " ", ""), "FreeScheme")
                End If
            Next
        Catch ex As Exception
            ' Rethrows the failure; PropertyTable is left partly filled, with values for the keys
            ' processed before the error.
            Throw ex
        End Try
    End Sub
#End Region

End Class
