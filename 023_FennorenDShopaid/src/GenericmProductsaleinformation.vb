' Holds the columns of table mProductsaleinformation as typed private fields behind public
' properties, for classes derived from this MustInherit GenericWrapper subclass. Values arrive
' from an IDataReader through SetFieldValuesToFieldMembers, which writes the m_ fields directly
' and records no change. Changes are recorded in the other direction. A property setter, or
' SetProperties given a Hashtable of names and values, adds the column name to DirtyFields and the
' value to AssignmentParams under "@param_" plus that name. Getters and setters throw
' NoCurrentMProductSaleInformationException while the inherited IsAffected flag is True, and a
' setter refuses a column that already has an entry in ExpressionParams. GetProperties reads
' current values back out by reflection, keyed by the caller's own names.
Imports System
Imports System.Reflection
Imports System.Data
Imports Fennoren.DatabaseCommands
Imports Fennoren.DatabaseFactory
Imports Fennoren.EventArgs
Imports Fennoren.Exceptions

''' <summary>
''' Only derived classes can create instances, because the class is MustInherit and both
''' constructors are Protected. The Serializable attribute covers the m_ backing fields declared
''' below.
''' </summary>
<Serializable()> Public MustInherit Class GenericmProductsaleinformation 
  Inherits Fennoren.GenericWrapper

#Region " Properties "
#Region " SeriesTransID "

  ''' <summary>
  ''' Backing store for SeriesTransID. It starts at 0 and is filled by SetFieldValuesToFieldMembers,
  ''' where a NULL column leaves the field untouched, so on a fresh object a NULL in the database
  ''' reads back as 0.
  ''' </summary>
  Private m_SeriesTransID As Integer


  ''' <summary>
  ''' Represents the field SeriesTransID 
  ''' </summary>
  Public Property SeriesTransID() As Integer
  Get
   ' Reads are refused while IsAffected is True. The getter throws
   ' NoCurrentMProductSaleInformationException instead of returning m_SeriesTransID, even though
   ' the field still holds its last value. The properties below repeat this guard in both getter
   ' and setter.
   If Me.IsAffected = False Then
    Return Me.m_SeriesTransID
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   ' The setter applies the same IsAffected guard before touching anything, so a refused
   ' assignment leaves the field, DirtyFields and AssignmentParams exactly as they were.
   If Me.IsAffected = False Then
    ' A column that already has an expression under "@param_SeriesTransID" in ExpressionParams
    ' cannot also take a plain value. ExpressionFoundException carries the bare column name, and
    ' because the check runs before any write, no part of the assignment is recorded.
    If Me.ExpressionParams.ContainsKey("@param_SeriesTransID") Then
     Throw New Fennoren.ExpressionFoundException("SeriesTransID")
    End If
    ' Three writes follow in a fixed order. The local copy is set first, so the getter returns the
    ' new value at once. Then the column name goes into DirtyFields, and the value goes into
    ' AssignmentParams under the same key the ExpressionParams check used.
    Me.m_SeriesTransID = Value
    ' The column name serves as both key and value, which is the same shape SetProperties writes,
    ' so both paths record a change alike.
    Me.DirtyFields("SeriesTransID") = "SeriesTransID"
    ' The value is stored as passed, with no range or sign check, so 0 or a negative number is
    ' recorded like any other.
    Me.AssignmentParams("@param_SeriesTransID") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Terminalnumber "

  ''' <summary>
  ''' Integer copy of Terminalnumber, 0 until a non-NULL value is loaded. The loader converts the
  ''' reader's Object with Visual Basic rules, so a fractional source value is rounded half to even;
  ''' for example, 2.5 becomes 2 and 3.5 becomes 4.
  ''' </summary>
  Private m_Terminalnumber As Integer


  ''' <summary>
  ''' Represents the field Terminalnumber 
  ''' </summary>
  Public Property Terminalnumber() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_Terminalnumber
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    ' For example, if "@param_Terminalnumber" was placed in ExpressionParams earlier, setting
    ' Terminalnumber = 5 throws ExpressionFoundException("Terminalnumber"), and m_Terminalnumber
    ' keeps its old number.
    If Me.ExpressionParams.ContainsKey("@param_Terminalnumber") Then
     Throw New Fennoren.ExpressionFoundException("Terminalnumber")
    End If
    Me.m_Terminalnumber = Value
    Me.DirtyFields("Terminalnumber") = "Terminalnumber"
    ' SetProperties writes this same key for a caller name such as "Terminal number", because it
    ' removes spaces before adding the "@param_" prefix.
    Me.AssignmentParams("@param_Terminalnumber") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Productcode "

  ''' <summary>
  ''' Holds Productcode as an Integer. Loading this field from the reader adds nothing to
  ''' DirtyFields or AssignmentParams, so freshly loaded values do not count as changes; only an
  ''' assignment does.
  ''' </summary>
  Private m_Productcode As Integer


  ''' <summary>
  ''' Represents the field Productcode 
  ''' </summary>
  Public Property Productcode() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_Productcode
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Productcode") Then
     Throw New Fennoren.ExpressionFoundException("Productcode")
    End If
    Me.m_Productcode = Value
    Me.DirtyFields("Productcode") = "Productcode"
    Me.AssignmentParams("@param_Productcode") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Producttype "

  ''' <summary>
  ''' Integer backing for Producttype. A loaded NULL keeps whatever the field already held, so
  ''' reloading this object over a NULL column keeps the earlier number rather than resetting it to
  ''' 0.
  ''' </summary>
  Private m_Producttype As Integer


  ''' <summary>
  ''' Represents the field Producttype 
  ''' </summary>
  Public Property Producttype() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_Producttype
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Producttype") Then
     Throw New Fennoren.ExpressionFoundException("Producttype")
    End If
    Me.m_Producttype = Value
    Me.DirtyFields("Producttype") = "Producttype"
    Me.AssignmentParams("@param_Producttype") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Schedulecode "

  ''' <summary>
  ''' Integer backing for Schedulecode. A source value outside the Integer range, such as
  ''' 3000000000, makes the loader's conversion throw OverflowException, which
  ''' SetFieldValuesToFieldMembers passes on to its caller.
  ''' </summary>
  Private m_Schedulecode As Integer


  ''' <summary>
  ''' Represents the field Schedulecode 
  ''' </summary>
  Public Property Schedulecode() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_Schedulecode
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Schedulecode") Then
     Throw New Fennoren.ExpressionFoundException("Schedulecode")
    End If
    Me.m_Schedulecode = Value
    Me.DirtyFields("Schedulecode") = "Schedulecode"
    Me.AssignmentParams("@param_Schedulecode") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Productalternatecodes "

  ''' <summary>
  ''' String backing field, Nothing until it is loaded or set. On a fresh object a NULL column
  ''' leaves it Nothing, so a reader of Productalternatecodes must allow for Nothing as well as an
  ''' empty string.
  ''' </summary>
  Private m_Productalternatecodes As String


  ''' <summary>
  ''' Represents the field Productalternatecodes 
  ''' </summary>
  Public Property Productalternatecodes() As String
  Get
   If Me.IsAffected = False Then
    Return Me.m_Productalternatecodes
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As String)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Productalternatecodes") Then
     Throw New Fennoren.ExpressionFoundException("Productalternatecodes")
    End If
    Me.m_Productalternatecodes = Value
    Me.DirtyFields("Productalternatecodes") = "Productalternatecodes"
    ' Nothing or an empty string is accepted and recorded here without any length or content
    ' check.
    Me.AssignmentParams("@param_Productalternatecodes") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Billnumber "

  ''' <summary>
  ''' Integer copy of Billnumber. Like the other setters, this one takes the value without
  ''' validating it, so no range rule for this column is enforced in this class.
  ''' </summary>
  Private m_Billnumber As Integer


  ''' <summary>
  ''' Represents the field Billnumber 
  ''' </summary>
  Public Property Billnumber() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_Billnumber
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Billnumber") Then
     Throw New Fennoren.ExpressionFoundException("Billnumber")
    End If
    Me.m_Billnumber = Value
    Me.DirtyFields("Billnumber") = "Billnumber"
    Me.AssignmentParams("@param_Billnumber") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " BNumber "

  ''' <summary>
  ''' String copy of BNumber, separate from the Integer Billnumber. A numeric column value read into
  ''' it becomes its text; for example, 42 becomes "42".
  ''' </summary>
  Private m_BNumber As String


  ''' <summary>
  ''' Represents the field BNumber 
  ''' </summary>
  Public Property BNumber() As String
  Get
   If Me.IsAffected = False Then
    Return Me.m_BNumber
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As String)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_BNumber") Then
     Throw New Fennoren.ExpressionFoundException("BNumber")
    End If
    Me.m_BNumber = Value
    Me.DirtyFields("BNumber") = "BNumber"
    Me.AssignmentParams("@param_BNumber") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " SeriesName "

  ''' <summary>
  ''' String backing for SeriesName. The loader assigns the reader's Object straight into it, so a
  ''' column that is not text is converted by Visual Basic rules rather than rejected.
  ''' </summary>
  Private m_SeriesName As String


  ''' <summary>
  ''' Represents the field SeriesName 
  ''' </summary>
  Public Property SeriesName() As String
  Get
   If Me.IsAffected = False Then
    Return Me.m_SeriesName
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As String)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_SeriesName") Then
     Throw New Fennoren.ExpressionFoundException("SeriesName")
    End If
    Me.m_SeriesName = Value
    Me.DirtyFields("SeriesName") = "SeriesName"
    Me.AssignmentParams("@param_SeriesName") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " ID "

  ''' <summary>
  ''' Integer copy of the ID column. The setter marks ID dirty like any other column, and nothing
  ''' here treats it as a key or stops it from being reassigned.
  ''' </summary>
  Private m_ID As Integer


  ''' <summary>
  ''' Represents the field ID 
  ''' </summary>
  Public Property ID() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_ID
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_ID") Then
     Throw New Fennoren.ExpressionFoundException("ID")
    End If
    Me.m_ID = Value
    Me.DirtyFields("ID") = "ID"
    Me.AssignmentParams("@param_ID") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Transactiondate "

  ''' <summary>
  ''' DateTime backing field. Its default is DateTime.MinValue (1 January 0001), and that is what
  ''' the getter returns when the column was NULL on a freshly constructed object.
  ''' </summary>
  Private m_Transactiondate As DateTime


  ''' <summary>
  ''' Represents the field Transactiondate 
  ''' </summary>
  Public Property Transactiondate() As DateTime
  Get
   If Me.IsAffected = False Then
    Return Me.m_Transactiondate
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As DateTime)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Transactiondate") Then
     Throw New Fennoren.ExpressionFoundException("Transactiondate")
    End If
    Me.m_Transactiondate = Value
    Me.DirtyFields("Transactiondate") = "Transactiondate"
    Me.AssignmentParams("@param_Transactiondate") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Quantity "

  ''' <summary>
  ''' Double copy of Quantity. A Decimal column value is converted to Double on load, so a stored
  ''' 0.1 comes back as the nearest binary fraction rather than an exact decimal.
  ''' </summary>
  Private m_Quantity As Double


  ''' <summary>
  ''' Represents the field Quantity 
  ''' </summary>
  Public Property Quantity() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Quantity
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Quantity") Then
     Throw New Fennoren.ExpressionFoundException("Quantity")
    End If
    Me.m_Quantity = Value
    Me.DirtyFields("Quantity") = "Quantity"
    Me.AssignmentParams("@param_Quantity") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Batchcode "

  ''' <summary>
  ''' Integer backing for Batchcode. On a fresh object it is 0 both by default and after a NULL
  ''' column, so the getter cannot tell those two cases apart.
  ''' </summary>
  Private m_Batchcode As Integer


  ''' <summary>
  ''' Represents the field Batchcode 
  ''' </summary>
  Public Property Batchcode() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_Batchcode
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Batchcode") Then
     Throw New Fennoren.ExpressionFoundException("Batchcode")
    End If
    Me.m_Batchcode = Value
    Me.DirtyFields("Batchcode") = "Batchcode"
    Me.AssignmentParams("@param_Batchcode") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Batchdescription "

  ''' <summary>
  ''' String backing for Batchdescription. It stays Nothing when the column is NULL and the object
  ''' is fresh.
  ''' </summary>
  Private m_Batchdescription As String


  ''' <summary>
  ''' Represents the field Batchdescription 
  ''' </summary>
  Public Property Batchdescription() As String
  Get
   If Me.IsAffected = False Then
    Return Me.m_Batchdescription
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As String)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Batchdescription") Then
     Throw New Fennoren.ExpressionFoundException("Batchdescription")
    End If
    Me.m_Batchdescription = Value
    Me.DirtyFields("Batchdescription") = "Batchdescription"
    ' Recorded under "@param_Batchdescription" exactly as passed, Nothing included.
    Me.AssignmentParams("@param_Batchdescription") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Expirydate "

  ''' <summary>
  ''' DateTime copy of Expirydate. If the column arrives as text, the Visual Basic conversion parses
  ''' it with the current culture, so the same string can load differently on machines with
  ''' different date settings.
  ''' </summary>
  Private m_Expirydate As DateTime


  ''' <summary>
  ''' Represents the field Expirydate 
  ''' </summary>
  Public Property Expirydate() As DateTime
  Get
   If Me.IsAffected = False Then
    Return Me.m_Expirydate
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As DateTime)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Expirydate") Then
     Throw New Fennoren.ExpressionFoundException("Expirydate")
    End If
    Me.m_Expirydate = Value
    Me.DirtyFields("Expirydate") = "Expirydate"
    Me.AssignmentParams("@param_Expirydate") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Schemecode "

  ''' <summary>
  ''' Integer backing for Schemecode. It is filled from the reader without being marked dirty.
  ''' </summary>
  Private m_Schemecode As Integer


  ''' <summary>
  ''' Represents the field Schemecode 
  ''' </summary>
  Public Property Schemecode() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_Schemecode
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Schemecode") Then
     Throw New Fennoren.ExpressionFoundException("Schemecode")
    End If
    Me.m_Schemecode = Value
    Me.DirtyFields("Schemecode") = "Schemecode"
    Me.AssignmentParams("@param_Schemecode") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Freequantity "

  ''' <summary>
  ''' Double copy of Freequantity, 0.0 on a fresh object after a NULL. Set through the property, the
  ''' Double is recorded as passed, so NaN or a negative number is stored without complaint.
  ''' </summary>
  Private m_Freequantity As Double


  ''' <summary>
  ''' Represents the field Freequantity 
  ''' </summary>
  Public Property Freequantity() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Freequantity
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Freequantity") Then
     Throw New Fennoren.ExpressionFoundException("Freequantity")
    End If
    Me.m_Freequantity = Value
    Me.DirtyFields("Freequantity") = "Freequantity"
    Me.AssignmentParams("@param_Freequantity") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " FreeProductCode "

  ''' <summary>
  ''' Integer backing for FreeProductCode. Because the setter writes this field first, the getter
  ''' returns the new number as soon as the assignment completes.
  ''' </summary>
  Private m_FreeProductCode As Integer


  ''' <summary>
  ''' Represents the field FreeProductCode 
  ''' </summary>
  Public Property FreeProductCode() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_FreeProductCode
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_FreeProductCode") Then
     Throw New Fennoren.ExpressionFoundException("FreeProductCode")
    End If
    Me.m_FreeProductCode = Value
    Me.DirtyFields("FreeProductCode") = "FreeProductCode"
    Me.AssignmentParams("@param_FreeProductCode") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " FreeBatchCode "

  ''' <summary>
  ''' Integer copy of FreeBatchCode. Reading it is refused while IsAffected is True, even though the
  ''' field keeps its value.
  ''' </summary>
  Private m_FreeBatchCode As Integer


  ''' <summary>
  ''' Represents the field FreeBatchCode 
  ''' </summary>
  Public Property FreeBatchCode() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_FreeBatchCode
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_FreeBatchCode") Then
     Throw New Fennoren.ExpressionFoundException("FreeBatchCode")
    End If
    Me.m_FreeBatchCode = Value
    Me.DirtyFields("FreeBatchCode") = "FreeBatchCode"
    Me.AssignmentParams("@param_FreeBatchCode") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Taxid "

  Private m_Taxid As Integer


  ''' <summary>
  ''' Represents the field Taxid 
  ''' </summary>
  Public Property Taxid() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_Taxid
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Taxid") Then
     Throw New Fennoren.ExpressionFoundException("Taxid")
    End If
    Me.m_Taxid = Value
    Me.DirtyFields("Taxid") = "Taxid"
    Me.AssignmentParams("@param_Taxid") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Discountamount "

  ''' <summary>
  ''' Double backing for Discountamount, 0 on a fresh object when the column is NULL.
  ''' </summary>
  Private m_Discountamount As Double


  ''' <summary>
  ''' Represents the field Discountamount 
  ''' </summary>
  Public Property Discountamount() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Discountamount
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Discountamount") Then
     Throw New Fennoren.ExpressionFoundException("Discountamount")
    End If
    Me.m_Discountamount = Value
    Me.DirtyFields("Discountamount") = "Discountamount"
    Me.AssignmentParams("@param_Discountamount") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Taxamount "

  ''' <summary>
  ''' Double backing for Taxamount. An Integer column would load as the same whole number, since
  ''' converting Integer to Double loses nothing.
  ''' </summary>
  Private m_Taxamount As Double


  ''' <summary>
  ''' Represents the field Taxamount 
  ''' </summary>
  Public Property Taxamount() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Taxamount
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Taxamount") Then
     Throw New Fennoren.ExpressionFoundException("Taxamount")
    End If
    Me.m_Taxamount = Value
    Me.DirtyFields("Taxamount") = "Taxamount"
    Me.AssignmentParams("@param_Taxamount") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Transactionamount "

  Private m_Transactionamount As Double


  ''' <summary>
  ''' Represents the field Transactionamount 
  ''' </summary>
  Public Property Transactionamount() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Transactionamount
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Transactionamount") Then
     Throw New Fennoren.ExpressionFoundException("Transactionamount")
    End If
    Me.m_Transactionamount = Value
    Me.DirtyFields("Transactionamount") = "Transactionamount"
    Me.AssignmentParams("@param_Transactionamount") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Itemcost "

  ''' <summary>
  ''' Double copy of Itemcost. A NULL column on reload keeps the previous cost instead of clearing
  ''' it to 0.
  ''' </summary>
  Private m_Itemcost As Double


  ''' <summary>
  ''' Represents the field Itemcost 
  ''' </summary>
  Public Property Itemcost() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Itemcost
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Itemcost") Then
     Throw New Fennoren.ExpressionFoundException("Itemcost")
    End If
    Me.m_Itemcost = Value
    Me.DirtyFields("Itemcost") = "Itemcost"
    Me.AssignmentParams("@param_Itemcost") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Transactionvalidity "

  ''' <summary>
  ''' Integer backing for Transactionvalidity. A Boolean column would load as -1 for True and 0 for
  ''' False under Visual Basic conversion rules.
  ''' </summary>
  Private m_Transactionvalidity As Integer


  ''' <summary>
  ''' Represents the field Transactionvalidity 
  ''' </summary>
  Public Property Transactionvalidity() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_Transactionvalidity
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Transactionvalidity") Then
     Throw New Fennoren.ExpressionFoundException("Transactionvalidity")
    End If
    Me.m_Transactionvalidity = Value
    Me.DirtyFields("Transactionvalidity") = "Transactionvalidity"
    Me.AssignmentParams("@param_Transactionvalidity") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Transactiontime "

  ''' <summary>
  ''' Second DateTime field beside Transactiondate. Each is loaded from its own column, and neither
  ''' is derived from the other here.
  ''' </summary>
  Private m_Transactiontime As DateTime


  ''' <summary>
  ''' Represents the field Transactiontime 
  ''' </summary>
  Public Property Transactiontime() As DateTime
  Get
   If Me.IsAffected = False Then
    Return Me.m_Transactiontime
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As DateTime)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Transactiontime") Then
     Throw New Fennoren.ExpressionFoundException("Transactiontime")
    End If
    Me.m_Transactiontime = Value
    Me.DirtyFields("Transactiontime") = "Transactiontime"
    Me.AssignmentParams("@param_Transactiontime") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Adjustmenttype "

  ''' <summary>
  ''' Integer copy of Adjustmenttype. It is separate from the String AdjustmentMode and the Byte
  ''' AdjustmentId further down, each with its own column and parameter key.
  ''' </summary>
  Private m_Adjustmenttype As Integer


  ''' <summary>
  ''' Represents the field Adjustmenttype 
  ''' </summary>
  Public Property Adjustmenttype() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_Adjustmenttype
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Adjustmenttype") Then
     Throw New Fennoren.ExpressionFoundException("Adjustmenttype")
    End If
    Me.m_Adjustmenttype = Value
    Me.DirtyFields("Adjustmenttype") = "Adjustmenttype"
    Me.AssignmentParams("@param_Adjustmenttype") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Remarks "

  ''' <summary>
  ''' String backing for Remarks. The setter does not trim or cap the text, so a long value is
  ''' recorded in full in AssignmentParams.
  ''' </summary>
  Private m_Remarks As String


  ''' <summary>
  ''' Represents the field Remarks 
  ''' </summary>
  Public Property Remarks() As String
  Get
   If Me.IsAffected = False Then
    Return Me.m_Remarks
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As String)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Remarks") Then
     Throw New Fennoren.ExpressionFoundException("Remarks")
    End If
    Me.m_Remarks = Value
    Me.DirtyFields("Remarks") = "Remarks"
    Me.AssignmentParams("@param_Remarks") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " MRP "

  ''' <summary>
  ''' Double copy of MRP. MRPTotal below is a separate column, and nothing in this class computes
  ''' one from the other or from Quantity.
  ''' </summary>
  Private m_MRP As Double


  ''' <summary>
  ''' Represents the field MRP 
  ''' </summary>
  Public Property MRP() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_MRP
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_MRP") Then
     Throw New Fennoren.ExpressionFoundException("MRP")
    End If
    Me.m_MRP = Value
    Me.DirtyFields("MRP") = "MRP"
    Me.AssignmentParams("@param_MRP") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " MRPTotal "

  ''' <summary>
  ''' Double backing for MRPTotal, set on its own; assigning MRP or Quantity leaves it unchanged.
  ''' </summary>
  Private m_MRPTotal As Double


  ''' <summary>
  ''' Represents the field MRPTotal 
  ''' </summary>
  Public Property MRPTotal() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_MRPTotal
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_MRPTotal") Then
     Throw New Fennoren.ExpressionFoundException("MRPTotal")
    End If
    Me.m_MRPTotal = Value
    Me.DirtyFields("MRPTotal") = "MRPTotal"
    Me.AssignmentParams("@param_MRPTotal") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Discounteligible "

  ''' <summary>
  ''' Integer backing for Discounteligible, not Boolean, so values other than 0 and 1 pass through
  ''' the setter unchanged.
  ''' </summary>
  Private m_Discounteligible As Integer


  ''' <summary>
  ''' Represents the field Discounteligible 
  ''' </summary>
  Public Property Discounteligible() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_Discounteligible
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Discounteligible") Then
     Throw New Fennoren.ExpressionFoundException("Discounteligible")
    End If
    Me.m_Discounteligible = Value
    Me.DirtyFields("Discounteligible") = "Discounteligible"
    Me.AssignmentParams("@param_Discounteligible") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Rate "

  ''' <summary>
  ''' Double copy of Rate. Because the reader path writes the field directly, loading bypasses the
  ''' IsAffected guard that the setter applies.
  ''' </summary>
  Private m_Rate As Double


  ''' <summary>
  ''' Represents the field Rate 
  ''' </summary>
  Public Property Rate() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Rate
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Rate") Then
     Throw New Fennoren.ExpressionFoundException("Rate")
    End If
    Me.m_Rate = Value
    Me.DirtyFields("Rate") = "Rate"
    Me.AssignmentParams("@param_Rate") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Locationid "

  ''' <summary>
  ''' Integer backing for Locationid, 0 on a fresh object until a non-NULL value is read.
  ''' </summary>
  Private m_Locationid As Integer


  ''' <summary>
  ''' Represents the field Locationid 
  ''' </summary>
  Public Property Locationid() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_Locationid
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Locationid") Then
     Throw New Fennoren.ExpressionFoundException("Locationid")
    End If
    Me.m_Locationid = Value
    Me.DirtyFields("Locationid") = "Locationid"
    Me.AssignmentParams("@param_Locationid") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Purchaseunit "

  ''' <summary>
  ''' Double copy of Purchaseunit. This class does not tie it to Saleunit or ConversionFactor; each
  ''' is stored and recorded on its own.
  ''' </summary>
  Private m_Purchaseunit As Double


  ''' <summary>
  ''' Represents the field Purchaseunit 
  ''' </summary>
  Public Property Purchaseunit() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Purchaseunit
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Purchaseunit") Then
     Throw New Fennoren.ExpressionFoundException("Purchaseunit")
    End If
    Me.m_Purchaseunit = Value
    Me.DirtyFields("Purchaseunit") = "Purchaseunit"
    Me.AssignmentParams("@param_Purchaseunit") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Saleunit "

  ''' <summary>
  ''' Double backing for Saleunit. A zero stored here is accepted, since nothing in this class
  ''' divides by it.
  ''' </summary>
  Private m_Saleunit As Double


  ''' <summary>
  ''' Represents the field Saleunit 
  ''' </summary>
  Public Property Saleunit() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Saleunit
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Saleunit") Then
     Throw New Fennoren.ExpressionFoundException("Saleunit")
    End If
    Me.m_Saleunit = Value
    Me.DirtyFields("Saleunit") = "Saleunit"
    Me.AssignmentParams("@param_Saleunit") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Dosageinfo "

  ''' <summary>
  ''' String backing for Dosageinfo, Nothing until it is loaded or set.
  ''' </summary>
  Private m_Dosageinfo As String


  ''' <summary>
  ''' Represents the field Dosageinfo 
  ''' </summary>
  Public Property Dosageinfo() As String
  Get
   If Me.IsAffected = False Then
    Return Me.m_Dosageinfo
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As String)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Dosageinfo") Then
     Throw New Fennoren.ExpressionFoundException("Dosageinfo")
    End If
    Me.m_Dosageinfo = Value
    Me.DirtyFields("Dosageinfo") = "Dosageinfo"
    Me.AssignmentParams("@param_Dosageinfo") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Wastage "

  ''' <summary>
  ''' Double copy of Wastage. Reloading over a NULL column keeps the earlier value.
  ''' </summary>
  Private m_Wastage As Double


  ''' <summary>
  ''' Represents the field Wastage 
  ''' </summary>
  Public Property Wastage() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Wastage
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Wastage") Then
     Throw New Fennoren.ExpressionFoundException("Wastage")
    End If
    Me.m_Wastage = Value
    Me.DirtyFields("Wastage") = "Wastage"
    Me.AssignmentParams("@param_Wastage") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Repackqty "

  Private m_Repackqty As Double


  ''' <summary>
  ''' Represents the field Repackqty 
  ''' </summary>
  Public Property Repackqty() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Repackqty
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Repackqty") Then
     Throw New Fennoren.ExpressionFoundException("Repackqty")
    End If
    Me.m_Repackqty = Value
    Me.DirtyFields("Repackqty") = "Repackqty"
    Me.AssignmentParams("@param_Repackqty") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Cashdiscount "

  ''' <summary>
  ''' One of two Single fields here, holding about seven significant digits. A Double 0.1 from the
  ''' reader is narrowed to a Single, which reads back as 0.100000001490116 when widened again.
  ''' </summary>
  Private m_Cashdiscount As Single


  ''' <summary>
  ''' Represents the field Cashdiscount 
  ''' </summary>
  Public Property Cashdiscount() As Single
  Get
   If Me.IsAffected = False Then
    Return Me.m_Cashdiscount
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Single)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Cashdiscount") Then
     Throw New Fennoren.ExpressionFoundException("Cashdiscount")
    End If
    Me.m_Cashdiscount = Value
    Me.DirtyFields("Cashdiscount") = "Cashdiscount"
    ' The Single is boxed into AssignmentParams as a Single, not widened to Double.
    Me.AssignmentParams("@param_Cashdiscount") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Salestaxcode "

  Private m_Salestaxcode As Integer


  ''' <summary>
  ''' Represents the field Salestaxcode 
  ''' </summary>
  Public Property Salestaxcode() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_Salestaxcode
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Salestaxcode") Then
     Throw New Fennoren.ExpressionFoundException("Salestaxcode")
    End If
    Me.m_Salestaxcode = Value
    Me.DirtyFields("Salestaxcode") = "Salestaxcode"
    Me.AssignmentParams("@param_Salestaxcode") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " PurchaseTaxCode "

  ''' <summary>
  ''' Integer copy of PurchaseTaxCode. The mixed capitalisation is carried into its DirtyFields and
  ''' AssignmentParams keys, and GetProperties matches it case-sensitively.
  ''' </summary>
  Private m_PurchaseTaxCode As Integer


  ''' <summary>
  ''' Represents the field PurchaseTaxCode 
  ''' </summary>
  Public Property PurchaseTaxCode() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_PurchaseTaxCode
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
     Throw New Fennoren.ExpressionFoundException("PurchaseTaxCode")
    End If
    Me.m_PurchaseTaxCode = Value
    Me.DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
    Me.AssignmentParams("@param_PurchaseTaxCode") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " CST "

  ''' <summary>
  ''' The other Single field; CSTCode further down is a separate Integer column. A Decimal or Double
  ''' column value loses precision beyond about seven significant digits when stored here.
  ''' </summary>
  Private m_CST As Single


  ''' <summary>
  ''' Represents the field CST 
  ''' </summary>
  Public Property CST() As Single
  Get
   If Me.IsAffected = False Then
    Return Me.m_CST
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Single)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_CST") Then
     Throw New Fennoren.ExpressionFoundException("CST")
    End If
    Me.m_CST = Value
    Me.DirtyFields("CST") = "CST"
    Me.AssignmentParams("@param_CST") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Username "

  ''' <summary>
  ''' String backing for Username. The setter stores whatever is passed, Nothing included.
  ''' </summary>
  Private m_Username As String


  ''' <summary>
  ''' Represents the field Username 
  ''' </summary>
  Public Property Username() As String
  Get
   If Me.IsAffected = False Then
    Return Me.m_Username
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As String)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Username") Then
     Throw New Fennoren.ExpressionFoundException("Username")
    End If
    Me.m_Username = Value
    Me.DirtyFields("Username") = "Username"
    Me.AssignmentParams("@param_Username") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Surchargebeforetax "

  ''' <summary>
  ''' Double copy of Surchargebeforetax, independent of Surchargeaftertax; neither is derived from
  ''' Taxamount in this class.
  ''' </summary>
  Private m_Surchargebeforetax As Double


  ''' <summary>
  ''' Represents the field Surchargebeforetax 
  ''' </summary>
  Public Property Surchargebeforetax() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Surchargebeforetax
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Surchargebeforetax") Then
     Throw New Fennoren.ExpressionFoundException("Surchargebeforetax")
    End If
    Me.m_Surchargebeforetax = Value
    Me.DirtyFields("Surchargebeforetax") = "Surchargebeforetax"
    Me.AssignmentParams("@param_Surchargebeforetax") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Surchargeaftertax "

  ''' <summary>
  ''' Double backing for Surchargeaftertax, 0 on a fresh object when the column is NULL.
  ''' </summary>
  Private m_Surchargeaftertax As Double


  ''' <summary>
  ''' Represents the field Surchargeaftertax 
  ''' </summary>
  Public Property Surchargeaftertax() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Surchargeaftertax
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Surchargeaftertax") Then
     Throw New Fennoren.ExpressionFoundException("Surchargeaftertax")
    End If
    Me.m_Surchargeaftertax = Value
    Me.DirtyFields("Surchargeaftertax") = "Surchargeaftertax"
    Me.AssignmentParams("@param_Surchargeaftertax") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Rstamt "

  Private m_Rstamt As Double


  ''' <summary>
  ''' Represents the field Rstamt 
  ''' </summary>
  Public Property Rstamt() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Rstamt
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Rstamt") Then
     Throw New Fennoren.ExpressionFoundException("Rstamt")
    End If
    Me.m_Rstamt = Value
    Me.DirtyFields("Rstamt") = "Rstamt"
    Me.AssignmentParams("@param_Rstamt") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " TaxonMRP "

  ''' <summary>
  ''' Double backing for TaxonMRP. Its value is stored as loaded or set, not computed from MRP here.
  ''' </summary>
  Private m_TaxonMRP As Double


  ''' <summary>
  ''' Represents the field TaxonMRP 
  ''' </summary>
  Public Property TaxonMRP() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_TaxonMRP
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_TaxonMRP") Then
     Throw New Fennoren.ExpressionFoundException("TaxonMRP")
    End If
    Me.m_TaxonMRP = Value
    Me.DirtyFields("TaxonMRP") = "TaxonMRP"
    Me.AssignmentParams("@param_TaxonMRP") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Tngstamount "

  ''' <summary>
  ''' Double copy of Tngstamount. A NULL on reload keeps the previous amount.
  ''' </summary>
  Private m_Tngstamount As Double


  ''' <summary>
  ''' Represents the field Tngstamount 
  ''' </summary>
  Public Property Tngstamount() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Tngstamount
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Tngstamount") Then
     Throw New Fennoren.ExpressionFoundException("Tngstamount")
    End If
    Me.m_Tngstamount = Value
    Me.DirtyFields("Tngstamount") = "Tngstamount"
    Me.AssignmentParams("@param_Tngstamount") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " SconST "

  Private m_SconST As Double


  ''' <summary>
  ''' Represents the field SconST 
  ''' </summary>
  Public Property SconST() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_SconST
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_SconST") Then
     Throw New Fennoren.ExpressionFoundException("SconST")
    End If
    Me.m_SconST = Value
    Me.DirtyFields("SconST") = "SconST"
    Me.AssignmentParams("@param_SconST") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " PriceLevel "

  ''' <summary>
  ''' Integer copy of PriceLevel with no range check, so a negative level is stored as given.
  ''' </summary>
  Private m_PriceLevel As Integer


  ''' <summary>
  ''' Represents the field PriceLevel 
  ''' </summary>
  Public Property PriceLevel() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_PriceLevel
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_PriceLevel") Then
     Throw New Fennoren.ExpressionFoundException("PriceLevel")
    End If
    Me.m_PriceLevel = Value
    Me.DirtyFields("PriceLevel") = "PriceLevel"
    Me.AssignmentParams("@param_PriceLevel") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Billpromotioncode "

  ''' <summary>
  ''' Integer backing for Billpromotioncode, 0 until a non-NULL value is loaded.
  ''' </summary>
  Private m_Billpromotioncode As Integer


  ''' <summary>
  ''' Represents the field Billpromotioncode 
  ''' </summary>
  Public Property Billpromotioncode() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_Billpromotioncode
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Billpromotioncode") Then
     Throw New Fennoren.ExpressionFoundException("Billpromotioncode")
    End If
    Me.m_Billpromotioncode = Value
    Me.DirtyFields("Billpromotioncode") = "Billpromotioncode"
    Me.AssignmentParams("@param_Billpromotioncode") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Otherdiscount "

  ''' <summary>
  ''' Double copy of Otherdiscount, separate from Discountamount, Cashdiscount and
  ''' DiscountPercentage; none of them is derived from another in this class.
  ''' </summary>
  Private m_Otherdiscount As Double


  ''' <summary>
  ''' Represents the field Otherdiscount 
  ''' </summary>
  Public Property Otherdiscount() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Otherdiscount
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Otherdiscount") Then
     Throw New Fennoren.ExpressionFoundException("Otherdiscount")
    End If
    Me.m_Otherdiscount = Value
    Me.DirtyFields("Otherdiscount") = "Otherdiscount"
    Me.AssignmentParams("@param_Otherdiscount") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Lastadjustmentdate "

  ''' <summary>
  ''' DateTime backing for Lastadjustmentdate. It holds DateTime.MinValue until it is loaded or set.
  ''' </summary>
  Private m_Lastadjustmentdate As DateTime


  ''' <summary>
  ''' Represents the field Lastadjustmentdate 
  ''' </summary>
  Public Property Lastadjustmentdate() As DateTime
  Get
   If Me.IsAffected = False Then
    Return Me.m_Lastadjustmentdate
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As DateTime)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Lastadjustmentdate") Then
     Throw New Fennoren.ExpressionFoundException("Lastadjustmentdate")
    End If
    Me.m_Lastadjustmentdate = Value
    Me.DirtyFields("Lastadjustmentdate") = "Lastadjustmentdate"
    Me.AssignmentParams("@param_Lastadjustmentdate") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " IsTaxInclusive "

  ''' <summary>
  ''' Boolean copy of IsTaxInclusive. A numeric column converts by Visual Basic rules, so 0 loads as
  ''' False and any other number, 1 or -1, loads as True.
  ''' </summary>
  Private m_IsTaxInclusive As Boolean


  ''' <summary>
  ''' Represents the field IsTaxInclusive 
  ''' </summary>
  Public Property IsTaxInclusive() As Boolean
  Get
   If Me.IsAffected = False Then
    Return Me.m_IsTaxInclusive
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Boolean)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_IsTaxInclusive") Then
     Throw New Fennoren.ExpressionFoundException("IsTaxInclusive")
    End If
    Me.m_IsTaxInclusive = Value
    Me.DirtyFields("IsTaxInclusive") = "IsTaxInclusive"
    Me.AssignmentParams("@param_IsTaxInclusive") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " IsTaxBeforeDiscount "

  ''' <summary>
  ''' Boolean backing for IsTaxBeforeDiscount. On a fresh object it is False both by default and
  ''' after a NULL, so the getter cannot tell False from NULL.
  ''' </summary>
  Private m_IsTaxBeforeDiscount As Boolean


  ''' <summary>
  ''' Represents the field IsTaxBeforeDiscount 
  ''' </summary>
  Public Property IsTaxBeforeDiscount() As Boolean
  Get
   If Me.IsAffected = False Then
    Return Me.m_IsTaxBeforeDiscount
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Boolean)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_IsTaxBeforeDiscount") Then
     Throw New Fennoren.ExpressionFoundException("IsTaxBeforeDiscount")
    End If
    Me.m_IsTaxBeforeDiscount = Value
    Me.DirtyFields("IsTaxBeforeDiscount") = "IsTaxBeforeDiscount"
    Me.AssignmentParams("@param_IsTaxBeforeDiscount") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " ConversionFactor "

  ''' <summary>
  ''' Held as a String. No parsing happens here, so any text is stored and recorded unchanged, and a
  ''' numeric column is read in as its text form.
  ''' </summary>
  Private m_ConversionFactor As String


  ''' <summary>
  ''' Represents the field ConversionFactor 
  ''' </summary>
  Public Property ConversionFactor() As String
  Get
   If Me.IsAffected = False Then
    Return Me.m_ConversionFactor
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As String)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_ConversionFactor") Then
     Throw New Fennoren.ExpressionFoundException("ConversionFactor")
    End If
    Me.m_ConversionFactor = Value
    Me.DirtyFields("ConversionFactor") = "ConversionFactor"
    Me.AssignmentParams("@param_ConversionFactor") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " StockNotAffected "

  Private m_StockNotAffected As Boolean


  ''' <summary>
  ''' Represents the field StockNotAffected 
  ''' </summary>
  Public Property StockNotAffected() As Boolean
  Get
   If Me.IsAffected = False Then
    Return Me.m_StockNotAffected
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Boolean)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_StockNotAffected") Then
     Throw New Fennoren.ExpressionFoundException("StockNotAffected")
    End If
    Me.m_StockNotAffected = Value
    Me.DirtyFields("StockNotAffected") = "StockNotAffected"
    Me.AssignmentParams("@param_StockNotAffected") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " AdjustmentMode "

  ''' <summary>
  ''' String backing for AdjustmentMode. Nothing checks that the text belongs to a fixed set of
  ''' values.
  ''' </summary>
  Private m_AdjustmentMode As String


  ''' <summary>
  ''' Represents the field AdjustmentMode 
  ''' </summary>
  Public Property AdjustmentMode() As String
  Get
   If Me.IsAffected = False Then
    Return Me.m_AdjustmentMode
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As String)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_AdjustmentMode") Then
     Throw New Fennoren.ExpressionFoundException("AdjustmentMode")
    End If
    Me.m_AdjustmentMode = Value
    Me.DirtyFields("AdjustmentMode") = "AdjustmentMode"
    Me.AssignmentParams("@param_AdjustmentMode") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " ReferenceNumber "

  ''' <summary>
  ''' String copy of ReferenceNumber. It is loaded and set independently of ReferenceDate.
  ''' </summary>
  Private m_ReferenceNumber As String


  ''' <summary>
  ''' Represents the field ReferenceNumber 
  ''' </summary>
  Public Property ReferenceNumber() As String
  Get
   If Me.IsAffected = False Then
    Return Me.m_ReferenceNumber
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As String)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
     Throw New Fennoren.ExpressionFoundException("ReferenceNumber")
    End If
    Me.m_ReferenceNumber = Value
    Me.DirtyFields("ReferenceNumber") = "ReferenceNumber"
    Me.AssignmentParams("@param_ReferenceNumber") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " ReferenceDate "

  ''' <summary>
  ''' DateTime backing for ReferenceDate. A NULL leaves DateTime.MinValue on a fresh object.
  ''' </summary>
  Private m_ReferenceDate As DateTime


  ''' <summary>
  ''' Represents the field ReferenceDate 
  ''' </summary>
  Public Property ReferenceDate() As DateTime
  Get
   If Me.IsAffected = False Then
    Return Me.m_ReferenceDate
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As DateTime)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_ReferenceDate") Then
     Throw New Fennoren.ExpressionFoundException("ReferenceDate")
    End If
    Me.m_ReferenceDate = Value
    Me.DirtyFields("ReferenceDate") = "ReferenceDate"
    Me.AssignmentParams("@param_ReferenceDate") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " IsStatisticsUpdated "

  ''' <summary>
  ''' Boolean copy of IsStatisticsUpdated. Loading it does not mark it dirty; it is recorded as a
  ''' change through the property setter or SetProperties.
  ''' </summary>
  Private m_IsStatisticsUpdated As Boolean


  ''' <summary>
  ''' Represents the field IsStatisticsUpdated 
  ''' </summary>
  Public Property IsStatisticsUpdated() As Boolean
  Get
   If Me.IsAffected = False Then
    Return Me.m_IsStatisticsUpdated
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Boolean)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") Then
     Throw New Fennoren.ExpressionFoundException("IsStatisticsUpdated")
    End If
    Me.m_IsStatisticsUpdated = Value
    Me.DirtyFields("IsStatisticsUpdated") = "IsStatisticsUpdated"
    Me.AssignmentParams("@param_IsStatisticsUpdated") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " BulkRate "

  ''' <summary>
  ''' Double backing for BulkRate, stored independently of Rate and BulkQuantity.
  ''' </summary>
  Private m_BulkRate As Double


  ''' <summary>
  ''' Represents the field BulkRate 
  ''' </summary>
  Public Property BulkRate() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_BulkRate
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_BulkRate") Then
     Throw New Fennoren.ExpressionFoundException("BulkRate")
    End If
    Me.m_BulkRate = Value
    Me.DirtyFields("BulkRate") = "BulkRate"
    Me.AssignmentParams("@param_BulkRate") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " BulkQuantity "

  ''' <summary>
  ''' Double copy of BulkQuantity, 0 on a fresh object when the column is NULL.
  ''' </summary>
  Private m_BulkQuantity As Double


  ''' <summary>
  ''' Represents the field BulkQuantity 
  ''' </summary>
  Public Property BulkQuantity() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_BulkQuantity
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_BulkQuantity") Then
     Throw New Fennoren.ExpressionFoundException("BulkQuantity")
    End If
    Me.m_BulkQuantity = Value
    Me.DirtyFields("BulkQuantity") = "BulkQuantity"
    Me.AssignmentParams("@param_BulkQuantity") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " PurchasePrice "

  ''' <summary>
  ''' Double backing for PurchasePrice. Nothing in this class compares it with SalePrice or
  ''' RetailerPrice.
  ''' </summary>
  Private m_PurchasePrice As Double


  ''' <summary>
  ''' Represents the field PurchasePrice 
  ''' </summary>
  Public Property PurchasePrice() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_PurchasePrice
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_PurchasePrice") Then
     Throw New Fennoren.ExpressionFoundException("PurchasePrice")
    End If
    Me.m_PurchasePrice = Value
    Me.DirtyFields("PurchasePrice") = "PurchasePrice"
    Me.AssignmentParams("@param_PurchasePrice") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " RetailerPrice "

  Private m_RetailerPrice As Double


  ''' <summary>
  ''' Represents the field RetailerPrice 
  ''' </summary>
  Public Property RetailerPrice() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_RetailerPrice
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_RetailerPrice") Then
     Throw New Fennoren.ExpressionFoundException("RetailerPrice")
    End If
    Me.m_RetailerPrice = Value
    Me.DirtyFields("RetailerPrice") = "RetailerPrice"
    Me.AssignmentParams("@param_RetailerPrice") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " UnitRate "

  ''' <summary>
  ''' Double backing for UnitRate. It is not derived from Rate or Purchaseunit here.
  ''' </summary>
  Private m_UnitRate As Double


  ''' <summary>
  ''' Represents the field UnitRate 
  ''' </summary>
  Public Property UnitRate() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_UnitRate
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_UnitRate") Then
     Throw New Fennoren.ExpressionFoundException("UnitRate")
    End If
    Me.m_UnitRate = Value
    Me.DirtyFields("UnitRate") = "UnitRate"
    Me.AssignmentParams("@param_UnitRate") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " ManufacturingDate "

  ''' <summary>
  ''' DateTime copy of ManufacturingDate. Its order against Expirydate is not checked, either on
  ''' load or on set.
  ''' </summary>
  Private m_ManufacturingDate As DateTime


  ''' <summary>
  ''' Represents the field ManufacturingDate 
  ''' </summary>
  Public Property ManufacturingDate() As DateTime
  Get
   If Me.IsAffected = False Then
    Return Me.m_ManufacturingDate
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As DateTime)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_ManufacturingDate") Then
     Throw New Fennoren.ExpressionFoundException("ManufacturingDate")
    End If
    Me.m_ManufacturingDate = Value
    Me.DirtyFields("ManufacturingDate") = "ManufacturingDate"
    Me.AssignmentParams("@param_ManufacturingDate") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " FreeProductGroupID "

  ''' <summary>
  ''' Integer backing for FreeProductGroupID, separate from FreeGroupID4Printing further down.
  ''' </summary>
  Private m_FreeProductGroupID As Integer


  ''' <summary>
  ''' Represents the field FreeProductGroupID 
  ''' </summary>
  Public Property FreeProductGroupID() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_FreeProductGroupID
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_FreeProductGroupID") Then
     Throw New Fennoren.ExpressionFoundException("FreeProductGroupID")
    End If
    Me.m_FreeProductGroupID = Value
    Me.DirtyFields("FreeProductGroupID") = "FreeProductGroupID"
    Me.AssignmentParams("@param_FreeProductGroupID") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " FreeTag "

  ''' <summary>
  ''' Integer copy of FreeTag, not Boolean, so the setter accepts any number.
  ''' </summary>
  Private m_FreeTag As Integer


  ''' <summary>
  ''' Represents the field FreeTag 
  ''' </summary>
  Public Property FreeTag() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_FreeTag
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_FreeTag") Then
     Throw New Fennoren.ExpressionFoundException("FreeTag")
    End If
    Me.m_FreeTag = Value
    Me.DirtyFields("FreeTag") = "FreeTag"
    Me.AssignmentParams("@param_FreeTag") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " FreeVatAmount "

  ''' <summary>
  ''' Double backing for FreeVatAmount, 0 until a value is loaded.
  ''' </summary>
  Private m_FreeVatAmount As Double


  ''' <summary>
  ''' Represents the field FreeVatAmount 
  ''' </summary>
  Public Property FreeVatAmount() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_FreeVatAmount
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_FreeVatAmount") Then
     Throw New Fennoren.ExpressionFoundException("FreeVatAmount")
    End If
    Me.m_FreeVatAmount = Value
    Me.DirtyFields("FreeVatAmount") = "FreeVatAmount"
    Me.AssignmentParams("@param_FreeVatAmount") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " SalePrice "

  ''' <summary>
  ''' Double copy of SalePrice, separate from ReworkedSalePrice; setting one leaves the other as it
  ''' was.
  ''' </summary>
  Private m_SalePrice As Double


  ''' <summary>
  ''' Represents the field SalePrice 
  ''' </summary>
  Public Property SalePrice() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_SalePrice
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_SalePrice") Then
     Throw New Fennoren.ExpressionFoundException("SalePrice")
    End If
    Me.m_SalePrice = Value
    Me.DirtyFields("SalePrice") = "SalePrice"
    Me.AssignmentParams("@param_SalePrice") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " DiscountPercentage "

  ''' <summary>
  ''' Double backing for DiscountPercentage. No 0 to 100 range is enforced, so 150 or -5 is stored
  ''' as given.
  ''' </summary>
  Private m_DiscountPercentage As Double


  ''' <summary>
  ''' Represents the field DiscountPercentage 
  ''' </summary>
  Public Property DiscountPercentage() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_DiscountPercentage
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_DiscountPercentage") Then
     Throw New Fennoren.ExpressionFoundException("DiscountPercentage")
    End If
    Me.m_DiscountPercentage = Value
    Me.DirtyFields("DiscountPercentage") = "DiscountPercentage"
    Me.AssignmentParams("@param_DiscountPercentage") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " MarginPercentage "

  ''' <summary>
  ''' Double copy of MarginPercentage. It is stored as given, not calculated from the price fields
  ''' here.
  ''' </summary>
  Private m_MarginPercentage As Double


  ''' <summary>
  ''' Represents the field MarginPercentage 
  ''' </summary>
  Public Property MarginPercentage() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_MarginPercentage
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_MarginPercentage") Then
     Throw New Fennoren.ExpressionFoundException("MarginPercentage")
    End If
    Me.m_MarginPercentage = Value
    Me.DirtyFields("MarginPercentage") = "MarginPercentage"
    Me.AssignmentParams("@param_MarginPercentage") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " ExciseDuty "

  ''' <summary>
  ''' Double backing for ExciseDuty, separate from BatchExciseDuty and ExciseDutyCode.
  ''' </summary>
  Private m_ExciseDuty As Double


  ''' <summary>
  ''' Represents the field ExciseDuty 
  ''' </summary>
  Public Property ExciseDuty() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_ExciseDuty
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_ExciseDuty") Then
     Throw New Fennoren.ExpressionFoundException("ExciseDuty")
    End If
    Me.m_ExciseDuty = Value
    Me.DirtyFields("ExciseDuty") = "ExciseDuty"
    Me.AssignmentParams("@param_ExciseDuty") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " ManufacturerCode "

  ''' <summary>
  ''' Held as a String, unlike Integer code fields such as Productcode; a numeric column loads as
  ''' its text.
  ''' </summary>
  Private m_ManufacturerCode As String


  ''' <summary>
  ''' Represents the field ManufacturerCode 
  ''' </summary>
  Public Property ManufacturerCode() As String
  Get
   If Me.IsAffected = False Then
    Return Me.m_ManufacturerCode
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As String)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_ManufacturerCode") Then
     Throw New Fennoren.ExpressionFoundException("ManufacturerCode")
    End If
    Me.m_ManufacturerCode = Value
    Me.DirtyFields("ManufacturerCode") = "ManufacturerCode"
    Me.AssignmentParams("@param_ManufacturerCode") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " DivisionCode "

  ''' <summary>
  ''' String backing for DivisionCode, Nothing until it is loaded or set.
  ''' </summary>
  Private m_DivisionCode As String


  ''' <summary>
  ''' Represents the field DivisionCode 
  ''' </summary>
  Public Property DivisionCode() As String
  Get
   If Me.IsAffected = False Then
    Return Me.m_DivisionCode
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As String)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then
     Throw New Fennoren.ExpressionFoundException("DivisionCode")
    End If
    Me.m_DivisionCode = Value
    Me.DirtyFields("DivisionCode") = "DivisionCode"
    Me.AssignmentParams("@param_DivisionCode") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " SaveTag "

  ''' <summary>
  ''' Integer copy of SaveTag. Assignment records it like any other column, with no special
  ''' handling.
  ''' </summary>
  Private m_SaveTag As Integer


  ''' <summary>
  ''' Represents the field SaveTag 
  ''' </summary>
  Public Property SaveTag() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_SaveTag
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_SaveTag") Then
     Throw New Fennoren.ExpressionFoundException("SaveTag")
    End If
    Me.m_SaveTag = Value
    Me.DirtyFields("SaveTag") = "SaveTag"
    Me.AssignmentParams("@param_SaveTag") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " ModificationCount "

  ''' <summary>
  ''' Integer backing for ModificationCount. Nothing in this class increments it; the field changes
  ''' only when it is loaded or assigned through the property.
  ''' </summary>
  Private m_ModificationCount As Integer


  ''' <summary>
  ''' Represents the field ModificationCount 
  ''' </summary>
  Public Property ModificationCount() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_ModificationCount
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_ModificationCount") Then
     Throw New Fennoren.ExpressionFoundException("ModificationCount")
    End If
    Me.m_ModificationCount = Value
    Me.DirtyFields("ModificationCount") = "ModificationCount"
    Me.AssignmentParams("@param_ModificationCount") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " LooseQuantity "

  ''' <summary>
  ''' Double copy of LooseQuantity. It is not combined with Quantity here.
  ''' </summary>
  Private m_LooseQuantity As Double


  ''' <summary>
  ''' Represents the field LooseQuantity 
  ''' </summary>
  Public Property LooseQuantity() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_LooseQuantity
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_LooseQuantity") Then
     Throw New Fennoren.ExpressionFoundException("LooseQuantity")
    End If
    Me.m_LooseQuantity = Value
    Me.DirtyFields("LooseQuantity") = "LooseQuantity"
    Me.AssignmentParams("@param_LooseQuantity") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " DiscountStock "

  ''' <summary>
  ''' Double backing for DiscountStock, distinct from the Boolean DiscountStockCheck.
  ''' </summary>
  Private m_DiscountStock As Double


  ''' <summary>
  ''' Represents the field DiscountStock 
  ''' </summary>
  Public Property DiscountStock() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_DiscountStock
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_DiscountStock") Then
     Throw New Fennoren.ExpressionFoundException("DiscountStock")
    End If
    Me.m_DiscountStock = Value
    Me.DirtyFields("DiscountStock") = "DiscountStock"
    Me.AssignmentParams("@param_DiscountStock") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " AdjustmentId "

  ''' <summary>
  ''' The one Byte field, holding 0 to 255. A source value outside that range, such as 300 or -1,
  ''' makes the loader's conversion throw OverflowException. A caller of the setter must already
  ''' supply a Byte.
  ''' </summary>
  Private m_AdjustmentId As Byte


  ''' <summary>
  ''' Represents the field AdjustmentId 
  ''' </summary>
  Public Property AdjustmentId() As Byte
  Get
   If Me.IsAffected = False Then
    Return Me.m_AdjustmentId
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Byte)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_AdjustmentId") Then
     Throw New Fennoren.ExpressionFoundException("AdjustmentId")
    End If
    Me.m_AdjustmentId = Value
    Me.DirtyFields("AdjustmentId") = "AdjustmentId"
    ' Boxed as a Byte, so anything reading AssignmentParams sees that type rather than Integer.
    Me.AssignmentParams("@param_AdjustmentId") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " ReworkedSalePrice "

  ''' <summary>
  ''' Double copy of ReworkedSalePrice, 0 on a fresh object when the column is NULL.
  ''' </summary>
  Private m_ReworkedSalePrice As Double


  ''' <summary>
  ''' Represents the field ReworkedSalePrice 
  ''' </summary>
  Public Property ReworkedSalePrice() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_ReworkedSalePrice
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_ReworkedSalePrice") Then
     Throw New Fennoren.ExpressionFoundException("ReworkedSalePrice")
    End If
    Me.m_ReworkedSalePrice = Value
    Me.DirtyFields("ReworkedSalePrice") = "ReworkedSalePrice"
    Me.AssignmentParams("@param_ReworkedSalePrice") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " IsDiscountAmount "

  ''' <summary>
  ''' Boolean backing for IsDiscountAmount. This class does not use it to interpret Discountamount
  ''' or DiscountPercentage.
  ''' </summary>
  Private m_IsDiscountAmount As Boolean


  ''' <summary>
  ''' Represents the field IsDiscountAmount 
  ''' </summary>
  Public Property IsDiscountAmount() As Boolean
  Get
   If Me.IsAffected = False Then
    Return Me.m_IsDiscountAmount
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Boolean)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_IsDiscountAmount") Then
     Throw New Fennoren.ExpressionFoundException("IsDiscountAmount")
    End If
    Me.m_IsDiscountAmount = Value
    Me.DirtyFields("IsDiscountAmount") = "IsDiscountAmount"
    Me.AssignmentParams("@param_IsDiscountAmount") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " FreeStockCheck "

  ''' <summary>
  ''' Boolean copy of FreeStockCheck, False by default.
  ''' </summary>
  Private m_FreeStockCheck As Boolean


  ''' <summary>
  ''' Represents the field FreeStockCheck 
  ''' </summary>
  Public Property FreeStockCheck() As Boolean
  Get
   If Me.IsAffected = False Then
    Return Me.m_FreeStockCheck
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Boolean)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_FreeStockCheck") Then
     Throw New Fennoren.ExpressionFoundException("FreeStockCheck")
    End If
    Me.m_FreeStockCheck = Value
    Me.DirtyFields("FreeStockCheck") = "FreeStockCheck"
    Me.AssignmentParams("@param_FreeStockCheck") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " DiscountStockCheck "

  Private m_DiscountStockCheck As Boolean


  ''' <summary>
  ''' Represents the field DiscountStockCheck 
  ''' </summary>
  Public Property DiscountStockCheck() As Boolean
  Get
   If Me.IsAffected = False Then
    Return Me.m_DiscountStockCheck
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Boolean)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_DiscountStockCheck") Then
     Throw New Fennoren.ExpressionFoundException("DiscountStockCheck")
    End If
    Me.m_DiscountStockCheck = Value
    Me.DirtyFields("DiscountStockCheck") = "DiscountStockCheck"
    Me.AssignmentParams("@param_DiscountStockCheck") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " CostofSales "

  ''' <summary>
  ''' Double copy of CostofSales. The lowercase "of" is part of the key in DirtyFields and
  ''' AssignmentParams and in reflection lookups.
  ''' </summary>
  Private m_CostofSales As Double


  ''' <summary>
  ''' Represents the field CostofSales 
  ''' </summary>
  Public Property CostofSales() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_CostofSales
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_CostofSales") Then
     Throw New Fennoren.ExpressionFoundException("CostofSales")
    End If
    Me.m_CostofSales = Value
    Me.DirtyFields("CostofSales") = "CostofSales"
    Me.AssignmentParams("@param_CostofSales") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " CSTCode "

  ''' <summary>
  ''' Integer backing for CSTCode, a column separate from the Single CST.
  ''' </summary>
  Private m_CSTCode As Integer


  ''' <summary>
  ''' Represents the field CSTCode 
  ''' </summary>
  Public Property CSTCode() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_CSTCode
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_CSTCode") Then
     Throw New Fennoren.ExpressionFoundException("CSTCode")
    End If
    Me.m_CSTCode = Value
    Me.DirtyFields("CSTCode") = "CSTCode"
    Me.AssignmentParams("@param_CSTCode") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " TempID "

  ''' <summary>
  ''' Integer backing for TempID, 0 until it is loaded or set.
  ''' </summary>
  Private m_TempID As Integer


  ''' <summary>
  ''' Represents the field TempID 
  ''' </summary>
  Public Property TempID() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_TempID
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_TempID") Then
     Throw New Fennoren.ExpressionFoundException("TempID")
    End If
    Me.m_TempID = Value
    Me.DirtyFields("TempID") = "TempID"
    Me.AssignmentParams("@param_TempID") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " IsBatchLocked "

  ''' <summary>
  ''' Boolean copy of IsBatchLocked. Setting it does not touch BatchLockReleasedDate,
  ''' BatchLockReleasedUser or Lockbatch.
  ''' </summary>
  Private m_IsBatchLocked As Boolean


  ''' <summary>
  ''' Represents the field IsBatchLocked 
  ''' </summary>
  Public Property IsBatchLocked() As Boolean
  Get
   If Me.IsAffected = False Then
    Return Me.m_IsBatchLocked
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Boolean)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_IsBatchLocked") Then
     Throw New Fennoren.ExpressionFoundException("IsBatchLocked")
    End If
    Me.m_IsBatchLocked = Value
    Me.DirtyFields("IsBatchLocked") = "IsBatchLocked"
    Me.AssignmentParams("@param_IsBatchLocked") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " BatchLockReleasedDate "

  ''' <summary>
  ''' DateTime backing for BatchLockReleasedDate. It holds DateTime.MinValue when the column is NULL
  ''' on a fresh object.
  ''' </summary>
  Private m_BatchLockReleasedDate As DateTime


  ''' <summary>
  ''' Represents the field BatchLockReleasedDate 
  ''' </summary>
  Public Property BatchLockReleasedDate() As DateTime
  Get
   If Me.IsAffected = False Then
    Return Me.m_BatchLockReleasedDate
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As DateTime)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_BatchLockReleasedDate") Then
     Throw New Fennoren.ExpressionFoundException("BatchLockReleasedDate")
    End If
    Me.m_BatchLockReleasedDate = Value
    Me.DirtyFields("BatchLockReleasedDate") = "BatchLockReleasedDate"
    Me.AssignmentParams("@param_BatchLockReleasedDate") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " BatchLockReleasedUser "

  ''' <summary>
  ''' String copy of BatchLockReleasedUser, Nothing until it is loaded or set.
  ''' </summary>
  Private m_BatchLockReleasedUser As String


  ''' <summary>
  ''' Represents the field BatchLockReleasedUser 
  ''' </summary>
  Public Property BatchLockReleasedUser() As String
  Get
   If Me.IsAffected = False Then
    Return Me.m_BatchLockReleasedUser
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As String)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_BatchLockReleasedUser") Then
     Throw New Fennoren.ExpressionFoundException("BatchLockReleasedUser")
    End If
    Me.m_BatchLockReleasedUser = Value
    Me.DirtyFields("BatchLockReleasedUser") = "BatchLockReleasedUser"
    Me.AssignmentParams("@param_BatchLockReleasedUser") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " FreeGroupID4Printing "

  ''' <summary>
  ''' Integer backing for FreeGroupID4Printing. The digit in the name is part of every key built
  ''' from it.
  ''' </summary>
  Private m_FreeGroupID4Printing As Integer


  ''' <summary>
  ''' Represents the field FreeGroupID4Printing 
  ''' </summary>
  Public Property FreeGroupID4Printing() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_FreeGroupID4Printing
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_FreeGroupID4Printing") Then
     Throw New Fennoren.ExpressionFoundException("FreeGroupID4Printing")
    End If
    Me.m_FreeGroupID4Printing = Value
    Me.DirtyFields("FreeGroupID4Printing") = "FreeGroupID4Printing"
    Me.AssignmentParams("@param_FreeGroupID4Printing") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " FreeRow "

  ''' <summary>
  ''' Boolean copy of FreeRow, False by default and after a NULL on a fresh object.
  ''' </summary>
  Private m_FreeRow As Boolean


  ''' <summary>
  ''' Represents the field FreeRow 
  ''' </summary>
  Public Property FreeRow() As Boolean
  Get
   If Me.IsAffected = False Then
    Return Me.m_FreeRow
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Boolean)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_FreeRow") Then
     Throw New Fennoren.ExpressionFoundException("FreeRow")
    End If
    Me.m_FreeRow = Value
    Me.DirtyFields("FreeRow") = "FreeRow"
    Me.AssignmentParams("@param_FreeRow") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " ReturnQuantity "

  ''' <summary>
  ''' Double backing for ReturnQuantity. It is not checked against Quantity.
  ''' </summary>
  Private m_ReturnQuantity As Double


  ''' <summary>
  ''' Represents the field ReturnQuantity 
  ''' </summary>
  Public Property ReturnQuantity() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_ReturnQuantity
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_ReturnQuantity") Then
     Throw New Fennoren.ExpressionFoundException("ReturnQuantity")
    End If
    Me.m_ReturnQuantity = Value
    Me.DirtyFields("ReturnQuantity") = "ReturnQuantity"
    Me.AssignmentParams("@param_ReturnQuantity") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " ReturnFreeQuantity "

  ''' <summary>
  ''' Double copy of ReturnFreeQuantity. It is not checked against Freequantity.
  ''' </summary>
  Private m_ReturnFreeQuantity As Double


  ''' <summary>
  ''' Represents the field ReturnFreeQuantity 
  ''' </summary>
  Public Property ReturnFreeQuantity() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_ReturnFreeQuantity
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_ReturnFreeQuantity") Then
     Throw New Fennoren.ExpressionFoundException("ReturnFreeQuantity")
    End If
    Me.m_ReturnFreeQuantity = Value
    Me.DirtyFields("ReturnFreeQuantity") = "ReturnFreeQuantity"
    Me.AssignmentParams("@param_ReturnFreeQuantity") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " RefBillNumber "

  ''' <summary>
  ''' Held as a String, unlike the Integer Billnumber; numeric column values load as text.
  ''' </summary>
  Private m_RefBillNumber As String


  ''' <summary>
  ''' Represents the field RefBillNumber 
  ''' </summary>
  Public Property RefBillNumber() As String
  Get
   If Me.IsAffected = False Then
    Return Me.m_RefBillNumber
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As String)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_RefBillNumber") Then
     Throw New Fennoren.ExpressionFoundException("RefBillNumber")
    End If
    Me.m_RefBillNumber = Value
    Me.DirtyFields("RefBillNumber") = "RefBillNumber"
    Me.AssignmentParams("@param_RefBillNumber") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " RefBillDate "

  ''' <summary>
  ''' DateTime backing for RefBillDate. It holds DateTime.MinValue until a value is loaded.
  ''' </summary>
  Private m_RefBillDate As DateTime


  ''' <summary>
  ''' Represents the field RefBillDate 
  ''' </summary>
  Public Property RefBillDate() As DateTime
  Get
   If Me.IsAffected = False Then
    Return Me.m_RefBillDate
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As DateTime)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_RefBillDate") Then
     Throw New Fennoren.ExpressionFoundException("RefBillDate")
    End If
    Me.m_RefBillDate = Value
    Me.DirtyFields("RefBillDate") = "RefBillDate"
    Me.AssignmentParams("@param_RefBillDate") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " SalesManCode "

  ''' <summary>
  ''' Integer copy of SalesManCode, separate from the String Multi_SalesRep further down.
  ''' </summary>
  Private m_SalesManCode As Integer


  ''' <summary>
  ''' Represents the field SalesManCode 
  ''' </summary>
  Public Property SalesManCode() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_SalesManCode
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_SalesManCode") Then
     Throw New Fennoren.ExpressionFoundException("SalesManCode")
    End If
    Me.m_SalesManCode = Value
    Me.DirtyFields("SalesManCode") = "SalesManCode"
    Me.AssignmentParams("@param_SalesManCode") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Customertype "

  ''' <summary>
  ''' Integer backing for Customertype. The setter accepts any number.
  ''' </summary>
  Private m_Customertype As Integer


  ''' <summary>
  ''' Represents the field Customertype 
  ''' </summary>
  Public Property Customertype() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_Customertype
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Customertype") Then
     Throw New Fennoren.ExpressionFoundException("Customertype")
    End If
    Me.m_Customertype = Value
    Me.DirtyFields("Customertype") = "Customertype"
    Me.AssignmentParams("@param_Customertype") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " ReworkedMRP "

  ''' <summary>
  ''' Double copy of ReworkedMRP. Setting it leaves MRP unchanged.
  ''' </summary>
  Private m_ReworkedMRP As Double


  ''' <summary>
  ''' Represents the field ReworkedMRP 
  ''' </summary>
  Public Property ReworkedMRP() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_ReworkedMRP
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_ReworkedMRP") Then
     Throw New Fennoren.ExpressionFoundException("ReworkedMRP")
    End If
    Me.m_ReworkedMRP = Value
    Me.DirtyFields("ReworkedMRP") = "ReworkedMRP"
    Me.AssignmentParams("@param_ReworkedMRP") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " OrderQty "

  ''' <summary>
  ''' Double backing for OrderQty. It is not compared with Quantity or DeliveryQuantity here.
  ''' </summary>
  Private m_OrderQty As Double


  ''' <summary>
  ''' Represents the field OrderQty 
  ''' </summary>
  Public Property OrderQty() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_OrderQty
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_OrderQty") Then
     Throw New Fennoren.ExpressionFoundException("OrderQty")
    End If
    Me.m_OrderQty = Value
    Me.DirtyFields("OrderQty") = "OrderQty"
    Me.AssignmentParams("@param_OrderQty") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " PickListNumber "

  ''' <summary>
  ''' Integer copy of PickListNumber, separate from GroupPLNumber.
  ''' </summary>
  Private m_PickListNumber As Integer


  ''' <summary>
  ''' Represents the field PickListNumber 
  ''' </summary>
  Public Property PickListNumber() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_PickListNumber
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_PickListNumber") Then
     Throw New Fennoren.ExpressionFoundException("PickListNumber")
    End If
    Me.m_PickListNumber = Value
    Me.DirtyFields("PickListNumber") = "PickListNumber"
    Me.AssignmentParams("@param_PickListNumber") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " RackCode "

  ''' <summary>
  ''' Integer backing for RackCode, 0 until it is loaded or set.
  ''' </summary>
  Private m_RackCode As Integer


  ''' <summary>
  ''' Represents the field RackCode 
  ''' </summary>
  Public Property RackCode() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_RackCode
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_RackCode") Then
     Throw New Fennoren.ExpressionFoundException("RackCode")
    End If
    Me.m_RackCode = Value
    Me.DirtyFields("RackCode") = "RackCode"
    Me.AssignmentParams("@param_RackCode") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " PickListDate "

  ''' <summary>
  ''' DateTime copy of PickListDate. It holds DateTime.MinValue on a fresh object if the column is
  ''' NULL.
  ''' </summary>
  Private m_PickListDate As DateTime


  ''' <summary>
  ''' Represents the field PickListDate 
  ''' </summary>
  Public Property PickListDate() As DateTime
  Get
   If Me.IsAffected = False Then
    Return Me.m_PickListDate
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As DateTime)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_PickListDate") Then
     Throw New Fennoren.ExpressionFoundException("PickListDate")
    End If
    Me.m_PickListDate = Value
    Me.DirtyFields("PickListDate") = "PickListDate"
    Me.AssignmentParams("@param_PickListDate") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " GroupPLNumber "

  Private m_GroupPLNumber As Integer


  ''' <summary>
  ''' Represents the field GroupPLNumber 
  ''' </summary>
  Public Property GroupPLNumber() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_GroupPLNumber
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_GroupPLNumber") Then
     Throw New Fennoren.ExpressionFoundException("GroupPLNumber")
    End If
    Me.m_GroupPLNumber = Value
    Me.DirtyFields("GroupPLNumber") = "GroupPLNumber"
    Me.AssignmentParams("@param_GroupPLNumber") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " CESSAmount "

  ''' <summary>
  ''' Double copy of CESSAmount, separate from EduCess and SheduCess.
  ''' </summary>
  Private m_CESSAmount As Double


  ''' <summary>
  ''' Represents the field CESSAmount 
  ''' </summary>
  Public Property CESSAmount() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_CESSAmount
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_CESSAmount") Then
     Throw New Fennoren.ExpressionFoundException("CESSAmount")
    End If
    Me.m_CESSAmount = Value
    Me.DirtyFields("CESSAmount") = "CESSAmount"
    Me.AssignmentParams("@param_CESSAmount") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " ReasonId "

  ''' <summary>
  ''' Integer backing for ReasonId, 0 until it is loaded or set.
  ''' </summary>
  Private m_ReasonId As Integer


  ''' <summary>
  ''' Represents the field ReasonId 
  ''' </summary>
  Public Property ReasonId() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_ReasonId
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_ReasonId") Then
     Throw New Fennoren.ExpressionFoundException("ReasonId")
    End If
    Me.m_ReasonId = Value
    Me.DirtyFields("ReasonId") = "ReasonId"
    Me.AssignmentParams("@param_ReasonId") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Lockbatch "

  ''' <summary>
  ''' Boolean copy of Lockbatch, a separate column from IsBatchLocked; no code here keeps the two in
  ''' step.
  ''' </summary>
  Private m_Lockbatch As Boolean


  ''' <summary>
  ''' Represents the field Lockbatch 
  ''' </summary>
  Public Property Lockbatch() As Boolean
  Get
   If Me.IsAffected = False Then
    Return Me.m_Lockbatch
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Boolean)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Lockbatch") Then
     Throw New Fennoren.ExpressionFoundException("Lockbatch")
    End If
    Me.m_Lockbatch = Value
    Me.DirtyFields("Lockbatch") = "Lockbatch"
    Me.AssignmentParams("@param_Lockbatch") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " DontConsiderInOrder "

  ''' <summary>
  ''' Boolean backing for DontConsiderInOrder, False by default.
  ''' </summary>
  Private m_DontConsiderInOrder As Boolean


  ''' <summary>
  ''' Represents the field DontConsiderInOrder 
  ''' </summary>
  Public Property DontConsiderInOrder() As Boolean
  Get
   If Me.IsAffected = False Then
    Return Me.m_DontConsiderInOrder
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Boolean)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_DontConsiderInOrder") Then
     Throw New Fennoren.ExpressionFoundException("DontConsiderInOrder")
    End If
    Me.m_DontConsiderInOrder = Value
    Me.DirtyFields("DontConsiderInOrder") = "DontConsiderInOrder"
    Me.AssignmentParams("@param_DontConsiderInOrder") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Classification "

  ''' <summary>
  ''' Integer copy of Classification. Any number is stored as given.
  ''' </summary>
  Private m_Classification As Integer


  ''' <summary>
  ''' Represents the field Classification 
  ''' </summary>
  Public Property Classification() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_Classification
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Classification") Then
     Throw New Fennoren.ExpressionFoundException("Classification")
    End If
    Me.m_Classification = Value
    Me.DirtyFields("Classification") = "Classification"
    Me.AssignmentParams("@param_Classification") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " IsBilledItem "

  ''' <summary>
  ''' Boolean backing for IsBilledItem. It is loaded from the reader without being marked dirty.
  ''' </summary>
  Private m_IsBilledItem As Boolean


  ''' <summary>
  ''' Represents the field IsBilledItem 
  ''' </summary>
  Public Property IsBilledItem() As Boolean
  Get
   If Me.IsAffected = False Then
    Return Me.m_IsBilledItem
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Boolean)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_IsBilledItem") Then
     Throw New Fennoren.ExpressionFoundException("IsBilledItem")
    End If
    Me.m_IsBilledItem = Value
    Me.DirtyFields("IsBilledItem") = "IsBilledItem"
    Me.AssignmentParams("@param_IsBilledItem") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " BundledTo "

  ''' <summary>
  ''' Integer copy of BundledTo. Nothing checks that the number refers to an existing row.
  ''' </summary>
  Private m_BundledTo As Integer


  ''' <summary>
  ''' Represents the field BundledTo 
  ''' </summary>
  Public Property BundledTo() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_BundledTo
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_BundledTo") Then
     Throw New Fennoren.ExpressionFoundException("BundledTo")
    End If
    Me.m_BundledTo = Value
    Me.DirtyFields("BundledTo") = "BundledTo"
    Me.AssignmentParams("@param_BundledTo") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " LinkedBillItem "

  ''' <summary>
  ''' Integer backing for LinkedBillItem. No lookup of the referenced item happens here.
  ''' </summary>
  Private m_LinkedBillItem As Integer


  ''' <summary>
  ''' Represents the field LinkedBillItem 
  ''' </summary>
  Public Property LinkedBillItem() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_LinkedBillItem
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_LinkedBillItem") Then
     Throw New Fennoren.ExpressionFoundException("LinkedBillItem")
    End If
    Me.m_LinkedBillItem = Value
    Me.DirtyFields("LinkedBillItem") = "LinkedBillItem"
    Me.AssignmentParams("@param_LinkedBillItem") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " StylistCode "

  ''' <summary>
  ''' Integer copy of StylistCode, 0 until it is loaded or set.
  ''' </summary>
  Private m_StylistCode As Integer


  ''' <summary>
  ''' Represents the field StylistCode 
  ''' </summary>
  Public Property StylistCode() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_StylistCode
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_StylistCode") Then
     Throw New Fennoren.ExpressionFoundException("StylistCode")
    End If
    Me.m_StylistCode = Value
    Me.DirtyFields("StylistCode") = "StylistCode"
    Me.AssignmentParams("@param_StylistCode") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " DeliveryQuantity "

  ''' <summary>
  ''' Double backing for DeliveryQuantity, stored independently of OrderQty.
  ''' </summary>
  Private m_DeliveryQuantity As Double


  ''' <summary>
  ''' Represents the field DeliveryQuantity 
  ''' </summary>
  Public Property DeliveryQuantity() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_DeliveryQuantity
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_DeliveryQuantity") Then
     Throw New Fennoren.ExpressionFoundException("DeliveryQuantity")
    End If
    Me.m_DeliveryQuantity = Value
    Me.DirtyFields("DeliveryQuantity") = "DeliveryQuantity"
    Me.AssignmentParams("@param_DeliveryQuantity") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " BatchExciseDuty "

  ''' <summary>
  ''' Double copy of BatchExciseDuty. Setting it leaves ExciseDuty unchanged.
  ''' </summary>
  Private m_BatchExciseDuty As Double


  ''' <summary>
  ''' Represents the field BatchExciseDuty 
  ''' </summary>
  Public Property BatchExciseDuty() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_BatchExciseDuty
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_BatchExciseDuty") Then
     Throw New Fennoren.ExpressionFoundException("BatchExciseDuty")
    End If
    Me.m_BatchExciseDuty = Value
    Me.DirtyFields("BatchExciseDuty") = "BatchExciseDuty"
    Me.AssignmentParams("@param_BatchExciseDuty") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " ModifierID "

  ''' <summary>
  ''' Integer backing for ModifierID, loaded and set independently of ModifierName.
  ''' </summary>
  Private m_ModifierID As Integer


  ''' <summary>
  ''' Represents the field ModifierID 
  ''' </summary>
  Public Property ModifierID() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_ModifierID
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_ModifierID") Then
     Throw New Fennoren.ExpressionFoundException("ModifierID")
    End If
    Me.m_ModifierID = Value
    Me.DirtyFields("ModifierID") = "ModifierID"
    Me.AssignmentParams("@param_ModifierID") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " ActionCode "

  ''' <summary>
  ''' Integer copy of ActionCode. The value is not checked against any fixed set of codes.
  ''' </summary>
  Private m_ActionCode As Integer


  ''' <summary>
  ''' Represents the field ActionCode 
  ''' </summary>
  Public Property ActionCode() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_ActionCode
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_ActionCode") Then
     Throw New Fennoren.ExpressionFoundException("ActionCode")
    End If
    Me.m_ActionCode = Value
    Me.DirtyFields("ActionCode") = "ActionCode"
    Me.AssignmentParams("@param_ActionCode") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " ModifierName "

  ''' <summary>
  ''' String backing for ModifierName, Nothing until it is loaded or set.
  ''' </summary>
  Private m_ModifierName As String


  ''' <summary>
  ''' Represents the field ModifierName 
  ''' </summary>
  Public Property ModifierName() As String
  Get
   If Me.IsAffected = False Then
    Return Me.m_ModifierName
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As String)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_ModifierName") Then
     Throw New Fennoren.ExpressionFoundException("ModifierName")
    End If
    Me.m_ModifierName = Value
    Me.DirtyFields("ModifierName") = "ModifierName"
    Me.AssignmentParams("@param_ModifierName") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " CenVat "

  ''' <summary>
  ''' Double copy of CenVat, 0 on a fresh object when the column is NULL.
  ''' </summary>
  Private m_CenVat As Double


  ''' <summary>
  ''' Represents the field CenVat 
  ''' </summary>
  Public Property CenVat() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_CenVat
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_CenVat") Then
     Throw New Fennoren.ExpressionFoundException("CenVat")
    End If
    Me.m_CenVat = Value
    Me.DirtyFields("CenVat") = "CenVat"
    Me.AssignmentParams("@param_CenVat") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " EduCess "

  Private m_EduCess As Double


  ''' <summary>
  ''' Represents the field EduCess 
  ''' </summary>
  Public Property EduCess() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_EduCess
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_EduCess") Then
     Throw New Fennoren.ExpressionFoundException("EduCess")
    End If
    Me.m_EduCess = Value
    Me.DirtyFields("EduCess") = "EduCess"
    Me.AssignmentParams("@param_EduCess") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " SheduCess "

  ''' <summary>
  ''' Double copy of SheduCess, separate from EduCess and CESSAmount.
  ''' </summary>
  Private m_SheduCess As Double


  ''' <summary>
  ''' Represents the field SheduCess 
  ''' </summary>
  Public Property SheduCess() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_SheduCess
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_SheduCess") Then
     Throw New Fennoren.ExpressionFoundException("SheduCess")
    End If
    Me.m_SheduCess = Value
    Me.DirtyFields("SheduCess") = "SheduCess"
    Me.AssignmentParams("@param_SheduCess") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " ExciseDutyCode "

  ''' <summary>
  ''' Integer backing for ExciseDutyCode. No duty amount is looked up from it here.
  ''' </summary>
  Private m_ExciseDutyCode As Integer


  ''' <summary>
  ''' Represents the field ExciseDutyCode 
  ''' </summary>
  Public Property ExciseDutyCode() As Integer
  Get
   If Me.IsAffected = False Then
    Return Me.m_ExciseDutyCode
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Integer)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_ExciseDutyCode") Then
     Throw New Fennoren.ExpressionFoundException("ExciseDutyCode")
    End If
    Me.m_ExciseDutyCode = Value
    Me.DirtyFields("ExciseDutyCode") = "ExciseDutyCode"
    Me.AssignmentParams("@param_ExciseDutyCode") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Abatement "

  ''' <summary>
  ''' Double copy of Abatement. No range is enforced, so a value over 100 or below 0 is stored as
  ''' given.
  ''' </summary>
  Private m_Abatement As Double


  ''' <summary>
  ''' Represents the field Abatement 
  ''' </summary>
  Public Property Abatement() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Abatement
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Abatement") Then
     Throw New Fennoren.ExpressionFoundException("Abatement")
    End If
    Me.m_Abatement = Value
    Me.DirtyFields("Abatement") = "Abatement"
    Me.AssignmentParams("@param_Abatement") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Multi_SalesRep "

  Private m_Multi_SalesRep As String


  ''' <summary>
  ''' Represents the field Multi_SalesRep 
  ''' </summary>
  Public Property Multi_SalesRep() As String
  Get
   If Me.IsAffected = False Then
    Return Me.m_Multi_SalesRep
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As String)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Multi_SalesRep") Then
     Throw New Fennoren.ExpressionFoundException("Multi_SalesRep")
    End If
    Me.m_Multi_SalesRep = Value
    Me.DirtyFields("Multi_SalesRep") = "Multi_SalesRep"
    Me.AssignmentParams("@param_Multi_SalesRep") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Length "

  ''' <summary>
  ''' Double copy of Length. GetProperties finds this property by reflection under the name
  ''' "Length", so a caller's key must match that case exactly.
  ''' </summary>
  Private m_Length As Double


  ''' <summary>
  ''' Represents the field Length 
  ''' </summary>
  Public Property Length() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Length
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Length") Then
     Throw New Fennoren.ExpressionFoundException("Length")
    End If
    Me.m_Length = Value
    Me.DirtyFields("Length") = "Length"
    Me.AssignmentParams("@param_Length") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " Breadth "

  ''' <summary>
  ''' Double backing for Breadth. Nothing in this class multiplies it with Length or NoOfPieces.
  ''' </summary>
  Private m_Breadth As Double


  ''' <summary>
  ''' Represents the field Breadth 
  ''' </summary>
  Public Property Breadth() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_Breadth
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_Breadth") Then
     Throw New Fennoren.ExpressionFoundException("Breadth")
    End If
    Me.m_Breadth = Value
    Me.DirtyFields("Breadth") = "Breadth"
    Me.AssignmentParams("@param_Breadth") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#Region " NoOfPieces "

  ''' <summary>
  ''' Double, not Integer, so a fractional count such as 2.5 is stored as given.
  ''' </summary>
  Private m_NoOfPieces As Double


  ''' <summary>
  ''' Represents the field NoOfPieces 
  ''' </summary>
  Public Property NoOfPieces() As Double
  Get
   If Me.IsAffected = False Then
    Return Me.m_NoOfPieces
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Get
  Set (ByVal Value As Double)
   If Me.IsAffected = False Then
    If Me.ExpressionParams.ContainsKey("@param_NoOfPieces") Then
     Throw New Fennoren.ExpressionFoundException("NoOfPieces")
    End If
    Me.m_NoOfPieces = Value
    Me.DirtyFields("NoOfPieces") = "NoOfPieces"
    Me.AssignmentParams("@param_NoOfPieces") = Value
   Else
    Throw New NoCurrentMProductSaleInformationException
   End If
  End Set
  End Property

#End Region 
#End Region 
#Region " Constructors "

 ''' <summary>
 ''' Builds the wrapper from a connection, with an optional transaction that defaults to Nothing;
 ''' both go to the base constructor unchanged.
 ''' </summary>
 Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
  MyBase.New(Connection,Transaction)
  ' The table name is assigned after the base constructor has run. It is therefore in place for
  ' later calls, but not while MyBase.New itself is executing.
  Me.Table = "mProductsaleinformation"

 End Sub

 ''' <summary>
 ''' Overload that also takes a Condition string and an IsLockRequired flag, which is False unless
 ''' given. This class passes all four arguments to the base constructor and does nothing else with
 ''' them.
 ''' </summary>
 Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

  MyBase.New(Condition,Connection, Transaction, IsLockRequired)
  ' The same table name is assigned again after the base constructor returns. Both overloads must
  ' set it, because neither calls the other.
  Me.Table = "mProductsaleinformation"

 End Sub


#End Region

#Region " Methods "

 ''' <summary>
 ''' Copies the current row of Reader into the m_ fields, one column at a time by name. The reader
 ''' must already be positioned on a row and must expose every column named here. GetOrdinal throws
 ''' for a missing name, which stops the copy with the earlier fields already overwritten. Because
 ''' the method is Overridable, a derived class can replace or extend the mapping.
 ''' </summary>
 Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
  ' The Try only rethrows. It adds no cleanup and leaves partly copied fields as they are.
  Try
        ' Every column below follows this pattern. Look up the ordinal, skip the column if it is
        ' DBNull, and otherwise convert the boxed value to the field's type under Visual Basic
        ' rules. A skipped column keeps the field's current value; for example, a NULL
        ' SeriesTransID on an object already holding 17 leaves 17 in place.
        If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) = False Then
   ' The field is written directly rather than through the property. IsAffected is not checked,
   ' ExpressionParams is not consulted, and nothing is added to DirtyFields or AssignmentParams.
   Me.m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Terminalnumber")) = False Then
   Me.m_Terminalnumber = Reader.GetValue(Reader.GetOrdinal("Terminalnumber"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Productcode")) = False Then
   ' GetOrdinal is called twice per column, once for the NULL test and once for the read, and both
   ' calls resolve the same name.
   Me.m_Productcode = Reader.GetValue(Reader.GetOrdinal("Productcode"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Producttype")) = False Then
   Me.m_Producttype = Reader.GetValue(Reader.GetOrdinal("Producttype"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Schedulecode")) = False Then
   Me.m_Schedulecode = Reader.GetValue(Reader.GetOrdinal("Schedulecode"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Productalternatecodes")) = False Then
   ' A String field receives a numeric or date column as its text form through the implicit
   ' conversion.
   Me.m_Productalternatecodes = Reader.GetValue(Reader.GetOrdinal("Productalternatecodes"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Billnumber")) = False Then
   Me.m_Billnumber = Reader.GetValue(Reader.GetOrdinal("Billnumber"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("BNumber")) = False Then
   Me.m_BNumber = Reader.GetValue(Reader.GetOrdinal("BNumber"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) = False Then
   Me.m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("ID")) = False Then
   ' ID is loaded like any other column, with no special handling.
   Me.m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Transactiondate")) = False Then
   ' A DateTime column value unboxes directly, while a text value is parsed with the current
   ' culture by the conversion.
   Me.m_Transactiondate = Reader.GetValue(Reader.GetOrdinal("Transactiondate"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Quantity")) = False Then
   ' A Decimal or Single column value is converted to Double here.
   Me.m_Quantity = Reader.GetValue(Reader.GetOrdinal("Quantity"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Batchcode")) = False Then
   Me.m_Batchcode = Reader.GetValue(Reader.GetOrdinal("Batchcode"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) = False Then
   Me.m_Batchdescription = Reader.GetValue(Reader.GetOrdinal("Batchdescription"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) = False Then
   Me.m_Expirydate = Reader.GetValue(Reader.GetOrdinal("Expirydate"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Schemecode")) = False Then
   Me.m_Schemecode = Reader.GetValue(Reader.GetOrdinal("Schemecode"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Freequantity")) = False Then
   Me.m_Freequantity = Reader.GetValue(Reader.GetOrdinal("Freequantity"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode")) = False Then
   Me.m_FreeProductCode = Reader.GetValue(Reader.GetOrdinal("FreeProductCode"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("FreeBatchCode")) = False Then
   Me.m_FreeBatchCode = Reader.GetValue(Reader.GetOrdinal("FreeBatchCode"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Taxid")) = False Then
   Me.m_Taxid = Reader.GetValue(Reader.GetOrdinal("Taxid"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) = False Then
   Me.m_Discountamount = Reader.GetValue(Reader.GetOrdinal("Discountamount"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Taxamount")) = False Then
   Me.m_Taxamount = Reader.GetValue(Reader.GetOrdinal("Taxamount"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Transactionamount")) = False Then
   Me.m_Transactionamount = Reader.GetValue(Reader.GetOrdinal("Transactionamount"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Itemcost")) = False Then
   Me.m_Itemcost = Reader.GetValue(Reader.GetOrdinal("Itemcost"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) = False Then
   Me.m_Transactionvalidity = Reader.GetValue(Reader.GetOrdinal("Transactionvalidity"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) = False Then
   Me.m_Transactiontime = Reader.GetValue(Reader.GetOrdinal("Transactiontime"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Adjustmenttype")) = False Then
   Me.m_Adjustmenttype = Reader.GetValue(Reader.GetOrdinal("Adjustmenttype"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Remarks")) = False Then
   Me.m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("MRP")) = False Then
   Me.m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("MRPTotal")) = False Then
   Me.m_MRPTotal = Reader.GetValue(Reader.GetOrdinal("MRPTotal"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Discounteligible")) = False Then
   Me.m_Discounteligible = Reader.GetValue(Reader.GetOrdinal("Discounteligible"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Rate")) = False Then
   Me.m_Rate = Reader.GetValue(Reader.GetOrdinal("Rate"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Locationid")) = False Then
   Me.m_Locationid = Reader.GetValue(Reader.GetOrdinal("Locationid"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Purchaseunit")) = False Then
   Me.m_Purchaseunit = Reader.GetValue(Reader.GetOrdinal("Purchaseunit"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Saleunit")) = False Then
   Me.m_Saleunit = Reader.GetValue(Reader.GetOrdinal("Saleunit"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Dosageinfo")) = False Then
   Me.m_Dosageinfo = Reader.GetValue(Reader.GetOrdinal("Dosageinfo"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Wastage")) = False Then
   Me.m_Wastage = Reader.GetValue(Reader.GetOrdinal("Wastage"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Repackqty")) = False Then
   Me.m_Repackqty = Reader.GetValue(Reader.GetOrdinal("Repackqty"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Cashdiscount")) = False Then
   ' Cashdiscount is a Single, so a Double or Decimal column value is narrowed to about seven
   ' significant digits.
   Me.m_Cashdiscount = Reader.GetValue(Reader.GetOrdinal("Cashdiscount"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Salestaxcode")) = False Then
   Me.m_Salestaxcode = Reader.GetValue(Reader.GetOrdinal("Salestaxcode"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) = False Then
   Me.m_PurchaseTaxCode = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("CST")) = False Then
   ' CST is narrowed to Single in the same way.
   Me.m_CST = Reader.GetValue(Reader.GetOrdinal("CST"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Username")) = False Then
   Me.m_Username = Reader.GetValue(Reader.GetOrdinal("Username"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Surchargebeforetax")) = False Then
   Me.m_Surchargebeforetax = Reader.GetValue(Reader.GetOrdinal("Surchargebeforetax"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Surchargeaftertax")) = False Then
   Me.m_Surchargeaftertax = Reader.GetValue(Reader.GetOrdinal("Surchargeaftertax"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Rstamt")) = False Then
   Me.m_Rstamt = Reader.GetValue(Reader.GetOrdinal("Rstamt"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("TaxonMRP")) = False Then
   Me.m_TaxonMRP = Reader.GetValue(Reader.GetOrdinal("TaxonMRP"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Tngstamount")) = False Then
   Me.m_Tngstamount = Reader.GetValue(Reader.GetOrdinal("Tngstamount"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("SconST")) = False Then
   Me.m_SconST = Reader.GetValue(Reader.GetOrdinal("SconST"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("PriceLevel")) = False Then
   Me.m_PriceLevel = Reader.GetValue(Reader.GetOrdinal("PriceLevel"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Billpromotioncode")) = False Then
   Me.m_Billpromotioncode = Reader.GetValue(Reader.GetOrdinal("Billpromotioncode"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Otherdiscount")) = False Then
   Me.m_Otherdiscount = Reader.GetValue(Reader.GetOrdinal("Otherdiscount"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Lastadjustmentdate")) = False Then
   Me.m_Lastadjustmentdate = Reader.GetValue(Reader.GetOrdinal("Lastadjustmentdate"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("IsTaxInclusive")) = False Then
   ' Boolean conversion: a bit column unboxes directly, and an integer column gives True for any
   ' non-zero value.
   Me.m_IsTaxInclusive = Reader.GetValue(Reader.GetOrdinal("IsTaxInclusive"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("IsTaxBeforeDiscount")) = False Then
   Me.m_IsTaxBeforeDiscount = Reader.GetValue(Reader.GetOrdinal("IsTaxBeforeDiscount"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("ConversionFactor")) = False Then
   Me.m_ConversionFactor = Reader.GetValue(Reader.GetOrdinal("ConversionFactor"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("StockNotAffected")) = False Then
   Me.m_StockNotAffected = Reader.GetValue(Reader.GetOrdinal("StockNotAffected"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("AdjustmentMode")) = False Then
   Me.m_AdjustmentMode = Reader.GetValue(Reader.GetOrdinal("AdjustmentMode"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) = False Then
   Me.m_ReferenceNumber = Reader.GetValue(Reader.GetOrdinal("ReferenceNumber"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) = False Then
   Me.m_ReferenceDate = Reader.GetValue(Reader.GetOrdinal("ReferenceDate"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("IsStatisticsUpdated")) = False Then
   Me.m_IsStatisticsUpdated = Reader.GetValue(Reader.GetOrdinal("IsStatisticsUpdated"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("BulkRate")) = False Then
   Me.m_BulkRate = Reader.GetValue(Reader.GetOrdinal("BulkRate"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("BulkQuantity")) = False Then
   Me.m_BulkQuantity = Reader.GetValue(Reader.GetOrdinal("BulkQuantity"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) = False Then
   Me.m_PurchasePrice = Reader.GetValue(Reader.GetOrdinal("PurchasePrice"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("RetailerPrice")) = False Then
   Me.m_RetailerPrice = Reader.GetValue(Reader.GetOrdinal("RetailerPrice"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("UnitRate")) = False Then
   Me.m_UnitRate = Reader.GetValue(Reader.GetOrdinal("UnitRate"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("ManufacturingDate")) = False Then
   Me.m_ManufacturingDate = Reader.GetValue(Reader.GetOrdinal("ManufacturingDate"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupID")) = False Then
   Me.m_FreeProductGroupID = Reader.GetValue(Reader.GetOrdinal("FreeProductGroupID"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) = False Then
   Me.m_FreeTag = Reader.GetValue(Reader.GetOrdinal("FreeTag"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("FreeVatAmount")) = False Then
   Me.m_FreeVatAmount = Reader.GetValue(Reader.GetOrdinal("FreeVatAmount"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) = False Then
   Me.m_SalePrice = Reader.GetValue(Reader.GetOrdinal("SalePrice"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("DiscountPercentage")) = False Then
   Me.m_DiscountPercentage = Reader.GetValue(Reader.GetOrdinal("DiscountPercentage"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("MarginPercentage")) = False Then
   Me.m_MarginPercentage = Reader.GetValue(Reader.GetOrdinal("MarginPercentage"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("ExciseDuty")) = False Then
   Me.m_ExciseDuty = Reader.GetValue(Reader.GetOrdinal("ExciseDuty"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) = False Then
   Me.m_ManufacturerCode = Reader.GetValue(Reader.GetOrdinal("ManufacturerCode"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) = False Then
   Me.m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("SaveTag")) = False Then
   Me.m_SaveTag = Reader.GetValue(Reader.GetOrdinal("SaveTag"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("ModificationCount")) = False Then
   Me.m_ModificationCount = Reader.GetValue(Reader.GetOrdinal("ModificationCount"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("LooseQuantity")) = False Then
   Me.m_LooseQuantity = Reader.GetValue(Reader.GetOrdinal("LooseQuantity"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("DiscountStock")) = False Then
   Me.m_DiscountStock = Reader.GetValue(Reader.GetOrdinal("DiscountStock"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("AdjustmentId")) = False Then
   ' AdjustmentId is a Byte, so a value below 0 or above 255 throws OverflowException here and
   ' ends the copy.
   Me.m_AdjustmentId = Reader.GetValue(Reader.GetOrdinal("AdjustmentId"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("ReworkedSalePrice")) = False Then
   Me.m_ReworkedSalePrice = Reader.GetValue(Reader.GetOrdinal("ReworkedSalePrice"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("IsDiscountAmount")) = False Then
   Me.m_IsDiscountAmount = Reader.GetValue(Reader.GetOrdinal("IsDiscountAmount"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("FreeStockCheck")) = False Then
   Me.m_FreeStockCheck = Reader.GetValue(Reader.GetOrdinal("FreeStockCheck"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("DiscountStockCheck")) = False Then
   Me.m_DiscountStockCheck = Reader.GetValue(Reader.GetOrdinal("DiscountStockCheck"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("CostofSales")) = False Then
   Me.m_CostofSales = Reader.GetValue(Reader.GetOrdinal("CostofSales"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("CSTCode")) = False Then
   Me.m_CSTCode = Reader.GetValue(Reader.GetOrdinal("CSTCode"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("TempID")) = False Then
   Me.m_TempID = Reader.GetValue(Reader.GetOrdinal("TempID"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("IsBatchLocked")) = False Then
   Me.m_IsBatchLocked = Reader.GetValue(Reader.GetOrdinal("IsBatchLocked"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("BatchLockReleasedDate")) = False Then
   Me.m_BatchLockReleasedDate = Reader.GetValue(Reader.GetOrdinal("BatchLockReleasedDate"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("BatchLockReleasedUser")) = False Then
   Me.m_BatchLockReleasedUser = Reader.GetValue(Reader.GetOrdinal("BatchLockReleasedUser"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("FreeGroupID4Printing")) = False Then
   Me.m_FreeGroupID4Printing = Reader.GetValue(Reader.GetOrdinal("FreeGroupID4Printing"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("FreeRow")) = False Then
   Me.m_FreeRow = Reader.GetValue(Reader.GetOrdinal("FreeRow"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("ReturnQuantity")) = False Then
   Me.m_ReturnQuantity = Reader.GetValue(Reader.GetOrdinal("ReturnQuantity"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("ReturnFreeQuantity")) = False Then
   Me.m_ReturnFreeQuantity = Reader.GetValue(Reader.GetOrdinal("ReturnFreeQuantity"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("RefBillNumber")) = False Then
   Me.m_RefBillNumber = Reader.GetValue(Reader.GetOrdinal("RefBillNumber"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("RefBillDate")) = False Then
   Me.m_RefBillDate = Reader.GetValue(Reader.GetOrdinal("RefBillDate"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) = False Then
   Me.m_SalesManCode = Reader.GetValue(Reader.GetOrdinal("SalesManCode"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Customertype")) = False Then
   Me.m_Customertype = Reader.GetValue(Reader.GetOrdinal("Customertype"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("ReworkedMRP")) = False Then
   Me.m_ReworkedMRP = Reader.GetValue(Reader.GetOrdinal("ReworkedMRP"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("OrderQty")) = False Then
   Me.m_OrderQty = Reader.GetValue(Reader.GetOrdinal("OrderQty"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("PickListNumber")) = False Then
   Me.m_PickListNumber = Reader.GetValue(Reader.GetOrdinal("PickListNumber"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("RackCode")) = False Then
   Me.m_RackCode = Reader.GetValue(Reader.GetOrdinal("RackCode"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("PickListDate")) = False Then
   Me.m_PickListDate = Reader.GetValue(Reader.GetOrdinal("PickListDate"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("GroupPLNumber")) = False Then
   Me.m_GroupPLNumber = Reader.GetValue(Reader.GetOrdinal("GroupPLNumber"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("CESSAmount")) = False Then
   Me.m_CESSAmount = Reader.GetValue(Reader.GetOrdinal("CESSAmount"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("ReasonId")) = False Then
   Me.m_ReasonId = Reader.GetValue(Reader.GetOrdinal("ReasonId"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Lockbatch")) = False Then
   Me.m_Lockbatch = Reader.GetValue(Reader.GetOrdinal("Lockbatch"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("DontConsiderInOrder")) = False Then
   Me.m_DontConsiderInOrder = Reader.GetValue(Reader.GetOrdinal("DontConsiderInOrder"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Classification")) = False Then
   Me.m_Classification = Reader.GetValue(Reader.GetOrdinal("Classification"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("IsBilledItem")) = False Then
   Me.m_IsBilledItem = Reader.GetValue(Reader.GetOrdinal("IsBilledItem"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("BundledTo")) = False Then
   Me.m_BundledTo = Reader.GetValue(Reader.GetOrdinal("BundledTo"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("LinkedBillItem")) = False Then
   Me.m_LinkedBillItem = Reader.GetValue(Reader.GetOrdinal("LinkedBillItem"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("StylistCode")) = False Then
   Me.m_StylistCode = Reader.GetValue(Reader.GetOrdinal("StylistCode"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("DeliveryQuantity")) = False Then
   Me.m_DeliveryQuantity = Reader.GetValue(Reader.GetOrdinal("DeliveryQuantity"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("BatchExciseDuty")) = False Then
   Me.m_BatchExciseDuty = Reader.GetValue(Reader.GetOrdinal("BatchExciseDuty"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("ModifierID")) = False Then
   Me.m_ModifierID = Reader.GetValue(Reader.GetOrdinal("ModifierID"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("ActionCode")) = False Then
   Me.m_ActionCode = Reader.GetValue(Reader.GetOrdinal("ActionCode"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("ModifierName")) = False Then
   Me.m_ModifierName = Reader.GetValue(Reader.GetOrdinal("ModifierName"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("CenVat")) = False Then
   Me.m_CenVat = Reader.GetValue(Reader.GetOrdinal("CenVat"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("EduCess")) = False Then
   Me.m_EduCess = Reader.GetValue(Reader.GetOrdinal("EduCess"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("SheduCess")) = False Then
   Me.m_SheduCess = Reader.GetValue(Reader.GetOrdinal("SheduCess"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("ExciseDutyCode")) = False Then
   Me.m_ExciseDutyCode = Reader.GetValue(Reader.GetOrdinal("ExciseDutyCode"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Abatement")) = False Then
   Me.m_Abatement = Reader.GetValue(Reader.GetOrdinal("Abatement"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Multi_SalesRep")) = False Then
   Me.m_Multi_SalesRep = Reader.GetValue(Reader.GetOrdinal("Multi_SalesRep"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Length")) = False Then
   Me.m_Length = Reader.GetValue(Reader.GetOrdinal("Length"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("Breadth")) = False Then
   Me.m_Breadth = Reader.GetValue(Reader.GetOrdinal("Breadth"))
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("NoOfPieces")) = False Then
   ' This is the last column read. If every lookup and conversion succeeded, the listed fields now
   ' reflect the row, and fields for NULL columns are left as they were.
   Me.m_NoOfPieces = Reader.GetValue(Reader.GetOrdinal("NoOfPieces"))
        End If
   Catch ex As Exception
   ' Rethrows the caught exception object, so the caller sees the original type:
   ' InvalidCastException or OverflowException from a conversion, or the reader's error for an
   ' unknown column.
   Throw ex
   End Try

 End Sub



 ''' <summary>
 ''' Records a batch of assignments, given as column name and value pairs, without going through the
 ''' property setters. It checks neither IsAffected nor ExpressionParams, does not verify that a
 ''' property of that name exists, and leaves the m_ fields unchanged. Getters therefore still
 ''' return the previously loaded values afterwards. Values are stored as passed, without conversion
 ''' to the column's type.
 ''' </summary>
 Public Sub SetProperties(ByVal PropertyTable As Hashtable)
  Try
   Dim fieldname As String
   ' PropertyTable.Keys can be enumerated directly here because the loop writes only to
   ' DirtyFields and AssignmentParams, not to PropertyTable itself.
   For Each fieldname In PropertyTable.Keys
    ' The DirtyFields key and the parameter key on the next line both have the name's spaces
    ' removed. For a key "Bill number" this yields DirtyFields("Billnumber") and
    ' AssignmentParams("@param_Billnumber").
    Me.DirtyFields(Replace(fieldname.ToString, " ", "")) = "" & Replace(fieldname.ToString, " ", "") & ""
    ' A value of Nothing in the table is recorded as Nothing under the parameter key, and an empty
    ' table leaves both collections unchanged.
    Me.AssignmentParams("@param_" & Replace(fieldname.ToString, " ", "")) = PropertyTable(fieldname)
   Next
  Catch ex As Exception
   ' Rethrows the caught exception. Entries written before the failure stay in DirtyFields and
   ' AssignmentParams.
   Throw ex
  End Try
 End Sub



 ''' <summary>
 ''' Fills in the values of the properties named by PropertyTable's keys. Each value is read through
 ''' its public getter by reflection and written back under the caller's original key. Names are
 ''' matched after spaces are removed and are case-sensitive; for example, the key "Bill number"
 ''' reads the Billnumber property and stores its Integer under "Bill number".
 ''' </summary>
 Public Sub GetProperties(ByRef PropertyTable As Hashtable)
  Dim fieldname As String, PropInfo As PropertyInfo
  ' fields holds a snapshot of the caller's entries, so the caller's table can be written while
  ' the snapshot is being enumerated.
  Dim typemProductsaleinformation As Type, fields As New Hashtable
  Try
   ' The runtime type is used, so public properties declared by a derived class can be read as
   ' well as those declared here.
   typemProductsaleinformation = Me.GetType
   ' Copying first is required, because assigning into a Hashtable while enumerating its own Keys
   ' makes the enumerator throw InvalidOperationException.
   For Each fieldname In PropertyTable.Keys
    fields.Add(fieldname, PropertyTable(fieldname))
   Next
   ' Keys are read from the snapshot while values are written into PropertyTable; the snapshot
   ' itself is never modified.
   For Each fieldname In fields.Keys
    ' GetProperty looks up a public property by exact, case-sensitive name, so a key "billnumber"
    ' would find nothing.
    PropInfo = typemProductsaleinformation.GetProperty(Replace(fieldname, " ", ""))
    ' This evaluates left to right as (PropInfo Is Nothing) = False, which means the property was
    ' found.
    If PropInfo Is Nothing = False Then
     ' GetValue runs the getter. While IsAffected is True, the
     ' NoCurrentMProductSaleInformationException therefore arrives wrapped in a
     ' TargetInvocationException. The original key, spaces included, receives the value.
     PropertyTable(fieldname) = PropInfo.GetValue(Me, Nothing)
    Else
     ' An unknown name stops the loop with PropertyNotFoundException, which carries the space-free
     ' name and the type name. Entries already filled keep their new values.
     Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(fieldname, " ", "") & " in type mProductsaleinformation", Replace(fieldname, " ", ""), "mProductsaleinformation")
    End If
   Next
  Catch ex As Exception
   ' Rethrows whatever was caught, including the PropertyNotFoundException raised just above.
   Throw ex
  End Try
 End Sub



#End Region

End Class
