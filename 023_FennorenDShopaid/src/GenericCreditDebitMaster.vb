' Holds one CreditDebitMaster row as typed fields and tracks which columns have been changed and
' to what value. SetFieldValuesToFieldMembers copies the non-null columns of a data reader
' straight into the m_ fields, and this marks nothing as dirty. Each property setter, and
' SetProperties for a whole Hashtable, records the column name in DirtyFields and the value in
' AssignmentParams under "@param_" plus that name; both collections are inherited from
' GenericWrapper. While IsAffected is true, getters and setters throw
' NoCurrentCreditDebitMasterException. GetProperties reads values back by name through reflection.
Imports System
Imports System.Data
Imports System.Reflection

''' <summary>
''' The Serializable attribute includes the m_ fields below when an instance is serialized. Because
''' the class is MustInherit and both constructors are Protected, an instance can only be created
''' through a concrete subclass.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCreditDebitMaster
    Inherits GenericWrapper
#Region "Members"

    ''' <summary>
    ''' Each "= Nothing" gives the type's default: 0 for Integer, False for Boolean, 0.0 for Double,
    ''' Date.MinValue for Date and a null reference for String. A field keeps this default when the
    ''' matching column is DBNull at load time, unless an earlier load already filled it.
    ''' </summary>
    Dim m_CreditDebitId As Integer = Nothing
    Dim m_Narration As String = Nothing
    Dim m_AccountType As String = Nothing
    ''' <summary>
    ''' After a load in which CreationDate was DBNull, the property returns Date.MinValue rather
    ''' than throwing or returning a nullable value.
    ''' </summary>
    Dim m_CreationDate As Date = Nothing
    Dim m_ModifiedDate As Date = Nothing
    Dim m_CreatedByUser As String = Nothing
    Dim m_ModifiedByUser As String = Nothing
    ''' <summary>
    ''' As a plain Boolean, False cannot tell a DBNull isActive column apart from a stored false.
    ''' </summary>
    Dim m_isActive As Boolean = Nothing
    Dim m_Mode As String = Nothing
    Dim m_ModifyinTransaction As Boolean = Nothing
    Dim m_AffectSales As Boolean = Nothing
    Dim m_DefaultTaxCodeforSales As Integer = Nothing
    Dim m_AffectPurchase As Boolean = Nothing
    Dim m_DefaultTaxCodeforPurchase As Integer = Nothing
    Dim m_ChargeType As Integer = Nothing
    ''' <summary>
    ''' The only floating-point member; the load step fills it with CType(..., Double) from whatever
    ''' numeric type the reader returns.
    ''' </summary>
    Dim m_ChargeValue As Double = Nothing
    Dim m_ValueComputation As Integer = Nothing
    Dim m_AffectItemCost As Boolean = Nothing
    Dim m_CostCalculation As Integer = Nothing
#End Region

#Region "Properties"

    ''' <summary>
    ''' Every property below follows this same pattern: reads and writes are refused while
    ''' IsAffected is true, and a write stores the value locally and also queues it under the
    ''' column's name.
    ''' </summary>
    Public Property CreditDebitId() As Integer
        Get
            ' While IsAffected is true, even reading a value already in memory fails with
            ' NoCurrentCreditDebitMasterException.
            If Not Me.IsAffected Then
                Return m_CreditDebitId
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' A name already held in ExpressionParams blocks a plain assignment. This setter
                ' therefore never leaves one column with both an ExpressionParams entry and an
                ' AssignmentParams entry.
                If Me.ExpressionParams.ContainsKey("@param_CreditDebitId") Then
                    Throw New Fennoren.ExpressionFoundException("CreditDebitId")
                Else
                    ' The field is updated first, so the getter returns the new value at once. The
                    ' two indexer writes then reuse the same keys on every call, so setting
                    ' CreditDebitId twice leaves one dirty entry holding the latest value.
                    m_CreditDebitId = Value
                    Me.DirtyFields("CreditDebitId") = "CreditDebitId"
                    Me.AssignmentParams("@param_CreditDebitId") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property

    Public Property Narration() As String
        Get
            If Not Me.IsAffected Then
                Return m_Narration
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Narration") Then
                    Throw New Fennoren.ExpressionFoundException("Narration")
                Else
                    m_Narration = Value
                    Me.DirtyFields("Narration") = "Narration"
                    Me.AssignmentParams("@param_Narration") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property

    Public Property AccountType() As String
        Get
            If Not Me.IsAffected Then
                Return m_AccountType
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AccountType") Then
                    Throw New Fennoren.ExpressionFoundException("AccountType")
                Else
                    m_AccountType = Value
                    Me.DirtyFields("AccountType") = "AccountType"
                    Me.AssignmentParams("@param_AccountType") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property

    Public Property CreationDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New Fennoren.ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    Me.DirtyFields("CreationDate") = "CreationDate"
                    Me.AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The class never fills ModifiedDate by itself; it changes only through this setter,
    ''' SetProperties or a reload.
    ''' </summary>
    Public Property ModifiedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                    Me.AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The same guarded pattern; a null user name is stored as Nothing, just as a DBNull column
    ''' leaves m_CreatedByUser at Nothing.
    ''' </summary>
    Public Property CreatedByUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_CreatedByUser
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedByUser") Then
                    Throw New Fennoren.ExpressionFoundException("CreatedByUser")
                Else
                    m_CreatedByUser = Value
                    Me.DirtyFields("CreatedByUser") = "CreatedByUser"
                    Me.AssignmentParams("@param_CreatedByUser") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property

    Public Property ModifiedByUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedByUser
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedByUser") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedByUser")
                Else
                    m_ModifiedByUser = Value
                    Me.DirtyFields("ModifiedByUser") = "ModifiedByUser"
                    Me.AssignmentParams("@param_ModifiedByUser") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The name starts with a lower-case "i". GetProperties looks names up with Type.GetProperty,
    ''' which is case-sensitive, so a caller's key must be spelled "isActive" exactly.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New Fennoren.ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    Me.DirtyFields("isActive") = "isActive"
                    Me.AssignmentParams("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any string, including Nothing, is accepted as Mode; the setter checks no allowed values.
    ''' </summary>
    Public Property Mode() As String
        Get
            If Not Me.IsAffected Then
                Return m_Mode
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Mode") Then
                    Throw New Fennoren.ExpressionFoundException("Mode")
                Else
                    m_Mode = Value
                    Me.DirtyFields("Mode") = "Mode"
                    Me.AssignmentParams("@param_Mode") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property

    Public Property ModifyinTransaction() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_ModifyinTransaction
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifyinTransaction") Then
                    Throw New Fennoren.ExpressionFoundException("ModifyinTransaction")
                Else
                    m_ModifyinTransaction = Value
                    Me.DirtyFields("ModifyinTransaction") = "ModifyinTransaction"
                    Me.AssignmentParams("@param_ModifyinTransaction") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The same guarded pattern for a Boolean; as with isActive, False is also what an unloaded or
    ''' DBNull column reads as.
    ''' </summary>
    Public Property AffectSales() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_AffectSales
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AffectSales") Then
                    Throw New Fennoren.ExpressionFoundException("AffectSales")
                Else
                    m_AffectSales = Value
                    Me.DirtyFields("AffectSales") = "AffectSales"
                    Me.AssignmentParams("@param_AffectSales") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stores the Integer as given; no check is made that the code exists anywhere.
    ''' </summary>
    Public Property DefaultTaxCodeforSales() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_DefaultTaxCodeforSales
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DefaultTaxCodeforSales") Then
                    Throw New Fennoren.ExpressionFoundException("DefaultTaxCodeforSales")
                Else
                    m_DefaultTaxCodeforSales = Value
                    Me.DirtyFields("DefaultTaxCodeforSales") = "DefaultTaxCodeforSales"
                    Me.AssignmentParams("@param_DefaultTaxCodeforSales") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property

    Public Property AffectPurchase() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_AffectPurchase
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AffectPurchase") Then
                    Throw New Fennoren.ExpressionFoundException("AffectPurchase")
                Else
                    m_AffectPurchase = Value
                    Me.DirtyFields("AffectPurchase") = "AffectPurchase"
                    Me.AssignmentParams("@param_AffectPurchase") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property

    Public Property DefaultTaxCodeforPurchase() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_DefaultTaxCodeforPurchase
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DefaultTaxCodeforPurchase") Then
                    Throw New Fennoren.ExpressionFoundException("DefaultTaxCodeforPurchase")
                Else
                    m_DefaultTaxCodeforPurchase = Value
                    Me.DirtyFields("DefaultTaxCodeforPurchase") = "DefaultTaxCodeforPurchase"
                    Me.AssignmentParams("@param_DefaultTaxCodeforPurchase") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' An unrestricted Integer; the setter maps no values and checks no range.
    ''' </summary>
    Public Property ChargeType() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ChargeType
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ChargeType") Then
                    Throw New Fennoren.ExpressionFoundException("ChargeType")
                Else
                    m_ChargeType = Value
                    Me.DirtyFields("ChargeType") = "ChargeType"
                    Me.AssignmentParams("@param_ChargeType") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property

    Public Property ChargeValue() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ChargeValue
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ChargeValue") Then
                    Throw New Fennoren.ExpressionFoundException("ChargeValue")
                Else
                    m_ChargeValue = Value
                    Me.DirtyFields("ChargeValue") = "ChargeValue"
                    Me.AssignmentParams("@param_ChargeValue") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' An unrestricted Integer stored unchanged, like ChargeType.
    ''' </summary>
    Public Property ValueComputation() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ValueComputation
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ValueComputation") Then
                    Throw New Fennoren.ExpressionFoundException("ValueComputation")
                Else
                    m_ValueComputation = Value
                    Me.DirtyFields("ValueComputation") = "ValueComputation"
                    Me.AssignmentParams("@param_ValueComputation") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property

    Public Property AffectItemCost() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_AffectItemCost
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AffectItemCost") Then
                    Throw New Fennoren.ExpressionFoundException("AffectItemCost")
                Else
                    m_AffectItemCost = Value
                    Me.DirtyFields("AffectItemCost") = "AffectItemCost"
                    Me.AssignmentParams("@param_AffectItemCost") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The last column in the class; it is also the last one read in SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property CostCalculation() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CostCalculation
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CostCalculation") Then
                    Throw New Fennoren.ExpressionFoundException("CostCalculation")
                Else
                    m_CostCalculation = Value
                    Me.DirtyFields("CostCalculation") = "CostCalculation"
                    Me.AssignmentParams("@param_CostCalculation") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Set
    End Property
#End Region 'Properties

#Region "Constructors"

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so the base constructor runs before Table
    ''' holds "CreditDebitMaster".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "CreditDebitMaster"
    End Sub 'New

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base constructor unchanged; this class
    ''' only sets the table name afterwards.
    ''' </summary>
    Protected Sub New(ByVal [Condition] As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New([Condition], Connection, Transaction, IsLockRequired)
        Table = "CreditDebitMaster"
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Each column name must exist in the reader, because GetOrdinal is called for every one with
    ''' no check. Non-null values are written straight to the m_ fields, which skips the IsAffected
    ''' and ExpressionParams checks and leaves DirtyFields and AssignmentParams untouched, so
    ''' loading a row does not count as a change.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' A DBNull column skips its assignment and leaves the field as it was, not reset to
            ' its default. This is why a record reloaded over an old one can keep an old value in
            ' a column that is now null.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("CreditDebitId"))) Then m_CreditDebitId = CType(Reader.GetValue(Reader.GetOrdinal("CreditDebitId")), Integer)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Narration"))) Then m_Narration = CType(Reader.GetValue(Reader.GetOrdinal("Narration")), String)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("AccountType"))) Then m_AccountType = CType(Reader.GetValue(Reader.GetOrdinal("AccountType")), String)
            ' CType to Date works only when the reader returns a date value or something VB can
            ' convert to one; otherwise the conversion throws, and the Catch below rethrows it.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) Then m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser"))) Then m_CreatedByUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedByUser")), String)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser"))) Then m_ModifiedByUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")), String)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("isActive"))) Then m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Mode"))) Then m_Mode = CType(Reader.GetValue(Reader.GetOrdinal("Mode")), String)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifyinTransaction"))) Then m_ModifyinTransaction = CType(Reader.GetValue(Reader.GetOrdinal("ModifyinTransaction")), Boolean)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("AffectSales"))) Then m_AffectSales = CType(Reader.GetValue(Reader.GetOrdinal("AffectSales")), Boolean)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DefaultTaxCodeforSales"))) Then m_DefaultTaxCodeforSales = CType(Reader.GetValue(Reader.GetOrdinal("DefaultTaxCodeforSales")), Integer)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("AffectPurchase"))) Then m_AffectPurchase = CType(Reader.GetValue(Reader.GetOrdinal("AffectPurchase")), Boolean)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("DefaultTaxCodeforPurchase"))) Then m_DefaultTaxCodeforPurchase = CType(Reader.GetValue(Reader.GetOrdinal("DefaultTaxCodeforPurchase")), Integer)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ChargeType"))) Then m_ChargeType = CType(Reader.GetValue(Reader.GetOrdinal("ChargeType")), Integer)
            ' The Double conversion accepts any numeric column type the reader returns, such as
            ' Decimal or Single.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ChargeValue"))) Then m_ChargeValue = CType(Reader.GetValue(Reader.GetOrdinal("ChargeValue")), Double)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ValueComputation"))) Then m_ValueComputation = CType(Reader.GetValue(Reader.GetOrdinal("ValueComputation")), Integer)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("AffectItemCost"))) Then m_AffectItemCost = CType(Reader.GetValue(Reader.GetOrdinal("AffectItemCost")), Boolean)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("CostCalculation"))) Then m_CostCalculation = CType(Reader.GetValue(Reader.GetOrdinal("CostCalculation")), Integer)
        Catch ex As Exception
            ' Any failure, whether a missing column or a failed conversion, ends the load
            ' part-way. Fields read before that point keep their new values and later ones keep
            ' their old ones.
            Throw ex
        End Try

    End Sub 'SetFieldValuesToFieldMembers

    ''' <summary>
    ''' Unlike the property setters, this does not check IsAffected or ExpressionParams and does not
    ''' update the m_ fields, so the getters still return the old values. Keys are not checked
    ''' against real properties, so any name becomes a dirty entry.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim PropertyName As String
            For Each PropertyName In PropertyTable.Keys
                ' Both the dirty entry and the parameter key have the name's spaces removed. For
                ' example, "Charge Value" gives DirtyFields("ChargeValue") and
                ' AssignmentParams("@param_ChargeValue").
                Me.DirtyFields(Replace(PropertyName.ToString(), " ", "")) = String.Concat("", Replace(PropertyName.ToString(), " ", ""), "")
                ' The Hashtable value is stored as an Object with no conversion to the column's
                ' type, so a string "12.5" under "ChargeValue" stays a string in AssignmentParams.
                Me.AssignmentParams("@param_" & Replace(PropertyName.ToString(), " ", "")) = PropertyTable(PropertyName)
            Next
        Catch ex As Exception
            ' If PropertyTable is Nothing, reading its Keys fails before any entry is written, and
            ' that exception is rethrown here.
            Throw ex
        End Try

    End Sub 'Public SetProperties

    ''' <summary>
    ''' For each key in the caller's table, the value is replaced with the current value of the
    ''' property of that name, with spaces removed. For example, the key "Charge Value" receives
    ''' ChargeValue.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Try
            Dim PropertyValueTable As New Hashtable
            Dim PropertyName As String
            ' Me.GetType() returns the runtime subclass, so public properties declared in a
            ' subclass can also be found by name.
            Dim CurrentType As Type = Me.GetType()
            Dim CurrentProperty As PropertyInfo

            ' The keys are copied into a separate table first. Overwriting entries of
            ' PropertyTable while enumerating its own Keys would invalidate that Hashtable
            ' enumerator; only the copied keys are used, not the copied values.
            For Each PropertyName In PropertyTable.Keys
                PropertyValueTable.Add(PropertyName, PropertyTable.Item(PropertyName))
            Next
            For Each PropertyName In PropertyValueTable.Keys
                ' GetProperty matches public property names case-sensitively, so "chargevalue"
                ' returns Nothing and leads to PropertyNotFoundException.
                CurrentProperty = CurrentType.GetProperty(Replace(PropertyName, " ", ""))
                If Not (CurrentProperty Is Nothing) Then
                    ' The value is read through the property's getter. While IsAffected is true,
                    ' that getter's NoCurrentCreditDebitMasterException reaches the caller wrapped
                    ' in a TargetInvocationException by reflection.
                    PropertyTable(PropertyName) = CurrentProperty.GetValue(Me, Nothing)
                Else
                    ' For example, the key "Foo Bar" gives the message "Property Not Found :
                    ' FooBar in type CreditDebitMaster". Hashtable order is unspecified, so which
                    ' entries were already overwritten before the throw can differ from call to
                    ' call.
                    Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type CreditDebitMaster", Replace(PropertyName, " ", ""), "CreditDebitMaster")
                End If

            Next
        Catch ex As Exception
            ' The caller's table is not restored on failure; any entries replaced before the
            ' exception keep their new values.
            Throw ex
        End Try

    End Sub 'Public GetProperties
#End Region 'Methods

End Class 'GenericCreditDebitMaster
