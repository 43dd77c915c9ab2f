<Serializable()>
Public MustInherit Class GenericDeliveryType
    Inherits Fennoren.GenericWrapper
    ''' <summary>
    ''' Each of the 24 backing fields mirrors the DeliveryTypes column of the same name. The reader
    ''' loader writes them directly, and the setters write them while also queuing a parameter. A
    ''' field whose column was DB null keeps whatever it held before, which on a fresh object is the
    ''' type default: 0, 0.0, False, Nothing or DateTime.MinValue.
    ''' </summary>
    Private m_DeliveryCode As Integer
    Private m_DeliveryName As String
    Private m_RateCategory As Integer
    Private m_RateType As Integer
    Private m_isActive As Boolean
    ''' <summary>
    ''' The dates are held as DateTime, a value type. Once loaded into a new object, a null
    ''' CreationDate or ModifiedDate column cannot be told apart from DateTime.MinValue.
    ''' </summary>
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_TableService As Boolean
    Private m_SalesRepCompulsory As Integer
    Private m_CustomerCompulsory As Integer
    Private m_OtherCharges As Boolean
    Private m_OtherChargeCode As Integer
    Private m_ChargeType As Integer
    Private m_ChargeValue As Double
    Private m_SettlementType As Integer
    Private m_IstrackingNeeded As Boolean
    Private m_DefaultDiscountPercentage As Double
    Private m_MaximumDiscountPercentage As Double
    Private m_Billcount As Integer
    Private m_DefaultSeries As String
    Private m_ValidSeries As String
    Private m_DivisionwiseBillPrinting As Boolean
    Public Property DeliveryCode() As Integer
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_DeliveryCode
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not MyBase.IsAffected) Then
                ' A queued expression for the same parameter blocks a plain value, so one column
                ' never carries both. The check runs before anything is stored, so the field,
                ' DirtyFields and AssignmentParams stay untouched when it throws.
                If (Me.ExpressionParams.ContainsKey("@param_DeliveryCode")) Then
                    Throw New Fennoren.ExpressionFoundException("DeliveryCode")
                Else
                    Me.m_DeliveryCode = Value
                    ' The dirty-field key and its value are both the column name, and the
                    ' parameter key is that name prefixed with "@param_". SetProperties builds the
                    ' same two keys, so renaming a property or column means changing every
                    ' spelling of the name in this class together.
                    Me.DirtyFields("DeliveryCode") = "DeliveryCode"
                    Me.AssignmentParams("@param_DeliveryCode") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' String properties accept Nothing: the setter stores it and queues Nothing as the parameter
    ''' value, with no check of length or emptiness.
    ''' </summary>
    Public Property DeliveryName() As String
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_DeliveryName
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As String)
            ' The IsAffected check comes first, so a setter on an affected object throws
            ' NoCurrentDeliveryTypeException even when an expression is also queued for the
            ' column.
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_DeliveryName")) Then
                    Throw New Fennoren.ExpressionFoundException("DeliveryName")
                Else
                    Me.m_DeliveryName = Value
                    Me.DirtyFields("DeliveryName") = "DeliveryName"
                    Me.AssignmentParams("@param_DeliveryName") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' RateCategory and RateType are plain Integers with no range check here; any value, including
    ''' 0 or a negative number, is cached and queued as given.
    ''' </summary>
    Public Property RateCategory() As Integer
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_RateCategory
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_RateCategory")) Then
                    Throw New Fennoren.ExpressionFoundException("RateCategory")
                Else
                    Me.m_RateCategory = Value
                    Me.DirtyFields("RateCategory") = "RateCategory"
                    Me.AssignmentParams("@param_RateCategory") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    Public Property RateType() As Integer
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_RateType
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_RateType")) Then
                    Throw New Fennoren.ExpressionFoundException("RateType")
                Else
                    Me.m_RateType = Value
                    Me.DirtyFields("RateType") = "RateType"
                    Me.AssignmentParams("@param_RateType") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The property name keeps its lower-case first letter, matching the column name used by the
    ''' reader, the dirty field and the parameter key. GetProperties looks names up by reflection,
    ''' which is case-sensitive, so a key such as "IsActive" is not found.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_isActive
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_isActive")) Then
                    Throw New Fennoren.ExpressionFoundException("isActive")
                Else
                    Me.m_isActive = Value
                    Me.DirtyFields("isActive") = "isActive"
                    Me.AssignmentParams("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This class queues CreationDate and ModifiedDate only when their setters or SetProperties are
    ''' called; nothing here fills them automatically on a change.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_CreationDate
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_CreationDate")) Then
                    Throw New Fennoren.ExpressionFoundException("CreationDate")
                Else
                    Me.m_CreationDate = Value
                    Me.DirtyFields("CreationDate") = "CreationDate"
                    Me.AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    Public Property ModifiedDate() As DateTime
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_ModifiedDate
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_ModifiedDate")) Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedDate")
                Else
                    Me.m_ModifiedDate = Value
                    Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                    Me.AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' CreatedbyUser and ModifiedbyUser are stored exactly as given, with no trimming or comparison
    ''' against any list of users.
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_CreatedbyUser
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_CreatedbyUser")) Then
                    Throw New Fennoren.ExpressionFoundException("CreatedbyUser")
                Else
                    Me.m_CreatedbyUser = Value
                    Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    Me.AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_ModifiedbyUser
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser")) Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedbyUser")
                Else
                    Me.m_ModifiedbyUser = Value
                    Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    Me.AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    Public Property TableService() As Boolean
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_TableService
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_TableService")) Then
                    Throw New Fennoren.ExpressionFoundException("TableService")
                Else
                    Me.m_TableService = Value
                    Me.DirtyFields("TableService") = "TableService"
                    Me.AssignmentParams("@param_TableService") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' SalesRepCompulsory and CustomerCompulsory are Integers rather than Booleans, and the setter
    ''' does not limit them to 0 and 1; any Integer is cached and queued.
    ''' </summary>
    Public Property SalesRepCompulsory() As Integer
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_SalesRepCompulsory
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_SalesRepCompulsory")) Then
                    Throw New Fennoren.ExpressionFoundException("SalesRepCompulsory")
                Else
                    Me.m_SalesRepCompulsory = Value
                    Me.DirtyFields("SalesRepCompulsory") = "SalesRepCompulsory"
                    Me.AssignmentParams("@param_SalesRepCompulsory") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    Public Property CustomerCompulsory() As Integer
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_CustomerCompulsory
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_CustomerCompulsory")) Then
                    Throw New Fennoren.ExpressionFoundException("CustomerCompulsory")
                Else
                    Me.m_CustomerCompulsory = Value
                    Me.DirtyFields("CustomerCompulsory") = "CustomerCompulsory"
                    Me.AssignmentParams("@param_CustomerCompulsory") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' OtherCharges, OtherChargeCode, ChargeType and ChargeValue are independent. Setting
    ''' OtherCharges to False neither clears nor dirties the other three, and each one is queued
    ''' only when its own setter runs.
    ''' </summary>
    Public Property OtherCharges() As Boolean
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_OtherCharges
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_OtherCharges")) Then
                    Throw New Fennoren.ExpressionFoundException("OtherCharges")
                Else
                    Me.m_OtherCharges = Value
                    Me.DirtyFields("OtherCharges") = "OtherCharges"
                    Me.AssignmentParams("@param_OtherCharges") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    Public Property OtherChargeCode() As Integer
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_OtherChargeCode
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_OtherChargeCode")) Then
                    Throw New Fennoren.ExpressionFoundException("OtherChargeCode")
                Else
                    Me.m_OtherChargeCode = Value
                    Me.DirtyFields("OtherChargeCode") = "OtherChargeCode"
                    Me.AssignmentParams("@param_OtherChargeCode") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    Public Property ChargeType() As Integer
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_ChargeType
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_ChargeType")) Then
                    Throw New Fennoren.ExpressionFoundException("ChargeType")
                Else
                    Me.m_ChargeType = Value
                    Me.DirtyFields("ChargeType") = "ChargeType"
                    Me.AssignmentParams("@param_ChargeType") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ChargeValue, like the two discount percentages, is a Double, so the value is held as binary
    ''' floating point. A value such as 0.1 is therefore held only approximately in the field and in
    ''' the queued parameter.
    ''' </summary>
    Public Property ChargeValue() As Double
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_ChargeValue
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_ChargeValue")) Then
                    Throw New Fennoren.ExpressionFoundException("ChargeValue")
                Else
                    Me.m_ChargeValue = Value
                    Me.DirtyFields("ChargeValue") = "ChargeValue"
                    Me.AssignmentParams("@param_ChargeValue") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    Public Property SettlementType() As Integer
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_SettlementType
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_SettlementType")) Then
                    Throw New Fennoren.ExpressionFoundException("SettlementType")
                Else
                    Me.m_SettlementType = Value
                    Me.DirtyFields("SettlementType") = "SettlementType"
                    Me.AssignmentParams("@param_SettlementType") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    Public Property IstrackingNeeded() As Boolean
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_IstrackingNeeded
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_IstrackingNeeded")) Then
                    Throw New Fennoren.ExpressionFoundException("IstrackingNeeded")
                Else
                    Me.m_IstrackingNeeded = Value
                    Me.DirtyFields("IstrackingNeeded") = "IstrackingNeeded"
                    Me.AssignmentParams("@param_IstrackingNeeded") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Neither discount setter compares DefaultDiscountPercentage with MaximumDiscountPercentage. A
    ''' default above the maximum, say 30 against 20, is cached and queued without complaint.
    ''' </summary>
    Public Property DefaultDiscountPercentage() As Double
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_DefaultDiscountPercentage
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_DefaultDiscountPercentage")) Then
                    Throw New Fennoren.ExpressionFoundException("DefaultDiscountPercentage")
                Else
                    Me.m_DefaultDiscountPercentage = Value
                    Me.DirtyFields("DefaultDiscountPercentage") = "DefaultDiscountPercentage"
                    Me.AssignmentParams("@param_DefaultDiscountPercentage") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    Public Property MaximumDiscountPercentage() As Double
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_MaximumDiscountPercentage
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_MaximumDiscountPercentage")) Then
                    Throw New Fennoren.ExpressionFoundException("MaximumDiscountPercentage")
                Else
                    Me.m_MaximumDiscountPercentage = Value
                    Me.DirtyFields("MaximumDiscountPercentage") = "MaximumDiscountPercentage"
                    Me.AssignmentParams("@param_MaximumDiscountPercentage") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Nothing in this class increments Billcount; it changes only when a caller sets the property
    ''' or loads a row.
    ''' </summary>
    Public Property Billcount() As Integer
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_Billcount
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_Billcount")) Then
                    Throw New Fennoren.ExpressionFoundException("Billcount")
                Else
                    Me.m_Billcount = Value
                    Me.DirtyFields("Billcount") = "Billcount"
                    Me.AssignmentParams("@param_Billcount") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' DefaultSeries and ValidSeries are independent strings, and the setter does not check that
    ''' the default appears in ValidSeries.
    ''' </summary>
    Public Property DefaultSeries() As String
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_DefaultSeries
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_DefaultSeries")) Then
                    Throw New Fennoren.ExpressionFoundException("DefaultSeries")
                Else
                    Me.m_DefaultSeries = Value
                    Me.DirtyFields("DefaultSeries") = "DefaultSeries"
                    Me.AssignmentParams("@param_DefaultSeries") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    Public Property ValidSeries() As String
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_ValidSeries
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_ValidSeries")) Then
                    Throw New Fennoren.ExpressionFoundException("ValidSeries")
                Else
                    Me.m_ValidSeries = Value
                    Me.DirtyFields("ValidSeries") = "ValidSeries"
                    Me.AssignmentParams("@param_ValidSeries") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' DivisionwiseBillPrinting is the last of the 24 columns. Adding a column means adding a
    ''' field, a property in this pattern, and a matching If block in SetFieldValuesToFieldMembers,
    ''' which lists the columns by hand. GetProperties finds the new property by reflection without
    ''' further change.
    ''' </summary>
    Public Property DivisionwiseBillPrinting() As Boolean
        Get
            If (Not MyBase.IsAffected) Then
                Return Me.m_DivisionwiseBillPrinting
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not MyBase.IsAffected) Then
                If (Me.ExpressionParams.ContainsKey("@param_DivisionwiseBillPrinting")) Then
                    Throw New Fennoren.ExpressionFoundException("DivisionwiseBillPrinting")
                Else
                    Me.m_DivisionwiseBillPrinting = Value
                    Me.DirtyFields("DivisionwiseBillPrinting") = "DivisionwiseBillPrinting"
                    Me.AssignmentParams("@param_DivisionwiseBillPrinting") = Value
                End If
            Else
                Throw New NoCurrentDeliveryTypeException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Both constructors pass their arguments to the base wrapper and then set Table to
    ''' "DeliveryTypes", the same name the DeleteAll statements use. They are Protected because the
    ''' class is MustInherit, so a derived type must expose them.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "DeliveryTypes"
    End Sub
    ''' <summary>
    ''' Condition and IsLockRequired go to the base constructor unchanged. When omitted, the lock
    ''' flag defaults to False and Transaction to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "DeliveryTypes"
    End Sub
    ''' <summary>
    ''' Copies one row from a reader already positioned on it into the backing fields, bypassing the
    ''' setters. Loading therefore neither checks IsAffected or ExpressionParams nor marks anything
    ''' dirty or queues parameters. Columns are found by name, so their order in the result set does
    ''' not matter, but GetOrdinal fails if any of the 24 names is absent. A DB null leaves the
    ''' field with its previous value rather than resetting it, so reusing an object across rows can
    ''' carry values over.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryCode"))) Then
                ' CType converts the boxed column value at run time. For example, a 64-bit value
                ' of 3 becomes Integer 3, while one beyond Integer range raises an overflow and
                ' aborts the load with earlier fields already overwritten.
                Me.m_DeliveryCode = CType(Reader.GetValue(Reader.GetOrdinal("DeliveryCode")), Integer)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryName"))) Then
                Me.m_DeliveryName = CType(Reader.GetValue(Reader.GetOrdinal("DeliveryName")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("RateCategory"))) Then
                Me.m_RateCategory = CType(Reader.GetValue(Reader.GetOrdinal("RateCategory")), Integer)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("RateType"))) Then
                Me.m_RateType = CType(Reader.GetValue(Reader.GetOrdinal("RateType")), Integer)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("isActive"))) Then
                Me.m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) Then
                Me.m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) Then
                Me.m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser"))) Then
                Me.m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser"))) Then
                Me.m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("TableService"))) Then
                Me.m_TableService = CType(Reader.GetValue(Reader.GetOrdinal("TableService")), Boolean)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SalesRepCompulsory"))) Then
                Me.m_SalesRepCompulsory = CType(Reader.GetValue(Reader.GetOrdinal("SalesRepCompulsory")), Integer)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCompulsory"))) Then
                Me.m_CustomerCompulsory = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCompulsory")), Integer)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("OtherCharges"))) Then
                Me.m_OtherCharges = CType(Reader.GetValue(Reader.GetOrdinal("OtherCharges")), Boolean)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("OtherChargeCode"))) Then
                Me.m_OtherChargeCode = CType(Reader.GetValue(Reader.GetOrdinal("OtherChargeCode")), Integer)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ChargeType"))) Then
                Me.m_ChargeType = CType(Reader.GetValue(Reader.GetOrdinal("ChargeType")), Integer)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ChargeValue"))) Then
                Me.m_ChargeValue = CType(Reader.GetValue(Reader.GetOrdinal("ChargeValue")), Double)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SettlementType"))) Then
                Me.m_SettlementType = CType(Reader.GetValue(Reader.GetOrdinal("SettlementType")), Integer)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("IstrackingNeeded"))) Then
                Me.m_IstrackingNeeded = CType(Reader.GetValue(Reader.GetOrdinal("IstrackingNeeded")), Boolean)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DefaultDiscountPercentage"))) Then
                Me.m_DefaultDiscountPercentage = CType(Reader.GetValue(Reader.GetOrdinal("DefaultDiscountPercentage")), Double)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("MaximumDiscountPercentage"))) Then
                Me.m_MaximumDiscountPercentage = CType(Reader.GetValue(Reader.GetOrdinal("MaximumDiscountPercentage")), Double)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Billcount"))) Then
                Me.m_Billcount = CType(Reader.GetValue(Reader.GetOrdinal("Billcount")), Integer)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DefaultSeries"))) Then
                Me.m_DefaultSeries = CType(Reader.GetValue(Reader.GetOrdinal("DefaultSeries")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ValidSeries"))) Then
                Me.m_ValidSeries = CType(Reader.GetValue(Reader.GetOrdinal("ValidSeries")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DivisionwiseBillPrinting"))) Then
                Me.m_DivisionwiseBillPrinting = CType(Reader.GetValue(Reader.GetOrdinal("DivisionwiseBillPrinting")), Boolean)
            End If
        Catch ex As Exception
            ' Any failure reaches the caller, and fields assigned before the failing column keep
            ' their new values.
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Queues values by column name without touching the backing fields or running the property
    ''' setters. IsAffected and ExpressionParams are not checked, and the getters keep returning the
    ''' old cached values. Keys are not matched against any property, so a misspelt key is queued as
    ''' given.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim key As String
            For Each key In PropertyTable.Keys
                ' The DirtyFields key and the parameter name both drop any spaces. For example, key
                ' "Bill count" gives DirtyFields("Billcount") and
                ' AssignmentParams("@param_Billcount"). An empty table queues nothing.
                Me.DirtyFields(Replace(key.ToString, " ", "")) = "" & Replace(key.ToString, " ", "") & ""
                ' The value is queued exactly as the table holds it, with no type conversion, so a
                ' string "5" given for Billcount is queued as a string.
                Me.AssignmentParams("@param_" & Replace(key.ToString, " ", "")) = PropertyTable(key)
            Next
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the caller's table in place. For each key, spaces are removed, the public property of
    ''' that name is found by reflection on the runtime type, and its getter's value replaces the
    ''' entry under the original key. For example, key "Delivery Name" reads property DeliveryName
    ''' and stores its value back under "Delivery Name".
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' The keys are copied to a second table first because assigning PropertyTable(key) while
        ' enumerating PropertyTable.Keys would invalidate the enumerator. Looping over the copy
        ' lets the original be updated during the loop.
        Dim XPropertyTable As New Hashtable
        Try
            Dim XCurrentType As System.Type = Me.GetType
            Dim key As String
            For Each key In PropertyTable.Keys
                XPropertyTable.Add(key, PropertyTable(key))
            Next
            For Each key In XPropertyTable.Keys
                Dim XProp As System.Reflection.PropertyInfo = XCurrentType.GetProperty(Replace(key, " ", ""))
                ' An unknown key throws PropertyNotFoundException naming type DeliveryType, even
                ' for a derived class. Keys are visited in Hashtable order, so whichever entries
                ' came first are already replaced and the table is left partly updated. A getter
                ' that throws NoCurrentDeliveryTypeException reaches the caller wrapped in a
                ' TargetInvocationException by reflection.
                If (Not XProp Is Nothing) Then
                    PropertyTable(key) = XProp.GetValue(Me, Nothing)
                Else
                    Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type DeliveryType", Replace(key, " ", ""), "DeliveryType")
                End If
            Next
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every row of DeliveryTypes using the caller's command, whose Connection, CommandText
    ''' and Transaction are overwritten, and returns the count reported by ExecuteNonQuery. Being
    ''' Shared, it needs no loaded instance and ignores IsAffected and any queued changes. With
    ''' Trans left as Nothing, the command runs outside any transaction.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            Dim OSql As String = "DELETE FROM DeliveryTypes"
            With Cmd
                .Connection = Con
                .CommandText = OSql
                .Transaction = Trans
                ' On an empty table the statement succeeds and the result is 0.
                Dim RowsAffected As Integer = .ExecuteNonQuery
                DeleteAll = RowsAffected
            End With
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    ''' <summary>
    ''' Appends Condition verbatim after WHERE, so it must be a complete SQL predicate using the
    ''' table's own column names. For example, "isActive = 0" produces "DELETE FROM DeliveryTypes
    ''' WHERE isActive = 0" and returns the number of inactive rows removed. An empty Condition
    ''' leaves a bare WHERE, which the database rejects.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            Dim OSql As String = "DELETE FROM DeliveryTypes WHERE " & Condition
            With Cmd
                .Connection = Con
                .CommandText = OSql
                .Transaction = Trans
                Dim RowsAffected As Integer = .ExecuteNonQuery
                DeleteAll = RowsAffected
            End With
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
End Class
