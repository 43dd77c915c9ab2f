' Maps one row of the PNetNonMembersOrderHeader table onto typed protected fields and exposes them
' through guarded properties for derived classes to build on. Values arrive either from a data
' reader through SetFieldValuesToFieldMembers, or through the property setters and SetProperties.
' The setters and SetProperties record each change in the inherited DirtyFields and
' AssignmentParams collections, keyed by the field name and by "p_" plus that name. Every property
' accessor checks the inherited IsAffected flag and throws
' NoCurrentPNetNonMembersOrderHeaderException when it is True. GetProperties reads values back by
' reflection, so it goes through the same guarded getters.
Imports Fennoren
''' <summary>
''' The Serializable attribute lets the runtime serialize instances, including the protected m_
''' fields, but only if GenericWrapper is serializable too.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPNetNonMembersOrderHeader
    Inherits GenericWrapper
#Region " Member Variables "
''' <summary>
''' Member for field SupplierCode
''' </summary>
    Protected m_SupplierCode As String
''' <summary>
''' Member for field OrderNumber
''' </summary>
    Protected m_OrderNumber As Int32
''' <summary>
''' Member for field OrderDate
''' </summary>
    Protected m_OrderDate As Date
''' <summary>
''' Member for field RetailerName
''' </summary>
    Protected m_RetailerName As String
''' <summary>
''' Member for field Address
''' </summary>
    Protected m_Address As String
''' <summary>
''' Member for field City
''' </summary>
    Protected m_City As String
''' <summary>
''' Member for field ContactNumber
''' </summary>
    Protected m_ContactNumber As String
''' <summary>
''' Member for field ContactPerson
''' </summary>
    Protected m_ContactPerson As String
''' <summary>
''' Member for field EmailID
''' </summary>
    Protected m_EmailID As String
''' <summary>
''' Member for field NoOfItems
''' </summary>
    Protected m_NoOfItems As Int32
''' <summary>
''' Member for field TotalValue
''' </summary>
    Protected m_TotalValue As Double
#End Region
#Region " Properties "
    ''' <summary>
    ''' Every property follows this pattern. The getter returns the backing field only while
    ''' IsAffected is False. The setter rejects the value when an expression parameter of the same
    ''' "p_" name is already registered; otherwise it stores the value, marks the field dirty and
    ''' records the value as an assignment parameter.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then
                Return (m_SupplierCode)
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' The check runs before any write, so a rejected set leaves m_SupplierCode,
                ' DirtyFields and AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("p_SupplierCode") Then _
         Throw New ExpressionFoundException("SupplierCode")
                m_SupplierCode = Value
                ' DirtyFields uses the bare name as both key and value, so setting the property
                ' twice leaves one entry, and AssignmentParams keeps only the last value.
                DirtyFields("SupplierCode") = "SupplierCode"
                AssignmentParams("p_SupplierCode") = Value
                Return
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Set
    End Property
    ''' <summary>
    ''' This Int32 field keeps its prior value when the column is NULL on load, which is 0 on a
    ''' fresh instance, so the getter cannot tell a NULL from a stored 0.
    ''' </summary>
    Public Property OrderNumber() As Int32
        Get
            If Not IsAffected Then
                Return (m_OrderNumber)
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_OrderNumber") Then _
         Throw New ExpressionFoundException("OrderNumber")
                m_OrderNumber = Value
                DirtyFields("OrderNumber") = "OrderNumber"
                AssignmentParams("p_OrderNumber") = Value
                Return
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Set
    End Property
    ''' <summary>
    ''' Date is a value type, so an OrderDate that was never loaded or set reads back as
    ''' Date.MinValue, not Nothing.
    ''' </summary>
    Public Property OrderDate() As Date
        Get
            If Not IsAffected Then
                Return (m_OrderDate)
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_OrderDate") Then _
         Throw New ExpressionFoundException("OrderDate")
                m_OrderDate = Value
                DirtyFields("OrderDate") = "OrderDate"
                AssignmentParams("p_OrderDate") = Value
                Return
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Set
    End Property
    ''' <summary>
    ''' String fields stay Nothing until they are loaded or set, and the setter accepts Nothing or
    ''' an empty string without any check.
    ''' </summary>
    Public Property RetailerName() As String
        Get
            If Not IsAffected Then
                Return (m_RetailerName)
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_RetailerName") Then _
         Throw New ExpressionFoundException("RetailerName")
                m_RetailerName = Value
                DirtyFields("RetailerName") = "RetailerName"
                AssignmentParams("p_RetailerName") = Value
                Return
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Set
    End Property
    Public Property Address() As String
        Get
            If Not IsAffected Then
                Return (m_Address)
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_Address") Then _
         Throw New ExpressionFoundException("Address")
                m_Address = Value
                DirtyFields("Address") = "Address"
                AssignmentParams("p_Address") = Value
                Return
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Set
    End Property
    Public Property City() As String
        Get
            If Not IsAffected Then
                Return (m_City)
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_City") Then _
         Throw New ExpressionFoundException("City")
                m_City = Value
                DirtyFields("City") = "City"
                AssignmentParams("p_City") = Value
                Return
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Set
    End Property
    Public Property ContactNumber() As String
        Get
            If Not IsAffected Then
                Return (m_ContactNumber)
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ContactNumber") Then _
         Throw New ExpressionFoundException("ContactNumber")
                m_ContactNumber = Value
                DirtyFields("ContactNumber") = "ContactNumber"
                AssignmentParams("p_ContactNumber") = Value
                Return
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Set
    End Property
    Public Property ContactPerson() As String
        Get
            If Not IsAffected Then
                Return (m_ContactPerson)
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ContactPerson") Then _
         Throw New ExpressionFoundException("ContactPerson")
                m_ContactPerson = Value
                DirtyFields("ContactPerson") = "ContactPerson"
                AssignmentParams("p_ContactPerson") = Value
                Return
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Set
    End Property
    Public Property EmailID() As String
        Get
            If Not IsAffected Then
                Return (m_EmailID)
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_EmailID") Then _
         Throw New ExpressionFoundException("EmailID")
                m_EmailID = Value
                DirtyFields("EmailID") = "EmailID"
                AssignmentParams("p_EmailID") = Value
                Return
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Set
    End Property
    ''' <summary>
    ''' There is no range check, so a zero or negative count is stored and queued as given.
    ''' </summary>
    Public Property NoOfItems() As Int32
        Get
            If Not IsAffected Then
                Return (m_NoOfItems)
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_NoOfItems") Then _
         Throw New ExpressionFoundException("NoOfItems")
                m_NoOfItems = Value
                DirtyFields("NoOfItems") = "NoOfItems"
                AssignmentParams("p_NoOfItems") = Value
                Return
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Set
    End Property
    ''' <summary>
    ''' TotalValue is stored on its own; nothing here derives it from NoOfItems or from any detail
    ''' rows.
    ''' </summary>
    Public Property TotalValue() As Double
        Get
            If Not IsAffected Then
                Return (m_TotalValue)
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_TotalValue") Then _
         Throw New ExpressionFoundException("TotalValue")
                m_TotalValue = Value
                DirtyFields("TotalValue") = "TotalValue"
                AssignmentParams("p_TotalValue") = Value
                Return
            End If
            Throw (New NoCurrentPNetNonMembersOrderHeaderException())
        End Set
    End Property
#End Region
#Region " Constructors "
    ''' <summary>
    ''' Transaction defaults to Nothing and is passed to GenericWrapper unchanged; Table is assigned
    ''' only after the base constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.Common.DbConnection, Optional ByVal Transaction As System.Data.Common.DbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "PNetNonMembersOrderHeader"
    End Sub
    ''' <summary>
    ''' Forwards the condition and row-lock settings to GenericWrapper, then sets the table name as
    ''' the other constructor does.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, _
     ByVal Connection As System.Data.Common.DbConnection, ByVal Transaction As System.Data.Common.DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
        Me.Table = "PNetNonMembersOrderHeader"
    End Sub
#End Region
#Region " SetFieldValuesToFieldMembers "
    ''' <summary>
    ''' Copies the reader's current row straight into the m_ fields, bypassing the setters, so
    ''' nothing is marked dirty or queued as a parameter. Columns are looked up by name, and
    ''' GetOrdinal throws when a column is absent, so the reader must supply all eleven. A DBNull
    ''' column is skipped and its field keeps whatever value it already had.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderNumber")) Then
                ' CType converts the boxed column value at run time, so a compatible numeric
                ' column type still loads, while an incompatible value throws out of this method.
                m_OrderNumber = CType(Reader.GetValue(Reader.GetOrdinal("OrderNumber")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) Then
                m_OrderDate = CType(Reader.GetValue(Reader.GetOrdinal("OrderDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RetailerName")) Then
                m_RetailerName = CType(Reader.GetValue(Reader.GetOrdinal("RetailerName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address")) Then
                m_Address = CType(Reader.GetValue(Reader.GetOrdinal("Address")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("City")) Then
                m_City = CType(Reader.GetValue(Reader.GetOrdinal("City")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ContactNumber")) Then
                m_ContactNumber = CType(Reader.GetValue(Reader.GetOrdinal("ContactNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ContactPerson")) Then
                m_ContactPerson = CType(Reader.GetValue(Reader.GetOrdinal("ContactPerson")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("EmailID")) Then
                m_EmailID = CType(Reader.GetValue(Reader.GetOrdinal("EmailID")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfItems")) Then
                m_NoOfItems = CType(Reader.GetValue(Reader.GetOrdinal("NoOfItems")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalValue")) Then
                ' A decimal column converts to the nearest Double, so an exact decimal amount may
                ' come back slightly approximated.
                m_TotalValue = CType(Reader.GetValue(Reader.GetOrdinal("TotalValue")), Double)
            End If

        Catch e As Exception
            Throw (e)
        End Try
    End Sub
#End Region
#Region " SetProperties "
    ''' <summary>
    ''' Queues a batch of changes from a name-to-value table without updating the m_ fields and
    ''' without the IsAffected or ExpressionParams checks that the setters make. Spaces are removed
    ''' only for the parameter name: the key "Retailer Name" with value "X" gives
    ''' DirtyFields("Retailer Name") and AssignmentParams("p_RetailerName") = "X". Keys are not
    ''' checked against the property list.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim strPropertyName As String
        Try
            For Each strPropertyName In PropertyTable.Keys
                ' Concatenating empty strings yields the key itself, so the dirty entry's key and
                ' value are identical, just as in the setters.
                DirtyFields(strPropertyName) = "" + strPropertyName + ""
                AssignmentParams("p_" + Replace(strPropertyName.ToString(), " ", "")) = PropertyTable(strPropertyName)
            Next
        Catch e As Exception
            Throw (e)
        End Try
    End Sub
#End Region
#Region " GetProperties "
    ''' <summary>
    ''' Replaces the caller's values in place for whatever keys the caller supplied. Each key
    ''' becomes a public property name of the runtime type with spaces removed, so "Order Date"
    ''' reads OrderDate, and properties added by a derived class are found as well. Each read goes
    ''' through the property getter, so it throws while IsAffected is True.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim strPropertyName As String
        'Temp - Avoids Collection was modified
        Dim tempHashtable As New Hashtable
        Dim currentType As Type
        Dim propertyInfo As System.Reflection.PropertyInfo
        Try
            currentType = Me.GetType
            For Each strPropertyName In PropertyTable.Keys
                ' Assigning into PropertyTable while enumerating its own Keys invalidates the
                ' enumerator. The keys are therefore copied first, and the copy is walked while
                ' the original table is updated.
                tempHashtable.Add(strPropertyName, PropertyTable(strPropertyName))
            Next
            For Each strPropertyName In tempHashtable.Keys
                propertyInfo = currentType.GetProperty(Replace(strPropertyName, " ", ""))
                If (Not (propertyInfo Is Nothing)) Then
                    ' The result is stored under the original key, spaces included, and Int32,
                    ' Double and Date values come back boxed.
                    PropertyTable(strPropertyName) = propertyInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop. Entries handled before it already hold their
                    ' new values, and because Hashtable order is undefined, which entries those
                    ' are cannot be predicted.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(strPropertyName, " ", "") + " in type PNetNonMembersOrderHeader", Replace(strPropertyName, " ", ""), "PNetNonMembersOrderHeader")
                End If
            Next
        Catch e As Exception
            Throw (e)
        End Try
    End Sub
#End Region
End Class
