' Maps one row of the "Tax" table onto an object whose typed properties wrap private backing
' fields. Values come in from a positioned IDataReader through SetFieldValuesToFieldMembers, or
' from callers through the property setters and SetProperties. Each change is recorded in the
' shared DirtyFields and AssignmentParams collections, which setters key as "@param_" plus the
' column name. Every property getter and setter first checks MyBase.IsAffected and throws
' NoCurrentTaxException while it is True. GetProperties reads current values back out by
' reflection, matching names with spaces removed.
Imports System.Reflection

''' <summary>
''' Declared MustInherit, so only a subclass can be created, through one of the two protected
''' constructors. GetProperties reflects over the runtime type, so a subclass's own public
''' properties can be read by name as well.
''' </summary>
<Serializable()> Public MustInherit Class GenericTax
    Inherits Fennoren.GenericWrapper

#Region "Column - Local Field Declarations"
    ''' <summary>
    ''' Backing fields change only through a property setter or a reader load. A field whose column
    ''' comes back as DBNull and is never set keeps its type default: 0, Nothing, False or
    ''' Date.MinValue. SetProperties does not touch these fields, so getters keep returning the
    ''' older values after it runs.
    ''' </summary>
    Private m_Taxcode As Integer
    Private m_Description As String
    Private m_Centralsalestax As Double
    Private m_Localsalestax As Double
    Private m_Surcharge As Double
    Private m_Taxonmrp As Double
    Private m_InActive As Boolean
    Private m_Mrpinclusive As Boolean
    Private m_CreationDate As Date
    Private m_ModifiedDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_Taxmode As Byte
    Private m_OldCode As String
    Private m_TaxApplicable As Integer
    Private m_CommodityCode As String
    Private m_CESS As Double
    Private m_FAValueAt As Integer
    Private m_SurchargeOnTCS As Double
    Private m_ServiceTax As Double
    Private m_EffectiveTaxPercentage As Double
#End Region

#Region "Column - Public Property Declarations"
    Public Property Taxcode() As Integer
        Get
            If Not MyBase.IsAffected Then
                Return (m_Taxcode)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not MyBase.IsAffected Then
                ' Once ExpressionParams holds "@param_Taxcode", a plain value can no longer be
                ' assigned through this property. Nothing is changed before the throw.
                ' SetProperties does not make this check.
                If ExpressionParams.ContainsKey("@param_Taxcode") Then
                    Throw New Fennoren.ExpressionFoundException("Taxcode")
                Else
                    m_Taxcode = Value
                    ' Item assignment adds the key or overwrites it, so setting the same property
                    ' twice leaves one DirtyFields entry, and the later value wins in
                    ' AssignmentParams.
                    DirtyFields.Item("Taxcode") = "Taxcode"
                    AssignmentParams.Item("@param_Taxcode") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Accepts Nothing and any length. The string is stored and recorded unchanged, with no
    ''' trimming or validation.
    ''' </summary>
    Public Property Description() As String
        Get
            If Not MyBase.IsAffected Then
                Return (m_Description)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New Fennoren.ExpressionFoundException("Description")
                Else
                    m_Description = Value
                    DirtyFields.Item("Description") = "Description"
                    AssignmentParams.Item("@param_Description") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The rate-style Double properties accept any Double, including negative values and NaN. No
    ''' range is enforced here.
    ''' </summary>
    Public Property Centralsalestax() As Double
        Get
            If Not MyBase.IsAffected Then
                Return (m_Centralsalestax)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Centralsalestax") Then
                    Throw New Fennoren.ExpressionFoundException("Centralsalestax")
                Else
                    m_Centralsalestax = Value
                    DirtyFields.Item("Centralsalestax") = "Centralsalestax"
                    AssignmentParams.Item("@param_Centralsalestax") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    Public Property Localsalestax() As Double
        Get
            If Not MyBase.IsAffected Then
                Return (m_Localsalestax)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Localsalestax") Then
                    Throw New Fennoren.ExpressionFoundException("Localsalestax")
                Else
                    m_Localsalestax = Value
                    DirtyFields.Item("Localsalestax") = "Localsalestax"
                    AssignmentParams.Item("@param_Localsalestax") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    Public Property Surcharge() As Double
        Get
            If Not MyBase.IsAffected Then
                Return (m_Surcharge)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Surcharge") Then
                    Throw New Fennoren.ExpressionFoundException("Surcharge")
                Else
                    m_Surcharge = Value
                    DirtyFields.Item("Surcharge") = "Surcharge"
                    AssignmentParams.Item("@param_Surcharge") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    Public Property Taxonmrp() As Double
        Get
            If Not MyBase.IsAffected Then
                Return (m_Taxonmrp)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Taxonmrp") Then
                    Throw New Fennoren.ExpressionFoundException("Taxonmrp")
                Else
                    m_Taxonmrp = Value
                    DirtyFields.Item("Taxonmrp") = "Taxonmrp"
                    AssignmentParams.Item("@param_Taxonmrp") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Booleans default to False until a reader row or a setter supplies a value.
    ''' </summary>
    Public Property InActive() As Boolean
        Get
            If Not MyBase.IsAffected Then
                Return (m_InActive)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_InActive") Then
                    Throw New Fennoren.ExpressionFoundException("InActive")
                Else
                    m_InActive = Value
                    DirtyFields.Item("InActive") = "InActive"
                    AssignmentParams.Item("@param_InActive") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    Public Property Mrpinclusive() As Boolean
        Get
            If Not MyBase.IsAffected Then
                Return (m_Mrpinclusive)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Mrpinclusive") Then
                    Throw New Fennoren.ExpressionFoundException("Mrpinclusive")
                Else
                    m_Mrpinclusive = Value
                    DirtyFields.Item("Mrpinclusive") = "Mrpinclusive"
                    AssignmentParams.Item("@param_Mrpinclusive") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Until loaded or set, this holds Date.MinValue, which is also what gets recorded if a caller
    ''' assigns the default date.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If Not MyBase.IsAffected Then
                Return (m_CreationDate)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New Fennoren.ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields.Item("CreationDate") = "CreationDate"
                    AssignmentParams.Item("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    Public Property ModifiedDate() As Date
        Get
            If Not MyBase.IsAffected Then
                Return (m_ModifiedDate)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    AssignmentParams.Item("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    Public Property CreatedbyUser() As String
        Get
            If Not MyBase.IsAffected Then
                Return (m_CreatedbyUser)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams.Item("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If Not MyBase.IsAffected Then
                Return (m_ModifiedbyUser)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams.Item("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte limits the value to 0 through 255 at compile time for callers. A reader value outside
    ''' that range fails in SetFieldValuesToFieldMembers instead.
    ''' </summary>
    Public Property Taxmode() As Byte
        Get
            If Not MyBase.IsAffected Then
                Return (m_Taxmode)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Taxmode") Then
                    Throw New Fennoren.ExpressionFoundException("Taxmode")
                Else
                    m_Taxmode = Value
                    DirtyFields.Item("Taxmode") = "Taxmode"
                    AssignmentParams.Item("@param_Taxmode") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    Public Property OldCode() As String
        Get
            If Not MyBase.IsAffected Then
                Return (m_OldCode)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New Fennoren.ExpressionFoundException("OldCode")
                Else
                    m_OldCode = Value
                    DirtyFields.Item("OldCode") = "OldCode"
                    AssignmentParams.Item("@param_OldCode") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stored as a plain Integer. The meaning of individual values is not checked here.
    ''' </summary>
    Public Property TaxApplicable() As Integer
        Get
            If Not MyBase.IsAffected Then
                Return (m_TaxApplicable)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxApplicable") Then
                    Throw New Fennoren.ExpressionFoundException("TaxApplicable")
                Else
                    m_TaxApplicable = Value
                    DirtyFields.Item("TaxApplicable") = "TaxApplicable"
                    AssignmentParams.Item("@param_TaxApplicable") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    Public Property CommodityCode() As String
        Get
            If Not MyBase.IsAffected Then
                Return (m_CommodityCode)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CommodityCode") Then
                    Throw New Fennoren.ExpressionFoundException("CommodityCode")
                Else
                    m_CommodityCode = Value
                    DirtyFields.Item("CommodityCode") = "CommodityCode"
                    AssignmentParams.Item("@param_CommodityCode") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Follows the same guard, dirty-flag and parameter steps as the other Double properties.
    ''' </summary>
    Public Property CESS() As Double
        Get
            If Not MyBase.IsAffected Then
                Return (m_CESS)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CESS") Then
                    Throw New Fennoren.ExpressionFoundException("CESS")
                Else
                    m_CESS = Value
                    DirtyFields.Item("CESS") = "CESS"
                    AssignmentParams.Item("@param_CESS") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    Public Property FAValueAt() As Integer
        Get
            If Not MyBase.IsAffected Then
                Return (m_FAValueAt)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_FAValueAt") Then
                    Throw New Fennoren.ExpressionFoundException("FAValueAt")
                Else
                    m_FAValueAt = Value
                    DirtyFields.Item("FAValueAt") = "FAValueAt"
                    AssignmentParams.Item("@param_FAValueAt") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    Public Property SurchargeOnTCS() As Double
        Get
            If Not MyBase.IsAffected Then
                Return (m_SurchargeOnTCS)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SurchargeOnTCS") Then
                    Throw New Fennoren.ExpressionFoundException("SurchargeOnTCS")
                Else
                    m_SurchargeOnTCS = Value
                    DirtyFields.Item("SurchargeOnTCS") = "SurchargeOnTCS"
                    AssignmentParams.Item("@param_SurchargeOnTCS") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    Public Property ServiceTax() As Double
        Get
            If Not MyBase.IsAffected Then
                Return (m_ServiceTax)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ServiceTax") Then
                    Throw New Fennoren.ExpressionFoundException("ServiceTax")
                Else
                    m_ServiceTax = Value
                    DirtyFields.Item("ServiceTax") = "ServiceTax"
                    AssignmentParams.Item("@param_ServiceTax") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Kept as a separate stored column. No method here derives it from the other rate properties.
    ''' </summary>
    Public Property EffectiveTaxPercentage() As Double
        Get
            If Not MyBase.IsAffected Then
                Return (m_EffectiveTaxPercentage)
            Else
                Throw New NoCurrentTaxException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If ExpressionParams.ContainsKey("@param_EffectiveTaxPercentage") Then
                    Throw New Fennoren.ExpressionFoundException("EffectiveTaxPercentage")
                Else
                    m_EffectiveTaxPercentage = Value
                    DirtyFields.Item("EffectiveTaxPercentage") = "EffectiveTaxPercentage"
                    AssignmentParams.Item("@param_EffectiveTaxPercentage") = Value
                End If
            Else
                Throw New NoCurrentTaxException()
            End If
        End Set
    End Property
#End Region

#Region "Column - Constructors"
    ''' <summary>
    ''' Table is assigned only after the base constructor returns, so anything the base constructor
    ''' itself does runs before Table is "Tax".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "Tax"
    End Sub
    ''' <summary>
    ''' Passes Condition, the optional transaction and the IsLockRequired flag (default False)
    ''' unchanged to the base class, then names the table.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "Tax"
    End Sub
#End Region

#Region "Column - Field-Property Copiers"
    ''' <summary>
    ''' Expects the reader to be positioned on a row. Each column is found by name with GetOrdinal
    ''' and is copied only when it is not DBNull, so a null column leaves the field at its prior
    ''' value. Columns are copied in order, so on failure the fields read before the bad column keep
    ''' their new values. The reader is closed on any failure, but left open on success.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            ' For a new object with a NULL Taxcode, m_Taxcode stays 0.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxcode")) Then
                m_Taxcode = CInt(Reader.GetValue(Reader.GetOrdinal("Taxcode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then
                m_Description = CStr(Reader.GetValue(Reader.GetOrdinal("Description")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Centralsalestax")) Then
                m_Centralsalestax = CDbl(Reader.GetValue(Reader.GetOrdinal("Centralsalestax")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Localsalestax")) Then
                m_Localsalestax = CDbl(Reader.GetValue(Reader.GetOrdinal("Localsalestax")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Surcharge")) Then
                m_Surcharge = CDbl(Reader.GetValue(Reader.GetOrdinal("Surcharge")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxonmrp")) Then
                m_Taxonmrp = CDbl(Reader.GetValue(Reader.GetOrdinal("Taxonmrp")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InActive")) Then
                ' CBool turns a numeric 0 into False and any other number into True. A string such
                ' as "True" also converts.
                m_InActive = CBool(Reader.GetValue(Reader.GetOrdinal("InActive")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Mrpinclusive")) Then
                m_Mrpinclusive = CBool(Reader.GetValue(Reader.GetOrdinal("Mrpinclusive")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                ' CDate needs a value convertible to Date. A value that cannot be converted raises
                ' InvalidCastException, which the general Catch handles.
                m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxmode")) Then
                ' CByte raises OverflowException for values outside 0 to 255, for example 300.
                ' That lands in the general Catch below.
                m_Taxmode = CByte(Reader.GetValue(Reader.GetOrdinal("Taxmode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                m_OldCode = CStr(Reader.GetValue(Reader.GetOrdinal("OldCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxApplicable")) Then
                m_TaxApplicable = CInt(Reader.GetValue(Reader.GetOrdinal("TaxApplicable")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CommodityCode")) Then
                m_CommodityCode = CStr(Reader.GetValue(Reader.GetOrdinal("CommodityCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CESS")) Then
                m_CESS = CDbl(Reader.GetValue(Reader.GetOrdinal("CESS")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FAValueAt")) Then
                m_FAValueAt = CInt(Reader.GetValue(Reader.GetOrdinal("FAValueAt")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeOnTCS")) Then
                m_SurchargeOnTCS = CDbl(Reader.GetValue(Reader.GetOrdinal("SurchargeOnTCS")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ServiceTax")) Then
                m_ServiceTax = CDbl(Reader.GetValue(Reader.GetOrdinal("ServiceTax")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("EffectiveTaxPercentage")) Then
                m_EffectiveTaxPercentage = CDbl(Reader.GetValue(Reader.GetOrdinal("EffectiveTaxPercentage")))
            End If

        Catch exOOR As IndexOutOfRangeException
            ' Closing here means the caller's reader is unusable after any exception, so the
            ' caller must not try to read further rows from it.
            Reader.Close()
            ' A missing column name makes GetOrdinal raise IndexOutOfRangeException. That is
            ' rewrapped with the exception's message and the table name so the mapping mismatch is
            ' visible.
            Throw New ApplicationException("The Field " & exOOR.Message & " does not exist in table " & MyBase.Table)
        Catch ex As Exception
            Reader.Close()
            ' Other conversion or reader errors are passed on after the reader is closed. Throw ex
            ' restarts the stack trace at this line.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Records each Hashtable entry as a pending change without checking IsAffected,
    ''' ExpressionParams or whether a matching property exists, and without updating the backing
    ''' fields. Values are stored as given, with no type conversion. An empty table changes nothing.
    ''' A non-string key makes the CType cast fail.
    ''' </summary>
    Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim key As String
        Try
            Dim myEnumerator As IEnumerator = PropertyTable.Keys.GetEnumerator
            While myEnumerator.MoveNext
                key = CType(myEnumerator.Current, String)
                ' "" & name & "" yields just the space-stripped name, so the entry matches what
                ' the property setters write.
                DirtyFields.Item(Replace(key, " ", "")) = "" & Replace(key, " ", "") & ""
                ' The DirtyFields key and the parameter name both drop any spaces, so "Tax code"
                ' marks "Taxcode" dirty and fills "@param_Taxcode".
                AssignmentParams.Item("@param_" & Replace(key.ToString, " ", "")) = PropertyTable.Item(key)
            End While
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Fills the caller's Hashtable in place. Each key names a property, spaces ignored, and its
    ''' value is replaced with that property's current value, so the entries passed in act only as a
    ''' list of names. For example, a key "Tax code" looks up the Taxcode property and receives
    ''' m_Taxcode.
    ''' </summary>
    Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim key As String
        Dim MyPropInfo As PropertyInfo
        Dim RetTypeObj As Type
        Dim NewPropTable As New Hashtable
        Try
            ' Me.GetType gives the runtime subclass, so properties declared there are found too.
            RetTypeObj = Me.GetType
            ' The keys are copied into NewPropTable first. Writing to PropertyTable while
            ' enumerating its own Keys would invalidate the enumerator and throw
            ' InvalidOperationException.
            Dim myEnumerator As IEnumerator = PropertyTable.Keys.GetEnumerator
            While myEnumerator.MoveNext
                key = CType(myEnumerator.Current, String)
                ' Add cannot hit a duplicate here, because the keys come from another Hashtable
                ' and are already unique.
                NewPropTable.Add(key, PropertyTable.Item(key))
            End While
            myEnumerator = NewPropTable.Keys.GetEnumerator
            While myEnumerator.MoveNext
                key = CType(myEnumerator.Current, String)
                ' GetProperty matches public instance properties by exact, case-sensitive name, so
                ' "taxcode" is not found and takes the PropertyNotFoundException branch.
                MyPropInfo = RetTypeObj.GetProperty(Replace(key, " ", ""))
                If Not (MyPropInfo Is Nothing) Then
                    ' GetValue runs the property getter. If IsAffected is True, the getter's
                    ' NoCurrentTaxException arrives wrapped in a TargetInvocationException.
                    PropertyTable.Item(key) = MyPropInfo.GetValue(Me, Nothing)
                Else
                    ' Stops at the first unknown name. Keys processed earlier in the enumeration
                    ' already hold their new values, and the order of a Hashtable's keys is not
                    ' fixed.
                    Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type Tax", Replace(key, " ", ""), "Tax")
                End If
            End While
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
