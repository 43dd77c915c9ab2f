Option Explicit On
Option Strict On

#Region " Imports "

Imports System.Collections.Concurrent
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Reflection

Imports Fennoren

#End Region

#Region " MPendingSupplierDCHeader Generic Data Transfer Object "

''' <summary>
''' MustInherit with only Protected constructors, so an instance always comes from a derived class.
''' Both constructors set Table to "MPendingSupplierDCHeader" after the base constructor runs, and
''' IsAffected, ExpressionParams, DirtyFields and AssignmentParams are inherited from GenericWrapper
''' rather than declared here.
''' </summary>
<Serializable()>
Public MustInherit Class GenericMPendingSupplierDCHeader

    Inherits GenericWrapper

#Region " Declarations & Initializations "

    ''' <summary>
    ''' The backing fields are Private, so derived classes reach them only through the properties.
    ''' Only two paths write them: the setters, after the IsAffected and expression checks, and
    ''' SetFieldValuesToFieldMembers, which copies reader values straight in.
    ''' </summary>
    Private m_ID As Integer
    Private m_DCNumber As Integer
    ''' <summary>
    ''' DCDate and DCTime are separate Date fields, each loaded from its own column and set by its
    ''' own property. Neither is derived from the other, so a caller changing one must set the other
    ''' too if both should agree.
    ''' </summary>
    Private m_DCDate As Date
    Private m_DCTime As Date
    ''' <summary>
    ''' Like the other String fields, RefNumber starts as Nothing on a fresh object and stays
    ''' Nothing until a setter or a non-NULL column assigns it.
    ''' </summary>
    Private m_RefNumber As String
    Private m_SupplierCode As String
    Private m_TotalItems As Integer
    ''' <summary>
    ''' Quantities and amounts are held as Double, and nothing in this class rounds them before they
    ''' reach AssignmentParams or after they come back from the reader.
    ''' </summary>
    Private m_TotalQuantity As Double
    Private m_GrossAmt As Double
    Private m_TaxAmt As Double
    Private m_NetAmt As Double
    Private m_SeriesName As String
    Private m_SeriesTransID As Byte
    Private m_UserName As String
    ''' <summary>
    ''' TerminalNo and UserName are plain values with no range, length or format check here; any
    ''' Integer or String, including Nothing, is accepted by their setters.
    ''' </summary>
    Private m_TerminalNo As Integer
    Private m_TransactionValidity As Boolean
    Private m_ModifyNumber As Integer
    Private m_DCMode As Integer
    Private m_POGroupId As Integer

    Public Property ID() As Integer
        Get
            ' While IsAffected is True, every getter and setter throws
            ' NoCurrentMPendingSupplierDCHeaderException instead of using the held value.
            If Not IsAffected Then
                Return m_ID
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                ' A column already bound to an expression cannot also take a plain value. The
                ' check runs before anything changes, so a rejected set leaves the field,
                ' DirtyFields and AssignmentParams as they were.
                If ExpressionParams.ContainsKey("@param_ID") Then Throw New ExpressionFoundException("ID")
                m_ID = value
                ' DirtyFields is keyed and valued by the property name, so setting the same
                ' property again reuses one entry.
                DirtyFields("ID") = "ID"
                ' The parameter name must be "@param_" followed by the exact property name;
                ' SetProperties builds the same names from its keys, and the expression check
                ' uses the same key.
                AssignmentParams("@param_ID") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DCNumber is a plain Integer with no uniqueness or sequence rule enforced here; two instances
    ''' may hold the same number.
    ''' </summary>
    Public Property DCNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_DCNumber
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DCNumber") Then Throw New ExpressionFoundException("DCNumber")
                m_DCNumber = value
                DirtyFields("DCNumber") = "DCNumber"
                AssignmentParams("@param_DCNumber") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The whole Date, including any time part, is stored and passed to AssignmentParams unchanged;
    ''' the setter does not truncate it to midnight.
    ''' </summary>
    Public Property DCDate() As Date
        Get
            If Not IsAffected Then
                Return m_DCDate
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DCDate") Then Throw New ExpressionFoundException("DCDate")
                m_DCDate = value
                DirtyFields("DCDate") = "DCDate"
                AssignmentParams("@param_DCDate") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DCTime likewise keeps the full Date value it is given, date part included, so a caller
    ''' wanting only a time of day must supply it in that form.
    ''' </summary>
    Public Property DCTime() As Date
        Get
            If Not IsAffected Then
                Return m_DCTime
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DCTime") Then Throw New ExpressionFoundException("DCTime")
                m_DCTime = value
                DirtyFields("DCTime") = "DCTime"
                AssignmentParams("@param_DCTime") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

    Public Property RefNumber() As String
        Get
            If Not IsAffected Then
                Return m_RefNumber
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RefNumber") Then Throw New ExpressionFoundException("RefNumber")
                m_RefNumber = value
                DirtyFields("RefNumber") = "RefNumber"
                AssignmentParams("@param_RefNumber") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SupplierCode is stored exactly as given, with no trimming or case change, and the loader
    ''' likewise copies the column as it comes.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then Throw New ExpressionFoundException("SupplierCode")
                m_SupplierCode = value
                DirtyFields("SupplierCode") = "SupplierCode"
                AssignmentParams("@param_SupplierCode") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotalItems is not computed from any other field here; a caller that changes the item lines
    ''' must set it to match.
    ''' </summary>
    Public Property TotalItems() As Integer
        Get
            If Not IsAffected Then
                Return m_TotalItems
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalItems") Then Throw New ExpressionFoundException("TotalItems")
                m_TotalItems = value
                DirtyFields("TotalItems") = "TotalItems"
                AssignmentParams("@param_TotalItems") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotalQuantity is a Double, so a fractional quantity such as 2.5 is kept as it is.
    ''' </summary>
    Public Property TotalQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_TotalQuantity
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalQuantity") Then Throw New ExpressionFoundException("TotalQuantity")
                m_TotalQuantity = value
                DirtyFields("TotalQuantity") = "TotalQuantity"
                AssignmentParams("@param_TotalQuantity") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GrossAmt, TaxAmt and NetAmt are independent: setting GrossAmt = 100 and TaxAmt = 18 leaves
    ''' NetAmt at whatever it held before, because no setter recalculates another field.
    ''' </summary>
    Public Property GrossAmt() As Double
        Get
            If Not IsAffected Then
                Return m_GrossAmt
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrossAmt") Then Throw New ExpressionFoundException("GrossAmt")
                m_GrossAmt = value
                DirtyFields("GrossAmt") = "GrossAmt"
                AssignmentParams("@param_GrossAmt") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

    Public Property TaxAmt() As Double
        Get
            If Not IsAffected Then
                Return m_TaxAmt
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxAmt") Then Throw New ExpressionFoundException("TaxAmt")
                m_TaxAmt = value
                DirtyFields("TaxAmt") = "TaxAmt"
                AssignmentParams("@param_TaxAmt") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' NetAmt is set only by its own setter or the loader; it is never derived from GrossAmt and
    ''' TaxAmt within this class.
    ''' </summary>
    Public Property NetAmt() As Double
        Get
            If Not IsAffected Then
                Return m_NetAmt
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NetAmt") Then Throw New ExpressionFoundException("NetAmt")
                m_NetAmt = value
                DirtyFields("NetAmt") = "NetAmt"
                AssignmentParams("@param_NetAmt") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SeriesName and SeriesTransID are separate properties with no link checked between them; each
    ''' setter changes only its own field and entries.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Not IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
                m_SeriesName = value
                DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as a Byte, so only values 0 to 255 fit; the setter cannot accept anything wider.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If Not IsAffected Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then Throw New ExpressionFoundException("SeriesTransID")
                m_SeriesTransID = value
                DirtyFields("SeriesTransID") = "SeriesTransID"
                AssignmentParams("@param_SeriesTransID") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserName is a plain String with no length check here, so a value longer than its column can
    ''' be stored in the field without complaint.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then Throw New ExpressionFoundException("UserName")
                m_UserName = value
                DirtyFields("UserName") = "UserName"
                AssignmentParams("@param_UserName") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

    Public Property TerminalNo() As Integer
        Get
            If Not IsAffected Then
                Return m_TerminalNo
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TerminalNo") Then Throw New ExpressionFoundException("TerminalNo")
                m_TerminalNo = value
                DirtyFields("TerminalNo") = "TerminalNo"
                AssignmentParams("@param_TerminalNo") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The loader converts this column with CType to Boolean, so a numeric column value of 0 loads
    ''' as False and any other number as True.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then Throw New ExpressionFoundException("TransactionValidity")
                m_TransactionValidity = value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ModifyNumber is never incremented by this class; it changes only when the setter or the
    ''' loader assigns it.
    ''' </summary>
    Public Property ModifyNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_ModifyNumber
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifyNumber") Then Throw New ExpressionFoundException("ModifyNumber")
                m_ModifyNumber = value
                DirtyFields("ModifyNumber") = "ModifyNumber"
                AssignmentParams("@param_ModifyNumber") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DCMode is an unrestricted Integer; no set of allowed values is checked by this property.
    ''' </summary>
    Public Property DCMode() As Integer
        Get
            If Not IsAffected Then
                Return m_DCMode
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DCMode") Then Throw New ExpressionFoundException("DCMode")
                m_DCMode = value
                DirtyFields("DCMode") = "DCMode"
                AssignmentParams("@param_DCMode") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' POGroupId follows the same pattern as the other setters, and a value of 0 is stored and
    ''' recorded as dirty like any other.
    ''' </summary>
    Public Property POGroupId() As Integer
        Get
            If Not IsAffected Then
                Return m_POGroupId
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POGroupId") Then Throw New ExpressionFoundException("POGroupId")
                m_POGroupId = value
                DirtyFields("POGroupId") = "POGroupId"
                AssignmentParams("@param_POGroupId") = value
            Else
                Throw New NoCurrentMPendingSupplierDCHeaderException
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Binds the object to a connection and optional transaction; Table is assigned only after
    ''' the base constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        ' The base constructor must run first. Table is assigned only after it returns, so any
        ' value the base set for Table is replaced here.
        MyBase.New(Connection, Transaction)
        MyBase.Table = "MPendingSupplierDCHeader"

    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired are passed unchanged to the base constructor; Table is
    ''' again set afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        ' This overload forwards Condition and IsLockRequired unchanged; any loading they cause
        ' happens inside the base constructor, before Table is set on the next line.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "MPendingSupplierDCHeader"

    End Sub

#End Region

#Region " Generic Methods "

    ''' <summary>
    ''' Copies one row into the fields directly, bypassing the setters, so loaded values are not
    ''' marked dirty and IsAffected is not checked. Every listed column must be present in the
    ''' reader, or GetOrdinal throws.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        ' Each column is looked up by name with GetOrdinal twice, once for the NULL test and once
        ' for the read, so the reader needs a row on which these names resolve.
        Try

            ' A NULL column leaves its field unchanged: the previously held value, or the type
            ' default (0, Nothing, False or Date.MinValue) on a fresh object.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ID"))) Then m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
            ' The CType conversions go through the Visual Basic runtime, so a column whose value
            ' converts to Integer loads even if its stored type differs, and one that cannot
            ' convert throws.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DCNumber"))) Then m_DCNumber = CType(Reader.GetValue(Reader.GetOrdinal("DCNumber")), Integer)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DCDate"))) Then m_DCDate = CType(Reader.GetValue(Reader.GetOrdinal("DCDate")), Date)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DCTime"))) Then m_DCTime = CType(Reader.GetValue(Reader.GetOrdinal("DCTime")), Date)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("RefNumber"))) Then m_RefNumber = CType(Reader.GetValue(Reader.GetOrdinal("RefNumber")), String)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SupplierCode"))) Then m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TotalItems"))) Then m_TotalItems = CType(Reader.GetValue(Reader.GetOrdinal("TotalItems")), Integer)
            ' TotalQuantity and the three amount columns are converted to Double, so a decimal
            ' column value is widened and may lose digits beyond Double precision.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TotalQuantity"))) Then m_TotalQuantity = CType(Reader.GetValue(Reader.GetOrdinal("TotalQuantity")), Double)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("GrossAmt"))) Then m_GrossAmt = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmt")), Double)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TaxAmt"))) Then m_TaxAmt = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmt")), Double)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("NetAmt"))) Then m_NetAmt = CType(Reader.GetValue(Reader.GetOrdinal("NetAmt")), Double)
            ' The String columns take the value as returned; CType to String on a non-String value
            ' converts it with the runtime's rules.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SeriesName"))) Then m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            ' The Byte conversion throws for any stored value outside 0 to 255.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID"))) Then m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("UserName"))) Then m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TerminalNo"))) Then m_TerminalNo = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNo")), Integer)
            ' A failure on any column stops the remaining assignments, so fields listed earlier
            ' hold new values while later ones keep their old ones.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity"))) Then m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifyNumber"))) Then m_ModifyNumber = CType(Reader.GetValue(Reader.GetOrdinal("ModifyNumber")), Integer)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DCMode"))) Then m_DCMode = CType(Reader.GetValue(Reader.GetOrdinal("DCMode")), Integer)
            ' POGroupId is the last column read; after this line every non-NULL column has been
            ' copied, and DirtyFields and AssignmentParams are untouched by the load.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("POGroupId"))) Then m_POGroupId = CType(Reader.GetValue(Reader.GetOrdinal("POGroupId")), Integer)

        Catch Ex As Exception

            ' The catch rethrows the same exception object, so callers receive the original
            ' exception type, such as IndexOutOfRangeException from GetOrdinal or
            ' InvalidCastException from CType.
            Throw Ex

        End Try

    End Sub

    Public Sub SetProperties(ByVal PropertyTable As Hashtable)

        ' Keys are not checked against the properties, so an unknown key such as "Foo" still adds
        ' DirtyFields("Foo") and "@param_Foo". Values are stored as given, so a String "50" stays
        ' a String.
        Try

            ' Every key must be a String; any other key type makes the loop throw on
            ' conversion.
            For Each Key As String In PropertyTable.Keys

                ' DirtyFields and the parameter name both drop the key's spaces, so "Net Amt" gives
                ' DirtyFields("NetAmt") and "@param_NetAmt".
                DirtyFields(Strings.Replace(Key.ToString, " ", "")) = String.Concat("", Strings.Replace(Key.ToString, " ", ""), "")
                ' The parameter name is built the same way the setters name theirs, so a later
                ' setter call on the same property overwrites this entry rather than adding a
                ' second one.
                AssignmentParams("@param_" & Strings.Replace(Key.ToString, " ", "")) = PropertyTable(Key)

            Next

        Catch Ex As Exception

            ' As in the loader, the caught exception is rethrown unchanged; entries added for keys
            ' before the failure remain in DirtyFields and AssignmentParams.
            Throw Ex

        End Try

    End Sub

    ''' <summary>
    ''' Fills the caller's table in place: each key names a property, with spaces removed, and
    ''' its value is replaced by that property's current value. An empty table is returned
    ''' unchanged.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)

        ' NewTable is only a snapshot of the caller's keys and values; it is discarded when the
        ' method ends, and the caller's PropertyTable is the object that receives the results.
        Dim NewTable As New Hashtable
        Dim Key As String

        Dim myCurrentType As Type
        Dim myProperty As PropertyInfo

        Try

            ' GetType returns the runtime type, so when this is a derived class, properties
            ' declared only in that class are found as well as the ones above.
            myCurrentType = Me.GetType

            ' The keys are copied into NewTable first because assigning PropertyTable(Key)
            ' while enumerating PropertyTable.Keys would invalidate the Hashtable enumerator
            ' and throw.
            For Each Key In PropertyTable.Keys

                ' Hashtable keys are already unique, so Add cannot hit a duplicate here; the old
                ' values copied along with them are never used again.
                NewTable.Add(Key, PropertyTable(Key))

            Next

            ' Enumerating NewTable while writing into PropertyTable lets every key be overwritten
            ' without touching the collection being enumerated.
            For Each Key In NewTable.Keys

                ' Lookup is by exact, case-sensitive name on the runtime type, so a key "Net
                ' Amt" finds NetAmt and a derived class's public properties are found too.
                myProperty = myCurrentType.GetProperty(Strings.Replace(Key, " ", ""))

                ' GetProperty returns Nothing when no public property has that name, and that case
                ' is turned into a PropertyNotFoundException that carries the spaceless name and
                ' the table name.
                If Not myProperty Is Nothing Then

                    ' The value is read through the property getter, so an IsAffected instance
                    ' fails here, with the getter's exception wrapped by reflection.
                    PropertyTable(Key) = myProperty.GetValue(Me, Nothing)

                Else

                    ' The first unknown key stops the loop, and keys handled before it have
                    ' already been overwritten in PropertyTable.
                    Throw New PropertyNotFoundException("Property Not Found : " & Strings.Replace(Key, " ", "") & " in type MPendingSupplierDCHeader", Strings.Replace(Key, " ", ""), "MPendingSupplierDCHeader")

                End If

            Next

        Catch Ex As Exception

            ' The exception is rethrown unchanged, whether it is the PropertyNotFoundException
            ' above or one raised by reflection from a getter, and PropertyTable keeps any values
            ' already written.
            Throw Ex

        End Try

    End Sub

#End Region

End Class

#End Region
