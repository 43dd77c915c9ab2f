' Loads one row of the Tax table into typed fields and exposes them as properties that record each
' change for a later write. A row comes in through SetFieldValuesToFieldMembers, which copies each
' non-null column of a data reader into its m_ field. The getters return those fields. Each setter
' updates its field, adds the column name to DirtyFields and stores the value in AssignmentParams
' under an "@param_" name. SetProperties and GetProperties do the same in bulk through a Hashtable
' keyed by column name, with spaces removed. Every getter and setter throws NoCurrentTaxException
' while the inherited IsAffected flag is True, and each setter refuses a column that already has
' an entry in ExpressionParams.
Imports System
Imports Fennoren
Imports System.Collections
Imports System.Data
Imports System.Reflection

''' <summary>
''' The class is MustInherit and both constructors are Protected, so an instance only exists as a
''' derived class.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericTax
    Inherits Fennoren.GenericWrapper

#Region "Constructors"


    ''' <summary>
    ''' The connection and the optional transaction are passed to GenericWrapper unchanged, and
    ''' Transaction defaults to Nothing. Table is set to "Tax" only after the base constructor has
    ''' returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(CType(Connection, IDbConnection), CType(Transaction, IDbTransaction))
        Me.Table = "Tax"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired are handed straight to the base constructor, and IsLockRequired
    ''' defaults to False. As in the other constructor, Table becomes "Tax" after the base call.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDBTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, CType(Connection, IDbConnection), CType(Transaction, IDBTransaction), IsLockRequired)
        Me.Table = "Tax"
    End Sub

#End Region

#Region "Set Values To Field Members from DataReader"

    ''' <summary>
    ''' Each column is found by name through GetOrdinal, so the column order of the query does not
    ''' matter. All 16 column names must be present in the reader, because GetOrdinal raises an
    ''' exception for a name it does not know. A DBNull column is skipped and its field keeps what
    ''' it held before, which for a new object is 0, False, Nothing or DateTime.MinValue. Fields are
    ''' assigned directly, so a load adds nothing to DirtyFields or AssignmentParams.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try


            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxcode")) Then
                ' CType converts the boxed value by Visual Basic rules. A column of another
                ' numeric type still loads, but a value outside the Integer range throws
                ' OverflowException.
                M_Taxcode = CType(Reader.GetValue(Reader.GetOrdinal("Taxcode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then
                M_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Centralsalestax")) Then
                ' The column value is converted to a binary Double. For example, a decimal 0.1 in
                ' the column comes back as the nearest Double rather than exactly 0.1.
                M_Centralsalestax = CType(Reader.GetValue(Reader.GetOrdinal("Centralsalestax")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Localsalestax")) Then
                M_Localsalestax = CType(Reader.GetValue(Reader.GetOrdinal("Localsalestax")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Surcharge")) Then
                M_Surcharge = CType(Reader.GetValue(Reader.GetOrdinal("Surcharge")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxonmrp")) Then
                M_Taxonmrp = CType(Reader.GetValue(Reader.GetOrdinal("Taxonmrp")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("InActive")) Then
                ' If the column holds a number rather than a bit, CType maps 0 to False and any
                ' other value to True.
                M_InActive = CType(Reader.GetValue(Reader.GetOrdinal("InActive")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Mrpinclusive")) Then
                M_Mrpinclusive = CType(Reader.GetValue(Reader.GetOrdinal("Mrpinclusive")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                M_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                M_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                M_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                M_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxmode")) Then
                ' Taxmode is held as a Byte. A stored value of 300, or any value below 0, throws
                ' OverflowException here and the load stops.
                M_Taxmode = CType(Reader.GetValue(Reader.GetOrdinal("Taxmode")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                M_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxApplicable")) Then
                M_TaxApplicable = CType(Reader.GetValue(Reader.GetOrdinal("TaxApplicable")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CommodityCode")) Then
                M_CommodityCode = CType(Reader.GetValue(Reader.GetOrdinal("CommodityCode")), String)
            End If


        Catch ex As Exception
            ' Columns are copied in the order above. If one conversion fails, the fields before it
            ' keep their new values, the fields after it keep their old ones, and the exception
            ' reaches the caller.
            Throw ex
        End Try
    End Sub

#End Region

#Region "Property Explorer"

    ''' <summary>
    ''' Works like calling the setters for every key in the table, with three differences. It does
    ''' not check IsAffected or ExpressionParams, and it leaves the m_ fields unchanged, so the
    ''' getters keep returning the loaded values while the new ones wait in AssignmentParams. Keys
    ''' are not checked against the known columns, so an unknown name is recorded as it stands.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim item As String
        Try
            For Each item In PropertyTable.Keys
                ' The DirtyFields key and the parameter name both drop any spaces. For
                ' example, the key "Tax code" gives DirtyFields("Taxcode") and
                ' AssignmentParams("@param_Taxcode").
                DirtyFields(Replace(item.ToString, " ", "")) = "" & Replace(item.ToString, " ", "") & ""
                ' Two keys that collapse to the same name, such as "Tax code" and "Taxcode", write
                ' the same entry. The one enumerated last wins, and Hashtable enumeration order is
                ' not defined.
                AssignmentParams("@param_" + Replace(item.ToString, " ", "")) = PropertyTable(item)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The caller's table lists the wanted properties as keys, and each value is overwritten with
    ''' that property's current value. Because each read goes through a public getter, a True
    ''' IsAffected surfaces as NoCurrentTaxException. Reflection wraps that exception in a
    ''' TargetInvocationException.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim stringCurrentItem As String
        Dim Pinfo As PropertyInfo
        Dim thisType As Type
        Dim hashTemp As New Hashtable
        Try
            thisType = Me.GetType
            ' The keys are copied into hashTemp first. Assigning PropertyTable(key) while
            ' enumerating PropertyTable.Keys changes the Hashtable's version, and its enumerator
            ' would then throw InvalidOperationException.
            For Each stringCurrentItem In PropertyTable.Keys
                hashTemp.Add(stringCurrentItem, PropertyTable(stringCurrentItem))
            Next
            For Each stringCurrentItem In hashTemp.Keys
                ' Spaces are removed before the lookup, and GetProperty matches case-sensitively
                ' against the runtime type, so properties of a derived class can be found as well.
                ' For example, "Local sales tax" becomes Localsalestax and matches, while "local
                ' sales tax" becomes localsalestax and does not.
                Pinfo = thisType.GetProperty(Replace(stringCurrentItem, " ", ""))
                If Not Pinfo Is Nothing Then
                    ' Nothing is passed as the index arguments because these properties take none.
                    ' Value types come back boxed; for example, Taxmode yields a boxed Byte.
                    PropertyTable(stringCurrentItem) = Pinfo.GetValue(CType(Me, Object), Nothing)
                Else
                    ' The loop stops at the first name with no matching property. Entries handled
                    ' earlier in the loop already hold their new values, and which entries those
                    ' are depends on Hashtable order.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(stringCurrentItem, " ", "") + " in type Tax", Replace(stringCurrentItem, " ", ""), "Tax")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region


#Region "MemberVariables"

    ''' <Summary>
    ''' Private member variable for Taxcode
    ''' </Summary>
    Private m_Taxcode As Integer

    ''' <Summary>
    ''' Private member variable for Description
    ''' </Summary>
    Private m_Description As String

    ''' <Summary>
    ''' Private member variable for Centralsalestax
    ''' </Summary>
    Private m_Centralsalestax As Double

    ''' <Summary>
    ''' Private member variable for Localsalestax
    ''' </Summary>
    Private m_Localsalestax As Double

    ''' <Summary>
    ''' Private member variable for Surcharge
    ''' </Summary>
    Private m_Surcharge As Double

    ''' <Summary>
    ''' Private member variable for Taxonmrp
    ''' </Summary>
    Private m_Taxonmrp As Double

    ''' <Summary>
    ''' Private member variable for InActive
    ''' </Summary>
    Private m_InActive As Boolean

    ''' <Summary>
    ''' Private member variable for Mrpinclusive
    ''' </Summary>
    Private m_Mrpinclusive As Boolean

    ''' <Summary>
    ''' Private member variable for CreationDate
    ''' </Summary>
    Private m_CreationDate As DateTime

    ''' <Summary>
    ''' Private member variable for ModifiedDate
    ''' </Summary>
    Private m_ModifiedDate As DateTime

    ''' <Summary>
    ''' Private member variable for CreatedbyUser
    ''' </Summary>
    Private m_CreatedbyUser As String

    ''' <Summary>
    ''' Private member variable for ModifiedbyUser
    ''' </Summary>
    Private m_ModifiedbyUser As String

    ''' <Summary>
    ''' Private member variable for Taxmode
    ''' </Summary>
    Private m_Taxmode As Byte

    ''' <Summary>
    ''' Private member variable for OldCode
    ''' </Summary>
    Private m_OldCode As String

    ''' <Summary>
    ''' Private member variable for TaxApplicable
    ''' </Summary>
    Private m_TaxApplicable As Integer

    ''' <Summary>
    ''' Private member variable for CommodityCode
    ''' </Summary>
    Private m_CommodityCode As String


#End Region

#Region "Properties"

    ''' <Summary>
    ''' Public Property for Taxcode
    ''' </Summary>
    Public Property Taxcode() As Integer
        Get
            ' Each getter returns its field only while IsAffected is False. When it is True, every
            ' read throws NoCurrentTaxException, and GetProperties reads through these getters
            ' too.
            If Not IsAffected Then
                Return m_Taxcode
            Else
                Throw New NoCurrentTaxException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The ExpressionParams check stops a column from carrying both an expression and a
            ' plain value. For example, if "@param_Taxcode" is already there, setting Taxcode = 5
            ' throws ExpressionFoundException("Taxcode"). In that case m_Taxcode, DirtyFields and
            ' AssignmentParams are all left unchanged.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Taxcode") Then
                    Throw New ExpressionFoundException("Taxcode")
                Else
                    m_Taxcode = Value
                    ' DirtyFields uses the column name as both key and value, so setting the same
                    ' property twice still leaves a single entry.
                    DirtyFields("Taxcode") = "Taxcode"
                    ' The key has the same "@param_" form that SetProperties builds. A setter call
                    ' therefore replaces a value stored by SetProperties for this column, and the
                    ' reverse also holds.
                    AssignmentParams("@param_Taxcode") = CType(Value, Object)
                End If
            Else
                Throw New NoCurrentTaxException
            End If
        End Set
    End Property

    ''' <Summary>
    ''' Public Property for Description
    ''' </Summary>
    Public Property Description() As String
        Get
            If Not IsAffected Then
                Return m_Description
            Else
                Throw New NoCurrentTaxException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New ExpressionFoundException("Description")
                Else
                    ' There is no check on the value. Nothing is stored as Nothing in both
                    ' m_Description and AssignmentParams, not as DBNull.Value.
                    m_Description = Value
                    DirtyFields("Description") = "Description"
                    AssignmentParams("@param_Description") = CType(Value, Object)
                End If
            Else
                Throw New NoCurrentTaxException
            End If
        End Set
    End Property

    ''' <Summary>
    ''' Public Property for Centralsalestax
    ''' </Summary>
    Public Property Centralsalestax() As Double
        Get
            If Not IsAffected Then
                Return m_Centralsalestax
            Else
                Throw New NoCurrentTaxException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Centralsalestax") Then
                    Throw New ExpressionFoundException("Centralsalestax")
                Else
                    ' The value is not range-checked, so negative numbers, infinity and NaN are
                    ' all stored and queued as given.
                    m_Centralsalestax = Value
                    DirtyFields("Centralsalestax") = "Centralsalestax"
                    AssignmentParams("@param_Centralsalestax") = CType(Value, Object)
                End If
            Else
                Throw New NoCurrentTaxException
            End If
        End Set
    End Property

    ''' <Summary>
    ''' Public Property for Localsalestax
    ''' </Summary>
    Public Property Localsalestax() As Double
        Get
            If Not IsAffected Then
                Return m_Localsalestax
            Else
                Throw New NoCurrentTaxException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Localsalestax") Then
                    Throw New ExpressionFoundException("Localsalestax")
                Else
                    m_Localsalestax = Value
                    DirtyFields("Localsalestax") = "Localsalestax"
                    AssignmentParams("@param_Localsalestax") = CType(Value, Object)
                End If
            Else
                Throw New NoCurrentTaxException
            End If
        End Set
    End Property

    ''' <Summary>
    ''' Public Property for Surcharge
    ''' </Summary>
    Public Property Surcharge() As Double
        Get
            If Not IsAffected Then
                Return m_Surcharge
            Else
                Throw New NoCurrentTaxException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Surcharge") Then
                    Throw New ExpressionFoundException("Surcharge")
                Else
                    m_Surcharge = Value
                    DirtyFields("Surcharge") = "Surcharge"
                    ' Surcharge follows the same pattern as the other Double columns. The value
                    ' stored here is the one a later write receives, whatever m_Surcharge held
                    ' after the last load.
                    AssignmentParams("@param_Surcharge") = CType(Value, Object)
                End If
            Else
                Throw New NoCurrentTaxException
            End If
        End Set
    End Property

    ''' <Summary>
    ''' Public Property for Taxonmrp
    ''' </Summary>
    Public Property Taxonmrp() As Double
        Get
            If Not IsAffected Then
                Return m_Taxonmrp
            Else
                Throw New NoCurrentTaxException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Taxonmrp") Then
                    Throw New ExpressionFoundException("Taxonmrp")
                Else
                    m_Taxonmrp = Value
                    DirtyFields("Taxonmrp") = "Taxonmrp"
                    AssignmentParams("@param_Taxonmrp") = CType(Value, Object)
                End If
            Else
                Throw New NoCurrentTaxException
            End If
        End Set
    End Property

    ''' <Summary>
    ''' Public Property for InActive
    ''' </Summary>
    Public Property InActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_InActive
            Else
                Throw New NoCurrentTaxException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InActive") Then
                    Throw New ExpressionFoundException("InActive")
                Else
                    m_InActive = Value
                    DirtyFields("InActive") = "InActive"
                    ' The Boolean is boxed as it is, so the parameter receives True or False
                    ' rather than the 0 or 1 that a numeric column may hold on load.
                    AssignmentParams("@param_InActive") = CType(Value, Object)
                End If
            Else
                Throw New NoCurrentTaxException
            End If
        End Set
    End Property

    ''' <Summary>
    ''' Public Property for Mrpinclusive
    ''' </Summary>
    Public Property Mrpinclusive() As Boolean
        Get
            If Not IsAffected Then
                Return m_Mrpinclusive
            Else
                Throw New NoCurrentTaxException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Mrpinclusive") Then
                    Throw New ExpressionFoundException("Mrpinclusive")
                Else
                    m_Mrpinclusive = Value
                    DirtyFields("Mrpinclusive") = "Mrpinclusive"
                    AssignmentParams("@param_Mrpinclusive") = CType(Value, Object)
                End If
            Else
                Throw New NoCurrentTaxException
            End If
        End Set
    End Property

    ''' <Summary>
    ''' Public Property for CreationDate
    ''' </Summary>
    Public Property CreationDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentTaxException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    ' Any DateTime is accepted, including DateTime.MinValue, and the value is not
                    ' compared with ModifiedDate.
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = CType(Value, Object)
                End If
            Else
                Throw New NoCurrentTaxException
            End If
        End Set
    End Property

    ''' <Summary>
    ''' Public Property for ModifiedDate
    ''' </Summary>
    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentTaxException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = CType(Value, Object)
                End If
            Else
                Throw New NoCurrentTaxException
            End If
        End Set
    End Property

    ''' <Summary>
    ''' Public Property for CreatedbyUser
    ''' </Summary>
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentTaxException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    ' Setting CreatedbyUser marks it dirty like any other column. If a caller
                    ' changes only other fields, the loaded value is not placed in
                    ' AssignmentParams.
                    m_CreatedbyUser = Value
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams("@param_CreatedbyUser") = CType(Value, Object)
                End If
            Else
                Throw New NoCurrentTaxException
            End If
        End Set
    End Property

    ''' <Summary>
    ''' Public Property for ModifiedbyUser
    ''' </Summary>
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentTaxException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams("@param_ModifiedbyUser") = CType(Value, Object)
                End If
            Else
                Throw New NoCurrentTaxException
            End If
        End Set
    End Property

    ''' <Summary>
    ''' Public Property for Taxmode
    ''' </Summary>
    Public Property Taxmode() As Byte
        Get
            If Not IsAffected Then
                Return m_Taxmode
            Else
                Throw New NoCurrentTaxException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Taxmode") Then
                    Throw New ExpressionFoundException("Taxmode")
                Else
                    ' The Byte parameter limits the value to 0 through 255, the same range that
                    ' the load conversion enforces.
                    m_Taxmode = Value
                    DirtyFields("Taxmode") = "Taxmode"
                    AssignmentParams("@param_Taxmode") = CType(Value, Object)
                End If
            Else
                Throw New NoCurrentTaxException
            End If
        End Set
    End Property

    ''' <Summary>
    ''' Public Property for OldCode
    ''' </Summary>
    Public Property OldCode() As String
        Get
            If Not IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentTaxException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New ExpressionFoundException("OldCode")
                Else
                    m_OldCode = Value
                    DirtyFields("OldCode") = "OldCode"
                    AssignmentParams("@param_OldCode") = CType(Value, Object)
                End If
            Else
                Throw New NoCurrentTaxException
            End If
        End Set
    End Property

    ''' <Summary>
    ''' Public Property for TaxApplicable
    ''' </Summary>
    Public Property TaxApplicable() As Integer
        Get
            If Not IsAffected Then
                Return m_TaxApplicable
            Else
                Throw New NoCurrentTaxException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxApplicable") Then
                    Throw New ExpressionFoundException("TaxApplicable")
                Else
                    ' TaxApplicable is a plain Integer with no range check. Its value is stored
                    ' and queued under "@param_TaxApplicable" exactly as passed.
                    m_TaxApplicable = Value
                    DirtyFields("TaxApplicable") = "TaxApplicable"
                    AssignmentParams("@param_TaxApplicable") = CType(Value, Object)
                End If
            Else
                Throw New NoCurrentTaxException
            End If
        End Set
    End Property

    ''' <Summary>
    ''' Public Property for CommodityCode
    ''' </Summary>
    Public Property CommodityCode() As String
        Get
            If Not IsAffected Then
                Return m_CommodityCode
            Else
                Throw New NoCurrentTaxException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CommodityCode") Then
                    Throw New ExpressionFoundException("CommodityCode")
                Else
                    ' CommodityCode is the last of the 16 columns read on load. As with the other
                    ' String setters, an empty string and Nothing are stored as two distinct
                    ' values.
                    m_CommodityCode = Value
                    DirtyFields("CommodityCode") = "CommodityCode"
                    AssignmentParams("@param_CommodityCode") = CType(Value, Object)
                End If
            Else
                Throw New NoCurrentTaxException
            End If
        End Set
    End Property

#End Region

End Class
