' Maps rows of the VATOutputBreakup and VehicleMaster tables onto two abstract record classes
' built on Fennoren.GenericWrapper. A data reader positioned on a row is passed to
' SetFieldValuesToFieldMembers, which copies each non-null column into a private backing field.
' The public properties return those fields, and on assignment they also record the column name in
' DirtyFields and the new value in AssignmentParams under the key "@param_" plus the property
' name; these are collections the base class shares with both classes. Every getter and setter
' throws a table-specific exception while IsAffected is True, and a setter rejects a column that
' already has an entry in ExpressionParams. The vehicle class also has SetProperties and
' GetProperties, which move values in and out through a Hashtable keyed by column names that may
' contain spaces.
Imports System.Reflection
Imports System.Management
Imports Fennoren.ShopaidExceptions
''' <summary>
''' Abstract base for a VATOutputBreakup record; a derived class supplies the concrete type, and the
''' base wrapper supplies the connection, IsAffected and the parameter collections used below.
''' </summary>
<Serializable()> Public MustInherit Class GenericVATOutputBreakup
    Inherits Fennoren.GenericWrapper
    ''' <summary>
    ''' MyBase.New must be the first statement, so the base constructor finishes before Table is set
    ''' to "VATOutputBreakup" here; while the base constructor runs, Table holds whatever the base
    ''' left in it.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "VATOutputBreakup"
    End Sub
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base constructor unchanged; Table is
    ''' assigned only after that call returns, as in the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "VATOutputBreakup"
    End Sub
    ''' <summary>
    ''' Fills the backing fields from the current row of Reader; the caller must already have
    ''' advanced the reader onto a row. Each column is found by name, so column order in the result
    ''' set does not matter, but every listed column must be present.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' The DBNull check comes first because converting DBNull to Int32 would throw; a null
            ' column leaves the field unchanged, which on a fresh instance means 0, Nothing or
            ' DateTime.MinValue.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                ' CType on the boxed value applies VB conversion rules, so another numeric column
                ' type converts if the value fits Int32; a value out of range raises an
                ' OverflowException, which the general Catch below handles.
                Me.m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then
                Me.m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then
                Me.m_BillDate = CType(Reader.GetValue(Reader.GetOrdinal("BillDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                Me.m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxCode")) Then
                Me.m_TaxCode = CType(Reader.GetValue(Reader.GetOrdinal("TaxCode")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxDescription")) Then
                Me.m_TaxDescription = CType(Reader.GetValue(Reader.GetOrdinal("TaxDescription")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
                ' The Double conversion means a decimal column value passes through binary
                ' floating point, so, for example, a stored 0.1 comes back as the nearest Double.
                Me.m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VATAmount")) Then
                Me.m_VATAmount = CType(Reader.GetValue(Reader.GetOrdinal("VATAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetAmount")) Then
                Me.m_NetAmount = CType(Reader.GetValue(Reader.GetOrdinal("NetAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductLevelDiscount")) Then
                Me.m_ProductLevelDiscount = CType(Reader.GetValue(Reader.GetOrdinal("ProductLevelDiscount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscount")) Then
                Me.m_OverallDiscount = CType(Reader.GetValue(Reader.GetOrdinal("OverallDiscount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTAmount")) Then
                Me.m_CSTAmount = CType(Reader.GetValue(Reader.GetOrdinal("CSTAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                Me.m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Int32)
            End If
        Catch Ex As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException when a column name is not in the result
            ' set. The reader is closed before the exception leaves, and the new message joins the
            ' exception text with Me.Table so the caller can see which table's mapping failed.
            Reader.Close()
            Throw New ApplicationException("The Field " & Ex.Message & " does not exist in table " & Me.Table)
        Catch Ex As Exception
            ' Any other failure, such as an invalid cast from an unexpected column type, also
            ' closes the reader before it propagates, so the reader is closed on every failure
            ' path.
            Reader.Close()
            Throw Ex
        End Try
    End Sub
    ''' <summary>
    ''' Holds the value last loaded by SetFieldValuesToFieldMembers or assigned through
    ''' SeriesTransID.
    ''' </summary>
    Private m_SeriesTransID As Int32
    Public Property SeriesTransID() As Int32
        Get
            ' While IsAffected is True the getter throws NoCurrentVATOutputBreakupException
            ' instead of returning the field, so a read never returns a stale value in that state;
            ' all properties in this class share this guard.
            If Not IsAffected Then
                Return Me.m_SeriesTransID
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                ' A column cannot carry both an expression and a plain value. If ExpressionParams
                ' already has "@param_SeriesTransID", the setter throws before any state changes,
                ' so the field, DirtyFields and AssignmentParams stay as they were.
                If (ExpressionParams.ContainsKey("@param_SeriesTransID")) Then
                    Throw New ExpressionFoundException("SeriesTransID")
                End If
                Me.m_SeriesTransID = Value
                ' DirtyFields is indexed by the column name, so setting the same property twice
                ' leaves a single entry rather than a duplicate.
                DirtyFields("SeriesTransID") = "SeriesTransID"
                ' Later assignments overwrite this entry. For example, setting SeriesTransID to 5
                ' and then to 7 leaves AssignmentParams("@param_SeriesTransID") = 7 and one
                ' DirtyFields entry.
                AssignmentParams("@param_SeriesTransID") = Value
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing when the BNumber column is null on a fresh instance.
    ''' </summary>
    Private m_BNumber As String
    Public Property BNumber() As String
        Get
            If Not IsAffected Then
                Return Me.m_BNumber
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_BNumber")) Then
                    Throw New ExpressionFoundException("BNumber")
                End If
                Me.m_BNumber = Value
                ' The setter does no validation of its own, so Nothing or an empty string is
                ' recorded as a change exactly like any other value.
                DirtyFields("BNumber") = "BNumber"
                AssignmentParams("@param_BNumber") = Value
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays DateTime.MinValue when the BillDate column is null on a fresh instance, because Date
    ''' is a value type and cannot hold Nothing.
    ''' </summary>
    Private m_BillDate As DateTime
    Public Property BillDate() As DateTime
        Get
            If Not IsAffected Then
                Return Me.m_BillDate
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_BillDate")) Then
                    Throw New ExpressionFoundException("BillDate")
                End If
                Me.m_BillDate = Value
                DirtyFields("BillDate") = "BillDate"
                AssignmentParams("@param_BillDate") = Value
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays 0 when the CustomerCode column is null, so a 0 read back cannot be told apart from a
    ''' stored 0.
    ''' </summary>
    Private m_CustomerCode As Int32
    Public Property CustomerCode() As Int32
        Get
            If Not IsAffected Then
                Return Me.m_CustomerCode
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_CustomerCode")) Then
                    Throw New ExpressionFoundException("CustomerCode")
                End If
                Me.m_CustomerCode = Value
                DirtyFields("CustomerCode") = "CustomerCode"
                AssignmentParams("@param_CustomerCode") = Value
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same null rule as CustomerCode: a null TaxCode column reads back as 0 on a fresh instance.
    ''' </summary>
    Private m_TaxCode As Int32
    Public Property TaxCode() As Int32
        Get
            If Not IsAffected Then
                Return Me.m_TaxCode
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_TaxCode")) Then
                    Throw New ExpressionFoundException("TaxCode")
                End If
                Me.m_TaxCode = Value
                DirtyFields("TaxCode") = "TaxCode"
                AssignmentParams("@param_TaxCode") = Value
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Holds the TaxDescription column as text; a null column leaves Nothing on a fresh instance.
    ''' </summary>
    Private m_TaxDescription As String
    Public Property TaxDescription() As String
        Get
            If Not IsAffected Then
                Return Me.m_TaxDescription
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_TaxDescription")) Then
                    Throw New ExpressionFoundException("TaxDescription")
                End If
                Me.m_TaxDescription = Value
                DirtyFields("TaxDescription") = "TaxDescription"
                AssignmentParams("@param_TaxDescription") = Value
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays 0.0 when the GrossAmount column is null on a fresh instance.
    ''' </summary>
    Private m_GrossAmount As Double
    Public Property GrossAmount() As Double
        Get
            If Not IsAffected Then
                Return Me.m_GrossAmount
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Get
        Set(ByVal Value As Double)
            ' Each amount property is stored as given. The setters apply no rule linking
            ' GrossAmount, VATAmount, NetAmount or the discounts, so any consistency among them is
            ' left to callers.
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_GrossAmount")) Then
                    Throw New ExpressionFoundException("GrossAmount")
                End If
                Me.m_GrossAmount = Value
                DirtyFields("GrossAmount") = "GrossAmount"
                AssignmentParams("@param_GrossAmount") = Value
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays 0.0 when the VATAmount column is null on a fresh instance.
    ''' </summary>
    Private m_VATAmount As Double
    Public Property VATAmount() As Double
        Get
            If Not IsAffected Then
                Return Me.m_VATAmount
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_VATAmount")) Then
                    Throw New ExpressionFoundException("VATAmount")
                End If
                Me.m_VATAmount = Value
                DirtyFields("VATAmount") = "VATAmount"
                AssignmentParams("@param_VATAmount") = Value
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays 0.0 when the NetAmount column is null on a fresh instance.
    ''' </summary>
    Private m_NetAmount As Double
    Public Property NetAmount() As Double
        Get
            If Not IsAffected Then
                Return Me.m_NetAmount
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_NetAmount")) Then
                    Throw New ExpressionFoundException("NetAmount")
                End If
                Me.m_NetAmount = Value
                DirtyFields("NetAmount") = "NetAmount"
                AssignmentParams("@param_NetAmount") = Value
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays 0.0 when the ProductLevelDiscount column is null on a fresh instance.
    ''' </summary>
    Private m_ProductLevelDiscount As Double
    Public Property ProductLevelDiscount() As Double
        Get
            If Not IsAffected Then
                Return Me.m_ProductLevelDiscount
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_ProductLevelDiscount")) Then
                    Throw New ExpressionFoundException("ProductLevelDiscount")
                End If
                Me.m_ProductLevelDiscount = Value
                DirtyFields("ProductLevelDiscount") = "ProductLevelDiscount"
                AssignmentParams("@param_ProductLevelDiscount") = Value
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays 0.0 when the OverallDiscount column is null on a fresh instance.
    ''' </summary>
    Private m_OverallDiscount As Double
    Public Property OverallDiscount() As Double
        Get
            If Not IsAffected Then
                Return Me.m_OverallDiscount
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_OverallDiscount")) Then
                    Throw New ExpressionFoundException("OverallDiscount")
                End If
                Me.m_OverallDiscount = Value
                DirtyFields("OverallDiscount") = "OverallDiscount"
                AssignmentParams("@param_OverallDiscount") = Value
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays 0.0 when the CSTAmount column is null on a fresh instance.
    ''' </summary>
    Private m_CSTAmount As Double
    Public Property CSTAmount() As Double
        Get
            If Not IsAffected Then
                Return Me.m_CSTAmount
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_CSTAmount")) Then
                    Throw New ExpressionFoundException("CSTAmount")
                End If
                Me.m_CSTAmount = Value
                DirtyFields("CSTAmount") = "CSTAmount"
                AssignmentParams("@param_CSTAmount") = Value
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays 0 when the TransactionValidity column is null; the value is stored as given, with no
    ''' check on its range.
    ''' </summary>
    Private m_TransactionValidity As Int32
    Public Property TransactionValidity() As Int32
        Get
            If Not IsAffected Then
                Return Me.m_TransactionValidity
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_TransactionValidity")) Then
                    Throw New ExpressionFoundException("TransactionValidity")
                End If
                Me.m_TransactionValidity = Value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentVATOutputBreakupException
            End If
        End Set
    End Property
End Class
''' <summary>
''' Abstract base for a VehicleMaster record. It uses the same load, guard and dirty-tracking scheme
''' as the VAT class, plus Hashtable-based bulk access to its properties.
''' </summary>
<Serializable()> Public MustInherit Class GenericVehicleMaster
    Inherits Fennoren.GenericWrapper
    ''' <summary>
    ''' As with the VAT class, Table is set to "VehicleMaster" only after the base constructor has
    ''' returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "VehicleMaster"
    End Sub
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed straight to the base constructor, and
    ''' Table is assigned after that call.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "VehicleMaster"
    End Sub
    ''' <summary>
    ''' Loads every VehicleMaster column from the reader's current row. A missing column or a failed
    ''' conversion closes the reader and throws, and fields read before the failure keep their new
    ''' values.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("VehicleCode")) Then
                Me.m_VehicleCode = CType(Reader.GetValue(Reader.GetOrdinal("VehicleCode")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VehicleName")) Then
                Me.m_VehicleName = CType(Reader.GetValue(Reader.GetOrdinal("VehicleName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                Me.m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VehicleTypeCode")) Then
                Me.m_VehicleTypeCode = CType(Reader.GetValue(Reader.GetOrdinal("VehicleTypeCode")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesRepCode")) Then
                Me.m_SalesRepCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesRepCode")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StartingKM")) Then
                ' The KM columns are read as Double; the load does not check that StartingKM and
                ' EndingKM are in any order.
                Me.m_StartingKM = CType(Reader.GetValue(Reader.GetOrdinal("StartingKM")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("EndingKM")) Then
                Me.m_EndingKM = CType(Reader.GetValue(Reader.GetOrdinal("EndingKM")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                ' The audit columns CreationDate, ModifiedDate, CreatedbyUser and ModifiedbyUser
                ' are loaded like any other column; nothing here fills them in automatically on a
                ' change.
                Me.m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                Me.m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                Me.m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                Me.m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                ' CType to Boolean follows VB rules: a numeric column value of 0 gives False and
                ' any non-zero value gives True.
                Me.m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptRemarks")) Then
                Me.m_AcceptRemarks = CType(Reader.GetValue(Reader.GetOrdinal("AcceptRemarks")), Boolean)
            End If
        Catch Ex As IndexOutOfRangeException
            ' Same handling as in the VAT class: the reader is closed, and the missing column is
            ' reported together with Me.Table.
            Reader.Close()
            Throw New ApplicationException("The Field " & Ex.Message & " does not exist in table " & Me.Table)
        Catch Ex As Exception
            Reader.Close()
            Throw Ex
        End Try
    End Sub
    ''' <summary>
    ''' Holds the loaded or assigned VehicleCode; the setter does not prevent it from being changed
    ''' after a load.
    ''' </summary>
    Private m_VehicleCode As Int32
    Public Property VehicleCode() As Int32
        Get
            If Not IsAffected Then
                Return Me.m_VehicleCode
            Else
                ' VehicleMaster properties throw NoCurrentVehicleMasterException rather than the
                ' VAT exception, so callers can tell which record type had no current row.
                Throw New NoCurrentVehicleMasterException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                ' The expression conflict check matches the VAT class: a pending expression for
                ' VehicleCode blocks a plain assignment before any state changes.
                If (ExpressionParams.ContainsKey("@param_VehicleCode")) Then
                    Throw New ExpressionFoundException("VehicleCode")
                End If
                Me.m_VehicleCode = Value
                ' Marks VehicleCode for the base class's write; repeated sets keep one DirtyFields
                ' entry and the latest AssignmentParams value.
                DirtyFields("VehicleCode") = "VehicleCode"
                AssignmentParams("@param_VehicleCode") = Value
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing when the VehicleName column is null on a fresh instance.
    ''' </summary>
    Private m_VehicleName As String
    Public Property VehicleName() As String
        Get
            If Not IsAffected Then
                Return Me.m_VehicleName
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_VehicleName")) Then
                    Throw New ExpressionFoundException("VehicleName")
                End If
                Me.m_VehicleName = Value
                DirtyFields("VehicleName") = "VehicleName"
                AssignmentParams("@param_VehicleName") = Value
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing when the Abbreviation column is null; the setter applies no length or format
    ''' check.
    ''' </summary>
    Private m_Abbreviation As String
    Public Property Abbreviation() As String
        Get
            If Not IsAffected Then
                Return Me.m_Abbreviation
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_Abbreviation")) Then
                    Throw New ExpressionFoundException("Abbreviation")
                End If
                Me.m_Abbreviation = Value
                DirtyFields("Abbreviation") = "Abbreviation"
                AssignmentParams("@param_Abbreviation") = Value
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays 0 when the VehicleTypeCode column is null on a fresh instance.
    ''' </summary>
    Private m_VehicleTypeCode As Int32
    Public Property VehicleTypeCode() As Int32
        Get
            If Not IsAffected Then
                Return Me.m_VehicleTypeCode
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_VehicleTypeCode")) Then
                    Throw New ExpressionFoundException("VehicleTypeCode")
                End If
                Me.m_VehicleTypeCode = Value
                DirtyFields("VehicleTypeCode") = "VehicleTypeCode"
                AssignmentParams("@param_VehicleTypeCode") = Value
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays 0 when the SalesRepCode column is null on a fresh instance.
    ''' </summary>
    Private m_SalesRepCode As Int32
    Public Property SalesRepCode() As Int32
        Get
            If Not IsAffected Then
                Return Me.m_SalesRepCode
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_SalesRepCode")) Then
                    Throw New ExpressionFoundException("SalesRepCode")
                End If
                Me.m_SalesRepCode = Value
                DirtyFields("SalesRepCode") = "SalesRepCode"
                AssignmentParams("@param_SalesRepCode") = Value
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays 0.0 when the StartingKM column is null on a fresh instance.
    ''' </summary>
    Private m_StartingKM As Double
    Public Property StartingKM() As Double
        Get
            If Not IsAffected Then
                Return Me.m_StartingKM
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_StartingKM")) Then
                    Throw New ExpressionFoundException("StartingKM")
                End If
                Me.m_StartingKM = Value
                DirtyFields("StartingKM") = "StartingKM"
                AssignmentParams("@param_StartingKM") = Value
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays 0.0 when the EndingKM column is null. Setting EndingKM below StartingKM is accepted,
    ''' for example 100 against a start of 250.
    ''' </summary>
    Private m_EndingKM As Double
    Public Property EndingKM() As Double
        Get
            If Not IsAffected Then
                Return Me.m_EndingKM
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_EndingKM")) Then
                    Throw New ExpressionFoundException("EndingKM")
                End If
                Me.m_EndingKM = Value
                DirtyFields("EndingKM") = "EndingKM"
                AssignmentParams("@param_EndingKM") = Value
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays DateTime.MinValue when the CreationDate column is null on a fresh instance.
    ''' </summary>
    Private m_CreationDate As DateTime
    Public Property CreationDate() As DateTime
        Get
            If Not IsAffected Then
                Return Me.m_CreationDate
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_CreationDate")) Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                Me.m_CreationDate = Value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = Value
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays DateTime.MinValue when the ModifiedDate column is null on a fresh instance.
    ''' </summary>
    Private m_ModifiedDate As DateTime
    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected Then
                Return Me.m_ModifiedDate
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_ModifiedDate")) Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                Me.m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing when the CreatedbyUser column is null on a fresh instance.
    ''' </summary>
    Private m_CreatedbyUser As String
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return Me.m_CreatedbyUser
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_CreatedbyUser")) Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                Me.m_CreatedbyUser = Value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing when the ModifiedbyUser column is null on a fresh instance.
    ''' </summary>
    Private m_ModifiedbyUser As String
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return Me.m_ModifiedbyUser
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_ModifiedbyUser")) Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                Me.m_ModifiedbyUser = Value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays False when the IsActive column is null, so a null and a stored False look the same to
    ''' callers.
    ''' </summary>
    Private m_IsActive As Boolean
    Public Property IsActive() As Boolean
        Get
            If Not IsAffected Then
                Return Me.m_IsActive
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_IsActive")) Then
                    Throw New ExpressionFoundException("IsActive")
                End If
                Me.m_IsActive = Value
                DirtyFields("IsActive") = "IsActive"
                AssignmentParams("@param_IsActive") = Value
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays False when the AcceptRemarks column is null, following the same rule as IsActive.
    ''' </summary>
    Private m_AcceptRemarks As Boolean
    Public Property AcceptRemarks() As Boolean
        Get
            If Not IsAffected Then
                Return Me.m_AcceptRemarks
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_AcceptRemarks")) Then
                    Throw New ExpressionFoundException("AcceptRemarks")
                End If
                Me.m_AcceptRemarks = Value
                DirtyFields("AcceptRemarks") = "AcceptRemarks"
                AssignmentParams("@param_AcceptRemarks") = Value
            Else
                Throw New NoCurrentVehicleMasterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Marks each key of PropertyTable as dirty and stores its value as an assignment parameter.
    ''' Unlike the property setters, it does not update the m_ backing fields, does not check
    ''' IsAffected or ExpressionParams, and accepts keys that match no property. The getters
    ''' therefore keep returning the earlier values after this call.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim a_String As String
        Try
            ' The For Each converts each Hashtable key to String, so a key of another type fails
            ' at this point. An empty table changes nothing.
            For Each a_String In PropertyTable.Keys
                ' If two keys differ only by spaces, such as "Vehicle Name" and "VehicleName",
                ' they map to the same entries, and the one enumerated last decides the value, in
                ' Hashtable order.
                DirtyFields(Replace(a_String.ToString, " ", "")) = "" & Replace(a_String.ToString, " ", "") & ""
                ' Spaces are stripped from both the DirtyFields key and the parameter key. For
                ' example, the key "Vehicle Name" is recorded as DirtyFields("VehicleName") and as
                ' AssignmentParams("@param_VehicleName"), as the property setters do.
                AssignmentParams("@param_" & Replace(a_String.ToString, " ", "")) = PropertyTable(a_String)
            Next
        Catch a_Exception As Exception
            Throw a_Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fills each key of the caller's PropertyTable with the current value of the property that key
    ''' names, with spaces removed; the values passed in are ignored and overwritten, and the
    ''' original key text, spaces included, is kept.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim a_String As String
        Dim a_Type As Type
        Dim a_Property As PropertyInfo
        ' Keys are copied into a separate table first, because assigning to PropertyTable while
        ' enumerating its own Keys would invalidate the Hashtable enumerator and throw.
        Dim a_TempTable As New Hashtable
        Try
            ' Me.GetType() gives the runtime type, so public properties declared by a derived
            ' class can be read as well as the ones declared here.
            a_Type = Me.GetType()
            For Each a_String In PropertyTable.Keys
                a_TempTable.Add(a_String, PropertyTable(a_String))
            Next
            For Each a_String In a_TempTable.Keys
                ' Type.GetProperty without binding flags finds public properties by exact,
                ' case-sensitive name. For example, "Vehicle Name" finds VehicleName, but
                ' "vehiclename" finds nothing.
                a_Property = a_Type.GetProperty(Replace(a_String, " ", ""))
                If (Not a_Property Is Nothing) Then
                    ' The value comes through the property getter, so while IsAffected is True
                    ' this throws NoCurrentVehicleMasterException. Keys handled before a failure
                    ' have already been overwritten in the caller's table.
                    PropertyTable(a_String) = a_Property.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the whole call with PropertyNotFoundException, giving
                    ' the name without spaces and "VehicleMaster" as the type; keys not yet
                    ' processed keep their input values.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(a_String, " ", "") & " in type VehicleMaster", Replace(a_String, " ", ""), "VehicleMaster")
                End If
            Next
        Catch a_Exception As Exception
            Throw a_Exception
        End Try
    End Sub
End Class
