' Maps one row of the ProductEnquiry table onto typed members and tracks which of them a caller
' changes. Subclasses build it through the protected constructors, which pass the connection, the
' optional transaction, and optionally a condition and a lock flag to GenericWrapper, and then
' name the table. SetFieldValuesToFieldMembers copies a reader's row into the private fields,
' reading each column by name. Each property getter and setter first requires IsAffected to be
' False. A setter then refuses a field already present in ExpressionParams, stores the value, and
' records the change in DirtyFields and under an "@param_" key in AssignmentParams, which is state
' shared with the base class.
Imports System.Data.SqlClient
Imports Fennoren

''' <summary>
''' MustInherit, so only a subclass can be created. Marked Serializable so its private fields take
''' part in serialization.
''' </summary>
<Serializable()> Public MustInherit Class GenericProductEnquiry
  Inherits Fennoren.GenericWrapper

  ''' <summary>
  ''' There is one backing field per column of the same name. Each holds its type default (0,
  ''' Nothing or Date.MinValue) until a setter or a loaded non-NULL column fills it.
  ''' </summary>
  Private m_Id As Integer
  Private m_ProductName As String
  Private m_Packing As String
  Private m_Mrp As Double
  Private m_ManufacturerCode As String
  Private m_ManufacturerName As String
  Private m_SupplierCode As String
  Private m_SupplierName As String
  Private m_DoctorCode As String
  Private m_DoctorName As String
  Private m_CustomerCode As String
  Private m_CustomerName As String
  Private m_Phone As String
  Private m_Mobile As String
  Private m_DeliveryDate As Date
  Private m_DeliveryType As Integer
  Private m_Remarks As String
  Private m_Dateofentry As Date
  Private m_Username As String

  Public Property Id() As Integer
    Get
      ' A True IsAffected makes reads fail as well as writes, so code that only inspects a value
      ' must also do so while IsAffected is False.
      If Me.IsAffected = False Then
        Return m_Id
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Me.IsAffected = False Then
        ' The check runs before anything is stored, so a refused assignment leaves m_Id,
        ' DirtyFields and AssignmentParams exactly as they were.
        If Me.ExpressionParams.ContainsKey("@param_Id") = True Then
          Throw New ExpressionFoundException("Id")
        End If
        Me.m_Id = Value
        ' DirtyFields is keyed by the property name, so setting the same property twice keeps a
        ' single entry, and AssignmentParams then holds only the latest value.
        Me.DirtyFields("Id") = "Id"
        Me.AssignmentParams("@param_Id") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  Public Property ProductName() As String
    Get
      If Me.IsAffected = False Then
        Return m_ProductName
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As String)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_ProductName") = True Then
          Throw New ExpressionFoundException("ProductName")
        End If
        ' A Nothing value is accepted and recorded as Nothing in AssignmentParams; no length or
        ' format check is made here.
        Me.m_ProductName = Value
        Me.DirtyFields("ProductName") = "ProductName"
        Me.AssignmentParams("@param_ProductName") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  Public Property Packing() As String
    Get
      If Me.IsAffected = False Then
        Return m_Packing
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As String)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_Packing") = True Then
          Throw New ExpressionFoundException("Packing")
        End If
        Me.m_Packing = Value
        Me.DirtyFields("Packing") = "Packing"
        Me.AssignmentParams("@param_Packing") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Held as Double, so a loaded column value is converted by CType in
  ''' SetFieldValuesToFieldMembers. A NULL Mrp leaves 0 on a fresh object.
  ''' </summary>
  Public Property Mrp() As Double
    Get
      If Me.IsAffected = False Then
        Return m_Mrp
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As Double)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_Mrp") = True Then
          Throw New ExpressionFoundException("Mrp")
        End If
        Me.m_Mrp = Value
        Me.DirtyFields("Mrp") = "Mrp"
        Me.AssignmentParams("@param_Mrp") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Code and name are independent properties: setting ManufacturerCode does not change
  ''' ManufacturerName or check that the two agree. The same holds for the supplier, doctor and
  ''' customer pairs below.
  ''' </summary>
  Public Property ManufacturerCode() As String
    Get
      If Me.IsAffected = False Then
        Return m_ManufacturerCode
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As String)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_ManufacturerCode") = True Then
          Throw New ExpressionFoundException("ManufacturerCode")
        End If
        Me.m_ManufacturerCode = Value
        Me.DirtyFields("ManufacturerCode") = "ManufacturerCode"
        Me.AssignmentParams("@param_ManufacturerCode") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  Public Property ManufacturerName() As String
    Get
      If Me.IsAffected = False Then
        Return m_ManufacturerName
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As String)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_ManufacturerName") = True Then
          Throw New ExpressionFoundException("ManufacturerName")
        End If
        Me.m_ManufacturerName = Value
        Me.DirtyFields("ManufacturerName") = "ManufacturerName"
        Me.AssignmentParams("@param_ManufacturerName") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  Public Property SupplierCode() As String
    Get
      If Me.IsAffected = False Then
        Return m_SupplierCode
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As String)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_SupplierCode") = True Then
          Throw New ExpressionFoundException("SupplierCode")
        End If
        Me.m_SupplierCode = Value
        Me.DirtyFields("SupplierCode") = "SupplierCode"
        Me.AssignmentParams("@param_SupplierCode") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  Public Property SupplierName() As String
    Get
      If Me.IsAffected = False Then
        Return m_SupplierName
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As String)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_SupplierName") = True Then
          Throw New ExpressionFoundException("SupplierName")
        End If
        Me.m_SupplierName = Value
        Me.DirtyFields("SupplierName") = "SupplierName"
        Me.AssignmentParams("@param_SupplierName") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  Public Property DoctorCode() As String
    Get
      If Me.IsAffected = False Then
        Return m_DoctorCode
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As String)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_DoctorCode") = True Then
          Throw New ExpressionFoundException("DoctorCode")
        End If
        Me.m_DoctorCode = Value
        Me.DirtyFields("DoctorCode") = "DoctorCode"
        Me.AssignmentParams("@param_DoctorCode") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  Public Property DoctorName() As String
    Get
      If Me.IsAffected = False Then
        Return m_DoctorName
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As String)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_DoctorName") = True Then
          Throw New ExpressionFoundException("DoctorName")
        End If
        Me.m_DoctorName = Value
        Me.DirtyFields("DoctorName") = "DoctorName"
        Me.AssignmentParams("@param_DoctorName") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  Public Property CustomerCode() As String
    Get
      If Me.IsAffected = False Then
        Return m_CustomerCode
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As String)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_CustomerCode") = True Then
          Throw New ExpressionFoundException("CustomerCode")
        End If
        Me.m_CustomerCode = Value
        Me.DirtyFields("CustomerCode") = "CustomerCode"
        Me.AssignmentParams("@param_CustomerCode") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  Public Property CustomerName() As String
    Get
      If Me.IsAffected = False Then
        Return m_CustomerName
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As String)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_CustomerName") = True Then
          Throw New ExpressionFoundException("CustomerName")
        End If
        Me.m_CustomerName = Value
        Me.DirtyFields("CustomerName") = "CustomerName"
        Me.AssignmentParams("@param_CustomerName") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Phone and Mobile are kept as strings with no format check, so leading zeros and symbols
  ''' survive as entered.
  ''' </summary>
  Public Property Phone() As String
    Get
      If Me.IsAffected = False Then
        Return m_Phone
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As String)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_Phone") = True Then
          Throw New ExpressionFoundException("Phone")
        End If
        Me.m_Phone = Value
        Me.DirtyFields("Phone") = "Phone"
        Me.AssignmentParams("@param_Phone") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  Public Property Mobile() As String
    Get
      If Me.IsAffected = False Then
        Return m_Mobile
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As String)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_Mobile") = True Then
          Throw New ExpressionFoundException("Mobile")
        End If
        Me.m_Mobile = Value
        Me.DirtyFields("Mobile") = "Mobile"
        Me.AssignmentParams("@param_Mobile") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  ''' <summary>
  ''' If DeliveryDate was never set and was loaded from a NULL column, the getter returns
  ''' Date.MinValue rather than failing.
  ''' </summary>
  Public Property DeliveryDate() As Date
    Get
      If Me.IsAffected = False Then
        Return m_DeliveryDate
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As Date)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_DeliveryDate") = True Then
          Throw New ExpressionFoundException("DeliveryDate")
        End If
        Me.m_DeliveryDate = Value
        Me.DirtyFields("DeliveryDate") = "DeliveryDate"
        Me.AssignmentParams("@param_DeliveryDate") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Any Integer is accepted; no range check on DeliveryType is made in this class.
  ''' </summary>
  Public Property DeliveryType() As Integer
    Get
      If Me.IsAffected = False Then
        Return m_DeliveryType
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_DeliveryType") = True Then
          Throw New ExpressionFoundException("DeliveryType")
        End If
        Me.m_DeliveryType = Value
        Me.DirtyFields("DeliveryType") = "DeliveryType"
        Me.AssignmentParams("@param_DeliveryType") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  Public Property Remarks() As String
    Get
      If Me.IsAffected = False Then
        Return m_Remarks
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As String)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_Remarks") = True Then
          Throw New ExpressionFoundException("Remarks")
        End If
        Me.m_Remarks = Value
        Me.DirtyFields("Remarks") = "Remarks"
        Me.AssignmentParams("@param_Remarks") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Dateofentry is set like any other field; nothing in this class fills it automatically.
  ''' </summary>
  Public Property Dateofentry() As Date
    Get
      If Me.IsAffected = False Then
        Return m_Dateofentry
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As Date)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_Dateofentry") = True Then
          Throw New ExpressionFoundException("Dateofentry")
        End If
        Me.m_Dateofentry = Value
        Me.DirtyFields("Dateofentry") = "Dateofentry"
        Me.AssignmentParams("@param_Dateofentry") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  Public Property Username() As String
    Get
      If Me.IsAffected = False Then
        Return m_Username
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Get
    Set(ByVal Value As String)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_Username") = True Then
          Throw New ExpressionFoundException("Username")
        End If
        Me.m_Username = Value
        Me.DirtyFields("Username") = "Username"
        Me.AssignmentParams("@param_Username") = Value
      Else
        Throw New NoCurrentProductEnquiryException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Table is assigned only after the base constructor returns. SetFieldValuesToFieldMembers uses
  ''' it in its missing-column message.
  ''' </summary>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    Me.Table = "ProductEnquiry"
  End Sub

  ''' <summary>
  ''' Condition, Transaction and IsLockRequired are passed unchanged to the base constructor.
  ''' Transaction defaults to Nothing and IsLockRequired to False.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, _
                    ByVal Connection As IDbConnection, _
                    Optional ByVal Transaction As IDbTransaction = Nothing, _
                    Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Me.Table = "ProductEnquiry"
  End Sub


  ''' <summary>
  ''' Copies the reader's current row into the fields, looking each column up by name, so column
  ''' order in the result does not matter. The reader must already be positioned on a row, since
  ''' nothing here advances it. The Sub is Overridable, so a subclass can replace how the row is
  ''' read.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    Try
      ' A NULL column is skipped, so its field keeps what it held before. On a fresh object that
      ' is 0, Nothing or Date.MinValue; on a reused object it is the previous value.
      If Reader.IsDBNull(Reader.GetOrdinal("Id")) = False Then
        ' GetOrdinal is called twice per column, and a column name absent from the result raises
        ' IndexOutOfRangeException, which the first Catch handles.
        Me.m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("ProductName")) = False Then
        Me.m_ProductName = CType(Reader.GetValue(Reader.GetOrdinal("ProductName")), String)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("Packing")) = False Then
        Me.m_Packing = CType(Reader.GetValue(Reader.GetOrdinal("Packing")), String)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("Mrp")) = False Then
        Me.m_Mrp = CType(Reader.GetValue(Reader.GetOrdinal("Mrp")), Double)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) = False Then
        Me.m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), String)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("ManufacturerName")) = False Then
        Me.m_ManufacturerName = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerName")), String)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) = False Then
        Me.m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("SupplierName")) = False Then
        Me.m_SupplierName = CType(Reader.GetValue(Reader.GetOrdinal("SupplierName")), String)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("DoctorCode")) = False Then
        Me.m_DoctorCode = CType(Reader.GetValue(Reader.GetOrdinal("DoctorCode")), String)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("DoctorName")) = False Then
        Me.m_DoctorName = CType(Reader.GetValue(Reader.GetOrdinal("DoctorName")), String)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) = False Then
        Me.m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), String)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("CustomerName")) = False Then
        Me.m_CustomerName = CType(Reader.GetValue(Reader.GetOrdinal("CustomerName")), String)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("Phone")) = False Then
        Me.m_Phone = CType(Reader.GetValue(Reader.GetOrdinal("Phone")), String)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("Mobile")) = False Then
        Me.m_Mobile = CType(Reader.GetValue(Reader.GetOrdinal("Mobile")), String)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("DeliveryDate")) = False Then
        Me.m_DeliveryDate = CType(Reader.GetValue(Reader.GetOrdinal("DeliveryDate")), Date)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("DeliveryType")) = False Then
        Me.m_DeliveryType = CType(Reader.GetValue(Reader.GetOrdinal("DeliveryType")), Integer)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("Remarks")) = False Then
        Me.m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("Dateofentry")) = False Then
        Me.m_Dateofentry = CType(Reader.GetValue(Reader.GetOrdinal("Dateofentry")), Date)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("Username")) = False Then
        Me.m_Username = CType(Reader.GetValue(Reader.GetOrdinal("Username")), String)
      End If
    Catch oFieldEx As IndexOutOfRangeException
      ' The reader is closed before rethrowing on both failure paths, so the caller never gets an
      ' open reader back after an error. On success the reader stays open for the caller.
      Reader.Close()
      ' Fields assigned before the failing column keep their new values. The message combines the
      ' exception text with the table name.
      Throw New ApplicationException("The Field " & oFieldEx.Message & " does not exist in table " & Me.Table)
    Catch oEx As Exception
      Reader.Close()
      ' Any other failure, such as a column value CType cannot convert to the field's type, is
      ' rethrown after closing.
      Throw oEx
    End Try
  End Sub

End Class
