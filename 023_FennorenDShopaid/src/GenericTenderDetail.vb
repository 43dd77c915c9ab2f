' Holds one row of the TenderDetail table as typed fields, and records which columns a caller has
' changed in the inherited DirtyFields and AssignmentParams maps. Each property getter and setter
' first calls IsAffected and throws NoCurrentTenderDetailException when it returns true. Each
' setter also refuses a column that already has an entry in ExpressionParams, and only then stores
' the value, marks the column dirty and binds it as "@param_" plus the column name.
' SetFieldValuesToFieldMembers fills the fields from a data reader without marking anything dirty,
' SetProperties writes hashtable values into the two maps only, and GetProperties reads current
' values back through the property getters by reflection. Both constructors defer to
' GenericWrapper and then set Table to "TenderDetail".
Imports System.Reflection
Imports Fennoren

''' <summary>
''' The class is MustInherit and both constructors are Protected, so only a derived class can be
''' created. The Serializable attribute covers the private fields below as well as the inherited
''' state.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericTenderDetail
    Inherits Fennoren.GenericWrapper

''' <summary>
''' There is one backing field per TenderDetail column, and each field name matches its column name
''' after the "m_" prefix. A column that is NULL when loaded leaves its field unchanged, so a field
''' that was never loaded keeps its type default: 0, Nothing or Date.MinValue.
''' </summary>
Private m_DocumentNo as Integer
Private m_ProductCode as Integer
Private m_SupplierCode as String
Private m_DivisionCode as String
Private m_FromDate as Date
Private m_ToDate as Date
Private m_PreviousToDate as Date
Private m_PurchasePrice as Double
Private m_TenderPrice as Double
Private m_TenderQty as Double
Private m_PreviousTenderQty as Double
Private m_ProductLicenseNumber as String
Private m_Remarks as String
Private m_Packingcode as Integer
Private m_unitcode as Integer
Private m_Countrycode as Integer
Private m_TotalOrderQty as Double
Private m_TotalReceivedQty as Double


    ''' <summary>
    ''' Every property below follows the same guard-then-record pattern. Because the getter throws
    ''' instead of returning, no caller can read a value while IsAffected is true.
    ''' </summary>
    Public Property DocumentNo() As Integer
        Get
            If Not IsAffected() Then
                Return m_DocumentNo
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Get

        Set(ByVal value As Integer)
            If Not IsAffected() Then
                ' An expression parameter for this column and a plain value for it cannot both be
                ' pending. The check runs before any state changes, so a refused set leaves the
                ' field, DirtyFields and AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("@param_DocumentNo") Then
                    Throw New ExpressionFoundException("DocumentNo")
                End If
                m_DocumentNo = value
                ' DirtyFields uses the column name as both key and value. Setting the same
                ' property twice writes to the same key, so the column is still listed only once.
                DirtyFields.Item("DocumentNo") = "DocumentNo"
                ' The parameter name is "@param_" plus the exact column name. SetProperties builds
                ' the same name, so both routes fill the same AssignmentParams slot.
                AssignmentParams.Item("@param_DocumentNo") = value
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Set
    End Property


    Public Property ProductCode() As Integer
        Get
            If Not IsAffected() Then
                Return m_ProductCode
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Get

        Set(ByVal value As Integer)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = value
                DirtyFields.Item("ProductCode") = "ProductCode"
                AssignmentParams.Item("@param_ProductCode") = value
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Set
    End Property


    ''' <summary>
    ''' A string setter takes Nothing like any other value, so a Nothing value is stored and bound
    ''' unchanged.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not IsAffected() Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Get

        Set(ByVal value As String)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                End If
                m_SupplierCode = value
                DirtyFields.Item("SupplierCode") = "SupplierCode"
                AssignmentParams.Item("@param_SupplierCode") = value
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Set
    End Property


    Public Property DivisionCode() As String
        Get
            If Not IsAffected() Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Get

        Set(ByVal value As String)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                End If
                m_DivisionCode = value
                DirtyFields.Item("DivisionCode") = "DivisionCode"
                AssignmentParams.Item("@param_DivisionCode") = value
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Set
    End Property


    ''' <summary>
    ''' The date setters check the ExpressionParams key only. FromDate is not compared with ToDate
    ''' or PreviousToDate, so any order of dates is accepted.
    ''' </summary>
    Public Property FromDate() As Date
        Get
            If Not IsAffected() Then
                Return m_FromDate
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Get

        Set(ByVal value As Date)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_FromDate") Then
                    Throw New ExpressionFoundException("FromDate")
                End If
                m_FromDate = value
                DirtyFields.Item("FromDate") = "FromDate"
                AssignmentParams.Item("@param_FromDate") = value
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Set
    End Property


    Public Property ToDate() As Date
        Get
            If Not IsAffected() Then
                Return m_ToDate
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Get

        Set(ByVal value As Date)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_ToDate") Then
                    Throw New ExpressionFoundException("ToDate")
                End If
                m_ToDate = value
                DirtyFields.Item("ToDate") = "ToDate"
                AssignmentParams.Item("@param_ToDate") = value
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Set
    End Property


    Public Property PreviousToDate() As Date
        Get
            If Not IsAffected() Then
                Return m_PreviousToDate
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Get

        Set(ByVal value As Date)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_PreviousToDate") Then
                    Throw New ExpressionFoundException("PreviousToDate")
                End If
                m_PreviousToDate = value
                DirtyFields.Item("PreviousToDate") = "PreviousToDate"
                AssignmentParams.Item("@param_PreviousToDate") = value
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Set
    End Property


    ''' <summary>
    ''' The Double price and quantity properties accept any value, including zero, negatives and
    ''' NaN, because the setter has no range check.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If Not IsAffected() Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Get

        Set(ByVal value As Double)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                    Throw New ExpressionFoundException("PurchasePrice")
                End If
                m_PurchasePrice = value
                DirtyFields.Item("PurchasePrice") = "PurchasePrice"
                AssignmentParams.Item("@param_PurchasePrice") = value
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Set
    End Property


    Public Property TenderPrice() As Double
        Get
            If Not IsAffected() Then
                Return m_TenderPrice
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Get

        Set(ByVal value As Double)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_TenderPrice") Then
                    Throw New ExpressionFoundException("TenderPrice")
                End If
                m_TenderPrice = value
                DirtyFields.Item("TenderPrice") = "TenderPrice"
                AssignmentParams.Item("@param_TenderPrice") = value
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Set
    End Property


    Public Property TenderQty() As Double
        Get
            If Not IsAffected() Then
                Return m_TenderQty
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Get

        Set(ByVal value As Double)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_TenderQty") Then
                    Throw New ExpressionFoundException("TenderQty")
                End If
                m_TenderQty = value
                DirtyFields.Item("TenderQty") = "TenderQty"
                AssignmentParams.Item("@param_TenderQty") = value
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Set
    End Property


    Public Property PreviousTenderQty() As Double
        Get
            If Not IsAffected() Then
                Return m_PreviousTenderQty
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Get

        Set(ByVal value As Double)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_PreviousTenderQty") Then
                    Throw New ExpressionFoundException("PreviousTenderQty")
                End If
                m_PreviousTenderQty = value
                DirtyFields.Item("PreviousTenderQty") = "PreviousTenderQty"
                AssignmentParams.Item("@param_PreviousTenderQty") = value
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Set
    End Property


    Public Property ProductLicenseNumber() As String
        Get
            If Not IsAffected() Then
                Return m_ProductLicenseNumber
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Get

        Set(ByVal value As String)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_ProductLicenseNumber") Then
                    Throw New ExpressionFoundException("ProductLicenseNumber")
                End If
                m_ProductLicenseNumber = value
                DirtyFields.Item("ProductLicenseNumber") = "ProductLicenseNumber"
                AssignmentParams.Item("@param_ProductLicenseNumber") = value
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Set
    End Property


    Public Property Remarks() As String
        Get
            If Not IsAffected() Then
                Return m_Remarks
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Get

        Set(ByVal value As String)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                End If
                m_Remarks = value
                DirtyFields.Item("Remarks") = "Remarks"
                AssignmentParams.Item("@param_Remarks") = value
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Set
    End Property


    Public Property Packingcode() As Integer
        Get
            If Not IsAffected() Then
                Return m_Packingcode
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Get

        Set(ByVal value As Integer)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_Packingcode") Then
                    Throw New ExpressionFoundException("Packingcode")
                End If
                m_Packingcode = value
                DirtyFields.Item("Packingcode") = "Packingcode"
                AssignmentParams.Item("@param_Packingcode") = value
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Set
    End Property


    ''' <summary>
    ''' The lower-case name is the one used for the column, the DirtyFields key, the parameter and
    ''' reflection. Type.GetProperty is case-sensitive, so GetProperties needs the key "unitcode"
    ''' (or, for example, "unit code") and does not match "UnitCode".
    ''' </summary>
    Public Property unitcode() As Integer
        Get
            If Not IsAffected() Then
                Return m_unitcode
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Get

        Set(ByVal value As Integer)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_unitcode") Then
                    Throw New ExpressionFoundException("unitcode")
                End If
                m_unitcode = value
                DirtyFields.Item("unitcode") = "unitcode"
                AssignmentParams.Item("@param_unitcode") = value
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Set
    End Property


    Public Property Countrycode() As Integer
        Get
            If Not IsAffected() Then
                Return m_Countrycode
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Get

        Set(ByVal value As Integer)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_Countrycode") Then
                    Throw New ExpressionFoundException("Countrycode")
                End If
                m_Countrycode = value
                DirtyFields.Item("Countrycode") = "Countrycode"
                AssignmentParams.Item("@param_Countrycode") = value
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Set
    End Property


    Public Property TotalOrderQty() As Double
        Get
            If Not IsAffected() Then
                Return m_TotalOrderQty
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Get

        Set(ByVal value As Double)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_TotalOrderQty") Then
                    Throw New ExpressionFoundException("TotalOrderQty")
                End If
                m_TotalOrderQty = value
                DirtyFields.Item("TotalOrderQty") = "TotalOrderQty"
                AssignmentParams.Item("@param_TotalOrderQty") = value
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Set
    End Property


    Public Property TotalReceivedQty() As Double
        Get
            If Not IsAffected() Then
                Return m_TotalReceivedQty
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Get

        Set(ByVal value As Double)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_TotalReceivedQty") Then
                    Throw New ExpressionFoundException("TotalReceivedQty")
                End If
                m_TotalReceivedQty = value
                DirtyFields.Item("TotalReceivedQty") = "TotalReceivedQty"
                AssignmentParams.Item("@param_TotalReceivedQty") = value
            Else
                Throw New NoCurrentTenderDetailException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Table is assigned only after MyBase.New returns. Any work the base constructor does
    ''' therefore runs before this class has set its table name.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "TenderDetail"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed to the base constructor unchanged. This
    ''' class only adds the table name afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "TenderDetail"
    End Sub

    ''' <summary>
    ''' Writes the m_ fields directly and skips both IsAffected and the setters. Loading a row
    ''' therefore adds nothing to DirtyFields or AssignmentParams. Overridable lets a derived class
    ''' replace or extend this mapping.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            
            ' GetOrdinal looks each column up by name, so the reader must expose every one of
            ' these 18 columns or the lookup throws. A NULL column is skipped rather than cleared,
            ' so the field keeps whatever value it held before.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DocumentNo")) Then
                ' CType converts whatever the provider returns, for example a decimal or long
                ' column into Integer or Double. A value that cannot be converted, or one that is
                ' out of range, raises an exception that ends the load partway. Any fields
                ' assigned before that point keep their new values.
                m_DocumentNo = CType(Reader.GetValue(Reader.GetOrdinal("DocumentNo")), Integer)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("FromDate")) Then
                m_FromDate = CType(Reader.GetValue(Reader.GetOrdinal("FromDate")), Date)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("ToDate")) Then
                m_ToDate = CType(Reader.GetValue(Reader.GetOrdinal("ToDate")), Date)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("PreviousToDate")) Then
                m_PreviousToDate = CType(Reader.GetValue(Reader.GetOrdinal("PreviousToDate")), Date)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
                m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("TenderPrice")) Then
                m_TenderPrice = CType(Reader.GetValue(Reader.GetOrdinal("TenderPrice")), Double)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("TenderQty")) Then
                m_TenderQty = CType(Reader.GetValue(Reader.GetOrdinal("TenderQty")), Double)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("PreviousTenderQty")) Then
                m_PreviousTenderQty = CType(Reader.GetValue(Reader.GetOrdinal("PreviousTenderQty")), Double)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductLicenseNumber")) Then
                m_ProductLicenseNumber = CType(Reader.GetValue(Reader.GetOrdinal("ProductLicenseNumber")), String)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("Packingcode")) Then
                m_Packingcode = CType(Reader.GetValue(Reader.GetOrdinal("Packingcode")), Integer)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("unitcode")) Then
                m_unitcode = CType(Reader.GetValue(Reader.GetOrdinal("unitcode")), Integer)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("Countrycode")) Then
                m_Countrycode = CType(Reader.GetValue(Reader.GetOrdinal("Countrycode")), Integer)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalOrderQty")) Then
                m_TotalOrderQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalOrderQty")), Double)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalReceivedQty")) Then
                m_TotalReceivedQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalReceivedQty")), Double)
            End If
            
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Each key is a column name, which may contain spaces, and each value is bound as given. The
    ''' value is not checked against the property type: a string for "TenderQty" goes into
    ''' AssignmentParams unchanged.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim sKey As String
            For Each sKey In PropertyTable.Keys
                ' String.Concat with two empty strings gives just the space-stripped key.
                ' DirtyFields therefore gets the same key-equals-value form that the property
                ' setters use.
                DirtyFields.Item(Replace(sKey.ToString, " ", "")) = String.Concat("", Replace(sKey.ToString, " ", ""), "")
                ' Only the pending-save maps are written here. There is no IsAffected check,
                ' no ExpressionParams check and no m_ field change, so after this call the
                ' getters still return the previously loaded values. Spaces are removed from both
                ' the parameter name and the DirtyFields entry: key "Tender Qty" gives DirtyFields
                ' entry "TenderQty" and parameter "@param_TenderQty".
                AssignmentParams.Item("@param_" & Replace(sKey.ToString, " ", "")) = PropertyTable(sKey)
            Next sKey
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills in values for the keys the caller already placed in PropertyTable, and leaves each key
    ''' in its original spelling. For example, key "Tender Qty" is resolved to the TenderQty
    ''' property, and the value is written back under "Tender Qty".
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Try
            Dim PropInfo As PropertyInfo
            Dim Type As Type
            ' The keys are copied to a separate table first. Assigning PropertyTable(sKey) while
            ' enumerating PropertyTable.Keys would change the Hashtable during enumeration, which
            ' makes the enumerator throw.
            Dim tmp_PropertyTable As New Hashtable
            Dim sKey As String

            ' Me.GetType is the runtime type of the object, so public properties declared by a
            ' derived class are found as well as the ones above.
            Type = Me.GetType
            For Each sKey In PropertyTable.Keys
                tmp_PropertyTable.Add(sKey, PropertyTable(sKey))
            Next sKey
            For Each sKey In tmp_PropertyTable.Keys
                ' GetProperty looks up public properties by exact, case-sensitive name after
                ' spaces are removed. "tenderqty" or "Tender qty" does not match TenderQty.
                PropInfo = type.GetProperty(Replace(sKey, " ", ""))
                If Not PropInfo Is Nothing Then
                    ' The value is read through the real getter. If IsAffected is true, that
                    ' getter throws NoCurrentTenderDetailException, and reflection delivers it
                    ' wrapped in a TargetInvocationException.
                    PropertyTable(sKey) = PropInfo.GetValue(Me, Nothing)
                Else
                    ' The loop stops at the first unknown key. Entries filled before that point
                    ' stay changed in the caller's table. Because Hashtable enumeration order is
                    ' not defined, which entries were already filled cannot be predicted.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(sKey, " ", "") & " in type TenderDetail", Replace(sKey, " ", ""), "TenderDetail")
                End If
            Next sKey
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


End Class
