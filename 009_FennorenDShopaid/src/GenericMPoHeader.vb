' Maps one row of the MPoHeader table onto typed private fields and exposes each column as a
' property for derived wrapper classes. Rows are read from an IDataReader by
' SetFieldValuesToFieldMembers, which copies each non-null column into its field without marking
' anything as changed. Each property setter stores the value, records the column name in
' DirtyFields and records the value in AssignmentParams under an @param_ key; these collections
' belong to GenericWrapper. Every getter and setter first checks IsAffected and throws
' NoCurrentMPoHeaderException when it is true. A setter also refuses a column whose @param_ key is
' already present in ExpressionParams.
Imports System.Data
Imports Fennoren

''' <summary>
''' Represents generic properties and methods for MPoHeader table wrapper
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMPoHeader : Inherits GenericWrapper

#Region "MPoHeader Class Members"

  ''' <summary>
  ''' Backing fields, one per MPoHeader column. Each is written only by SetFieldValuesToFieldMembers
  ''' or by its own property setter, and a column read as null leaves its field holding whatever it
  ''' held before.
  ''' </summary>
  Private m_SeriesTransId As Integer
  Private m_Series As String
  Private m_SupplierCode As String
  Private m_PONumber As Integer
  ''' <summary>
  ''' DateTime fields start at DateTime.MinValue. Until a row is read or the property is set, PODate
  ''' and the other date properties return that value, and a null date column leaves it in place.
  ''' </summary>
  Private m_PODate As DateTime
  Private m_TransNo As String
  Private m_TotalItems As Integer
  ''' <summary>
  ''' Quantities and money totals are Double. The reader's Object value is converted on assignment,
  ''' so a decimal column value such as 10.25 ends up as the nearest Double.
  ''' </summary>
  Private m_TotalQty As Double
  Private m_TotalGross As Double
  Private m_TotalVat As Double
  Private m_TotalNet As Double
  Private m_Remarks As String
  Private m_UserName As String
  ''' <summary>
  ''' Boolean fields default to False, which is also what a null IsAutoPo or TransactionValidity
  ''' column leaves behind on a newly constructed instance.
  ''' </summary>
  Private m_IsAutoPo As Boolean
  Private m_TransactionValidity As Boolean
  Private m_CancelledDate As DateTime
  Private m_CancelledUser As String
  Private m_ApprovedBy As String
  Private m_POTime As DateTime
  Private m_PrintCount As Integer
  Private m_NoOfSplits As Integer
  Private m_DispatchDate As DateTime
  Private m_ChequeNo As String
  Private m_ModeofTransport As String
  Private m_Savetag As Integer
  ''' <summary>
  ''' m_id is loaded and assigned exactly like the other columns. Nothing in this class gives it
  ''' special handling.
  ''' </summary>
  Private m_id As Integer
  Private m_PoMode As Integer
  Private m_ActualTotalQty As Double
  Private m_DivisionCode As String

#End Region

#Region "MPoHeader Class Properties"

  ''' <summary>
  ''' Gets or sets the SeriesTransId field
  ''' </summary>
  Public Property SeriesTransId() As Integer
    Get
      ' Reading is refused while IsAffected is true, so callers must check it first or catch
      ' NoCurrentMPoHeaderException. The same guard opens every getter and setter in this class.
      If Not Me.IsAffected Then
        Return m_SeriesTransId
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        ' A column whose @param_ key is already in ExpressionParams cannot also take a plain
        ' value. The check runs before any write, so when it throws, m_SeriesTransId, DirtyFields
        ' and AssignmentParams are all left untouched.
        If Me.ExpressionParams.ContainsKey("@param_SeriesTransId") Then
          Throw New Fennoren.ExpressionFoundException("SeriesTransId")
        End If
        ' These three writes form the change record. The field serves later reads, DirtyFields
        ' names the column, and AssignmentParams holds the value under the same @param_ key that
        ' ExpressionParams is checked against.
        m_SeriesTransId = Value
        DirtyFields("SeriesTransId") = "SeriesTransId"
        AssignmentParams("@param_SeriesTransId") = Value
      Else
        ' Writing is refused while IsAffected is true. This guard runs before the ExpressionParams
        ' check, so when both would apply, NoCurrentMPoHeaderException is raised rather than
        ' ExpressionFoundException.
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the Series field
  ''' </summary>
  Public Property Series() As String
    Get
      If Not Me.IsAffected Then
        Return m_Series
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As String)
      ' Same guard order as SeriesTransId: IsAffected first, then the ExpressionParams key, then
      ' the three writes.
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_Series") Then
          Throw New Fennoren.ExpressionFoundException("Series")
        End If
        ' Strings are stored as given, including Nothing and empty strings. Whatever is passed,
        ' Nothing included, is also placed in AssignmentParams.
        m_Series = Value
        DirtyFields("Series") = "Series"
        AssignmentParams("@param_Series") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the SupplierCode field
  ''' </summary>
  Public Property SupplierCode() As String
    Get
      If Not Me.IsAffected Then
        Return m_SupplierCode
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        ' Example: if ExpressionParams already holds "@param_SupplierCode", assigning any supplier
        ' code throws ExpressionFoundException("SupplierCode") and m_SupplierCode keeps its
        ' previous value.
        If Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then
          Throw New Fennoren.ExpressionFoundException("SupplierCode")
        End If
        m_SupplierCode = Value
        DirtyFields("SupplierCode") = "SupplierCode"
        AssignmentParams("@param_SupplierCode") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the PONumber field
  ''' </summary>
  Public Property PONumber() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_PONumber
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        ' The ExpressionParams key is built from the property name with the "@param_" prefix. The
        ' name passed to ExpressionFoundException is the bare column name, so PONumber reports
        ' "PONumber".
        If Me.ExpressionParams.ContainsKey("@param_PONumber") Then
          Throw New Fennoren.ExpressionFoundException("PONumber")
        End If
        ' No range check is made, so zero or a negative PONumber is stored and recorded exactly
        ' like a positive one.
        m_PONumber = Value
        DirtyFields("PONumber") = "PONumber"
        AssignmentParams("@param_PONumber") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the PODate field
  ''' </summary>
  Public Property PODate() As DateTime
    Get
      If Not Me.IsAffected Then
        Return m_PODate
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As DateTime)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_PODate") Then
          Throw New Fennoren.ExpressionFoundException("PODate")
        End If
        ' The full DateTime, time of day included, is stored and recorded. POTime below is a
        ' separate column and is not derived from this value.
        m_PODate = Value
        DirtyFields("PODate") = "PODate"
        AssignmentParams("@param_PODate") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the TransNo field
  ''' </summary>
  Public Property TransNo() As String
    Get
      If Not Me.IsAffected Then
        Return m_TransNo
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_TransNo") Then
          Throw New Fennoren.ExpressionFoundException("TransNo")
        End If
        ' TransNo is a String column and is recorded with the key "@param_TransNo".
        m_TransNo = Value
        DirtyFields("TransNo") = "TransNo"
        AssignmentParams("@param_TransNo") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the TotalItems field
  ''' </summary>
  Public Property TotalItems() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_TotalItems
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_TotalItems") Then
          Throw New Fennoren.ExpressionFoundException("TotalItems")
        End If
        ' TotalItems is set independently of TotalQty and the other totals. Nothing here
        ' recomputes or cross-checks them.
        m_TotalItems = Value
        DirtyFields("TotalItems") = "TotalItems"
        AssignmentParams("@param_TotalItems") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the TotalQty field
  ''' </summary>
  Public Property TotalQty() As Double
    Get
      If Not Me.IsAffected Then
        Return m_TotalQty
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As Double)
      ' Example: setting TotalQty to 12.5 with no "@param_TotalQty" expression stores 12.5 in
      ' m_TotalQty, sets DirtyFields("TotalQty") to "TotalQty" and sets
      ' AssignmentParams("@param_TotalQty") to 12.5.
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_TotalQty") Then
          Throw New Fennoren.ExpressionFoundException("TotalQty")
        End If
        m_TotalQty = Value
        DirtyFields("TotalQty") = "TotalQty"
        AssignmentParams("@param_TotalQty") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the TotalGross field
  ''' </summary>
  Public Property TotalGross() As Double
    Get
      If Not Me.IsAffected Then
        Return m_TotalGross
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As Double)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_TotalGross") Then
          Throw New Fennoren.ExpressionFoundException("TotalGross")
        End If
        ' TotalGross, TotalVat and TotalNet are each stored as given. This class never derives one
        ' from the others, so keeping them consistent is up to the caller.
        m_TotalGross = Value
        DirtyFields("TotalGross") = "TotalGross"
        AssignmentParams("@param_TotalGross") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the TotalVat field
  ''' </summary>
  Public Property TotalVat() As Double
    Get
      If Not Me.IsAffected Then
        Return m_TotalVat
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As Double)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_TotalVat") Then
          Throw New Fennoren.ExpressionFoundException("TotalVat")
        End If
        ' A value of 0 is recorded like any other, so setting TotalVat to 0 still marks the column
        ' dirty.
        m_TotalVat = Value
        DirtyFields("TotalVat") = "TotalVat"
        AssignmentParams("@param_TotalVat") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the TotalNet field
  ''' </summary>
  Public Property TotalNet() As Double
    Get
      If Not Me.IsAffected Then
        Return m_TotalNet
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As Double)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_TotalNet") Then
          Throw New Fennoren.ExpressionFoundException("TotalNet")
        End If
        ' The setter does not compare against the current value. Assigning the value already held
        ' still adds the column to DirtyFields and AssignmentParams.
        m_TotalNet = Value
        DirtyFields("TotalNet") = "TotalNet"
        AssignmentParams("@param_TotalNet") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the Remarks field
  ''' </summary>
  Public Property Remarks() As String
    Get
      If Not Me.IsAffected Then
        Return m_Remarks
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_Remarks") Then
          Throw New Fennoren.ExpressionFoundException("Remarks")
        End If
        ' Remarks has no length check here, so any length limit on the column is enforced only at
        ' the database.
        m_Remarks = Value
        DirtyFields("Remarks") = "Remarks"
        AssignmentParams("@param_Remarks") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the UserName field
  ''' </summary>
  Public Property UserName() As String
    Get
      If Not Me.IsAffected Then
        Return m_UserName
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_UserName") Then
          Throw New Fennoren.ExpressionFoundException("UserName")
        End If
        ' UserName follows the same store, DirtyFields and AssignmentParams sequence as every
        ' other property.
        m_UserName = Value
        DirtyFields("UserName") = "UserName"
        AssignmentParams("@param_UserName") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the IsAutoPo field
  ''' </summary>
  Public Property IsAutoPo() As Boolean
    Get
      If Not Me.IsAffected Then
        Return m_IsAutoPo
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As Boolean)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_IsAutoPo") Then
          Throw New Fennoren.ExpressionFoundException("IsAutoPo")
        End If
        ' The Boolean is passed to AssignmentParams as a Boolean and is not converted to a number
        ' here.
        m_IsAutoPo = Value
        DirtyFields("IsAutoPo") = "IsAutoPo"
        AssignmentParams("@param_IsAutoPo") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the TransactionValidity field
  ''' </summary>
  Public Property TransactionValidity() As Boolean
    Get
      If Not Me.IsAffected Then
        Return m_TransactionValidity
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As Boolean)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") Then
          Throw New Fennoren.ExpressionFoundException("TransactionValidity")
        End If
        ' TransactionValidity has its own column and key. Setting it has no effect on
        ' CancelledDate or CancelledUser.
        m_TransactionValidity = Value
        DirtyFields("TransactionValidity") = "TransactionValidity"
        AssignmentParams("@param_TransactionValidity") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the CancelledDate field
  ''' </summary>
  Public Property CancelledDate() As DateTime
    Get
      If Not Me.IsAffected Then
        Return m_CancelledDate
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As DateTime)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_CancelledDate") Then
          Throw New Fennoren.ExpressionFoundException("CancelledDate")
        End If
        ' Leaving CancelledDate unset keeps it at DateTime.MinValue and keeps it out of
        ' DirtyFields, so it is absent from AssignmentParams.
        m_CancelledDate = Value
        DirtyFields("CancelledDate") = "CancelledDate"
        AssignmentParams("@param_CancelledDate") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the CancelledUser field
  ''' </summary>
  Public Property CancelledUser() As String
    Get
      If Not Me.IsAffected Then
        Return m_CancelledUser
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_CancelledUser") Then
          Throw New Fennoren.ExpressionFoundException("CancelledUser")
        End If
        ' CancelledUser is recorded independently of CancelledDate. Setting one does not set the
        ' other.
        m_CancelledUser = Value
        DirtyFields("CancelledUser") = "CancelledUser"
        AssignmentParams("@param_CancelledUser") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the ApprovedBy field
  ''' </summary>
  Public Property ApprovedBy() As String
    Get
      If Not Me.IsAffected Then
        Return m_ApprovedBy
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_ApprovedBy") Then
          Throw New Fennoren.ExpressionFoundException("ApprovedBy")
        End If
        m_ApprovedBy = Value
        DirtyFields("ApprovedBy") = "ApprovedBy"
        AssignmentParams("@param_ApprovedBy") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the POTime field
  ''' </summary>
  Public Property POTime() As DateTime
    Get
      If Not Me.IsAffected Then
        Return m_POTime
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As DateTime)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_POTime") Then
          Throw New Fennoren.ExpressionFoundException("POTime")
        End If
        ' POTime is a full DateTime kept separately from PODate.
        m_POTime = Value
        DirtyFields("POTime") = "POTime"
        AssignmentParams("@param_POTime") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the PrintCount field
  ''' </summary>
  Public Property PrintCount() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_PrintCount
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_PrintCount") Then
          Throw New Fennoren.ExpressionFoundException("PrintCount")
        End If
        ' Example: setting PrintCount to -1 is accepted, and m_PrintCount,
        ' DirtyFields("PrintCount") and AssignmentParams("@param_PrintCount") all take that value.
        m_PrintCount = Value
        DirtyFields("PrintCount") = "PrintCount"
        AssignmentParams("@param_PrintCount") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the NoOfSplits field
  ''' </summary>
  Public Property NoOfSplits() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_NoOfSplits
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_NoOfSplits") Then
          Throw New Fennoren.ExpressionFoundException("NoOfSplits")
        End If
        ' NoOfSplits is an Integer with no bounds check in this class.
        m_NoOfSplits = Value
        DirtyFields("NoOfSplits") = "NoOfSplits"
        AssignmentParams("@param_NoOfSplits") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the DispatchDate field
  ''' </summary>
  Public Property DispatchDate() As DateTime
    Get
      If Not Me.IsAffected Then
        Return m_DispatchDate
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As DateTime)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_DispatchDate") Then
          Throw New Fennoren.ExpressionFoundException("DispatchDate")
        End If
        m_DispatchDate = Value
        DirtyFields("DispatchDate") = "DispatchDate"
        AssignmentParams("@param_DispatchDate") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the ChequeNo field
  ''' </summary>
  Public Property ChequeNo() As String
    Get
      If Not Me.IsAffected Then
        Return m_ChequeNo
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_ChequeNo") Then
          Throw New Fennoren.ExpressionFoundException("ChequeNo")
        End If
        ' ChequeNo is a String, so leading zeros such as "000123" are kept exactly as given.
        m_ChequeNo = Value
        DirtyFields("ChequeNo") = "ChequeNo"
        AssignmentParams("@param_ChequeNo") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the ModeofTransport field
  ''' </summary>
  Public Property ModeofTransport() As String
    Get
      If Not Me.IsAffected Then
        Return m_ModeofTransport
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_ModeofTransport") Then
          Throw New Fennoren.ExpressionFoundException("ModeofTransport")
        End If
        m_ModeofTransport = Value
        DirtyFields("ModeofTransport") = "ModeofTransport"
        AssignmentParams("@param_ModeofTransport") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the Savetag field
  ''' </summary>
  Public Property Savetag() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_Savetag
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_Savetag") Then
          Throw New Fennoren.ExpressionFoundException("Savetag")
        End If
        ' Savetag follows the same three-write pattern and has no effect on any other field.
        m_Savetag = Value
        DirtyFields("Savetag") = "Savetag"
        AssignmentParams("@param_Savetag") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the id field
  ''' </summary>
  Public Property id() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_id
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_id") Then
          Throw New Fennoren.ExpressionFoundException("id")
        End If
        ' The key for this column is the lower-case "@param_id", matching the property name as
        ' written.
        m_id = Value
        DirtyFields("id") = "id"
        AssignmentParams("@param_id") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the PoMode field
  ''' </summary>
  Public Property PoMode() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_PoMode
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_PoMode") Then
          Throw New Fennoren.ExpressionFoundException("PoMode")
        End If
        ' PoMode is an Integer stored exactly as given.
        m_PoMode = Value
        DirtyFields("PoMode") = "PoMode"
        AssignmentParams("@param_PoMode") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the ActualTotalQty field
  ''' </summary>
  Public Property ActualTotalQty() As Double
    Get
      If Not Me.IsAffected Then
        Return m_ActualTotalQty
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As Double)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_ActualTotalQty") Then
          Throw New Fennoren.ExpressionFoundException("ActualTotalQty")
        End If
        ' ActualTotalQty is a separate column from TotalQty. Setting one leaves the other
        ' unchanged.
        m_ActualTotalQty = Value
        DirtyFields("ActualTotalQty") = "ActualTotalQty"
        AssignmentParams("@param_ActualTotalQty") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets the DivisionCode field
  ''' </summary>
  Public Property DivisionCode() As String
    Get
      If Not Me.IsAffected Then
        Return m_DivisionCode
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then
          Throw New Fennoren.ExpressionFoundException("DivisionCode")
        End If
        ' DivisionCode is the last mapped column and follows the same guard, store and record
        ' sequence as the rest.
        m_DivisionCode = Value
        DirtyFields("DivisionCode") = "DivisionCode"
        AssignmentParams("@param_DivisionCode") = Value
      Else
        Throw New NoCurrentMPoHeaderException
      End If
    End Set
  End Property

#End Region

  ''' <summary>
  ''' Initializes a new instance of the GenericMPoHeader class
  ''' </summary>
  ''' <param name="Connection"></param>
  ''' <remarks></remarks>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    ' The base constructor runs first with the connection and the optional transaction. Anything
    ' it does happens before Table is assigned.
    MyBase.New(Connection, Transaction)
    ' Table is set after MyBase.New returns, so any later base-class work on this instance targets
    ' MPoHeader.
    Me.Table = "MPoHeader"
  End Sub

  ''' <summary>
  ''' Initializes a new instance of the GenericMPoHeader class
  ''' </summary>
  ''' <param name="Condition"></param>
  ''' <param name="Connection"></param>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    ' Passes the condition string and the lock flag through unchanged. IsLockRequired defaults to
    ' False when omitted.
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    ' As in the other constructor, Table is assigned only after the base constructor has finished.
    Me.Table = "MPoHeader"
  End Sub

  ''' <summary>
  ''' When overridden in a derived class, sets the values of the matching fieldmembers and columns
  ''' </summary>
  ''' <param name="Reader">IDataReader</param>
  ''' <remarks></remarks>
  Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

    ' Each column is looked up by name. GetOrdinal throws when the reader lacks that column, so
    ' every column listed below must be present in the result set.
    Try

      ' A null column is skipped rather than assigned, because Nothing would not fit the
      ' value-typed fields. The field keeps its earlier value, for example 0 on a new instance.
      If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
        ' GetValue returns Object, and the assignment converts it to the field's type. A value
        ' that cannot be converted raises an exception, which stops the load partway through with
        ' the fields read so far already updated.
        m_SeriesTransId = Reader.GetValue(Reader.GetOrdinal("SeriesTransId"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("Series")) Then
        m_Series = Reader.GetValue(Reader.GetOrdinal("Series"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
        m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then
        m_PONumber = Reader.GetValue(Reader.GetOrdinal("PONumber"))
      End If

      ' Dates go through the same null check, so a null PODate leaves m_PODate at
      ' DateTime.MinValue on a new instance.
      If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then
        m_PODate = Reader.GetValue(Reader.GetOrdinal("PODate"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
        m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then
        m_TotalItems = Reader.GetValue(Reader.GetOrdinal("TotalItems"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then
        m_TotalQty = Reader.GetValue(Reader.GetOrdinal("TotalQty"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("TotalGross")) Then
        m_TotalGross = Reader.GetValue(Reader.GetOrdinal("TotalGross"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("TotalVat")) Then
        m_TotalVat = Reader.GetValue(Reader.GetOrdinal("TotalVat"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then
        m_TotalNet = Reader.GetValue(Reader.GetOrdinal("TotalNet"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
        m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
        m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
      End If

      ' A non-null IsAutoPo value is converted to Boolean on assignment. A numeric column value of
      ' 0 gives False and any other number gives True.
      If Not Reader.IsDBNull(Reader.GetOrdinal("IsAutoPo")) Then
        m_IsAutoPo = Reader.GetValue(Reader.GetOrdinal("IsAutoPo"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
        m_TransactionValidity = Reader.GetValue(Reader.GetOrdinal("TransactionValidity"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then
        m_CancelledDate = Reader.GetValue(Reader.GetOrdinal("CancelledDate"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then
        m_CancelledUser = Reader.GetValue(Reader.GetOrdinal("CancelledUser"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("ApprovedBy")) Then
        m_ApprovedBy = Reader.GetValue(Reader.GetOrdinal("ApprovedBy"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("POTime")) Then
        m_POTime = Reader.GetValue(Reader.GetOrdinal("POTime"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then
        m_PrintCount = Reader.GetValue(Reader.GetOrdinal("PrintCount"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfSplits")) Then
        m_NoOfSplits = Reader.GetValue(Reader.GetOrdinal("NoOfSplits"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("DispatchDate")) Then
        m_DispatchDate = Reader.GetValue(Reader.GetOrdinal("DispatchDate"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) Then
        m_ChequeNo = Reader.GetValue(Reader.GetOrdinal("ChequeNo"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("ModeofTransport")) Then
        m_ModeofTransport = Reader.GetValue(Reader.GetOrdinal("ModeofTransport"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("Savetag")) Then
        m_Savetag = Reader.GetValue(Reader.GetOrdinal("Savetag"))
      End If

      ' Only the m_ fields are written here. DirtyFields and AssignmentParams are left alone, so a
      ' freshly loaded row shows no pending changes.
      If Not Reader.IsDBNull(Reader.GetOrdinal("id")) Then
        m_id = Reader.GetValue(Reader.GetOrdinal("id"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("PoMode")) Then
        m_PoMode = Reader.GetValue(Reader.GetOrdinal("PoMode"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("ActualTotalQty")) Then
        m_ActualTotalQty = Reader.GetValue(Reader.GetOrdinal("ActualTotalQty"))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
        ' This is the last column read. The loader never checks IsAffected, so it fills the fields
        ' even when the properties would refuse access.
        m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
      End If

    Catch ex As Exception

      ' Any exception from the reader or from a conversion is rethrown to the caller. No field
      ' written before the failure is rolled back.
      Throw ex

    End Try

  End Sub

End Class
