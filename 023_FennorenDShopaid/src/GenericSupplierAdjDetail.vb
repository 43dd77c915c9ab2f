' Maps one row of the SupplierAdjDetails table onto typed private fields and exposes each column
' as a read-write property for a derived class. Data comes in through
' SetFieldValuesToFieldMembers, which copies each non-NULL column of the current IDataReader row
' into its field. Changes go out through the property setters, which update the field and record
' the column in the inherited DirtyFields and AssignmentParams collections under the key "@param_"
' plus the column name. Every accessor first checks the inherited IsAffected flag, and a setter
' also rejects a column already listed in ExpressionParams.
Imports System.Data
Imports Fennoren.Win.Shopaid

''' <summary>
''' This is class was auto generated! Do not touch! To add additional functionality, see the SupplierAdjDetail Class.  
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSupplierAdjDetail
    Inherits Fennoren.GenericWrapper

#Region " Overridden Function "

    ''' <summary>
    ''' Copies the current reader row into all 43 backing fields, one column at a time in a fixed
    ''' order. Each column is looked up by name, so the column order in the query does not matter,
    ''' but all 43 names must be present. A NULL column is skipped rather than cleared, so its field
    ''' keeps what it held before: its type default (Nothing, 0 or DateTime.MinValue) on a fresh
    ''' object, or the earlier row's value if the same object is filled again.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' A failure anywhere in this block closes the reader before the exception leaves the
        ' method, whether the cause is a missing column or a value that will not convert. Fields
        ' assigned before the failing column keep their new values; there is no rollback.
        Try
            ' GetOrdinal is called twice for each column, once for the NULL test and once for the
            ' read. If SupplierCode is NULL in this row, m_SupplierCode stays Nothing on a newly
            ' built object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                ' GetValue returns Object, and this assignment converts it to the field's type at
                ' run time. A value that cannot be converted throws here and is handled by the
                ' general catch at the end.
                m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
                ' The field is an Integer, so a stored number outside the Int32 range, such as
                ' 3000000000, cannot be converted and ends in the general catch with the reader
                ' closed.
                m_SeriesTransId = Reader.GetValue(Reader.GetOrdinal("SeriesTransId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                ' String columns are copied as returned. No trimming or length check is applied,
                ' even though the column is described as very long text.
                m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                ' TransNo is kept as text, so a value such as "00045" keeps its leading zeros
                ' instead of becoming a number.
                m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentNumber")) Then
                m_AdjustmentNumber = Reader.GetValue(Reader.GetOrdinal("AdjustmentNumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentDate")) Then
                ' When AdjustmentDate is NULL on a fresh object, the field stays
                ' DateTime.MinValue, so a NULL date and a row never read give the same value.
                m_AdjustmentDate = Reader.GetValue(Reader.GetOrdinal("AdjustmentDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentTime")) Then
                ' AdjustmentTime is read into its own DateTime field. This method does not combine
                ' it with AdjustmentDate.
                m_AdjustmentTime = Reader.GetValue(Reader.GetOrdinal("AdjustmentTime"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
                m_BatchCode = Reader.GetValue(Reader.GetOrdinal("BatchCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
                m_BatchDescription = Reader.GetValue(Reader.GetOrdinal("BatchDescription"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
                ' The column is described as a date but the field is a DateTime, so whatever time
                ' portion the provider returns is kept unchanged.
                m_ExpiryDate = Reader.GetValue(Reader.GetOrdinal("ExpiryDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
                ' For example, a row with Quantity 10 and FreeQty NULL sets m_Quantity to 10 and
                ' leaves m_FreeQty at 0 on a fresh object, or at the previous row's free quantity
                ' if the object was filled before.
                m_Quantity = Reader.GetValue(Reader.GetOrdinal("Quantity"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
                m_FreeQty = Reader.GetValue(Reader.GetOrdinal("FreeQty"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQuantity")) Then
                ' The accepted and rejected quantities are copied as stored. No check here ties
                ' them to Quantity or FreeQty.
                m_AcceptedQuantity = Reader.GetValue(Reader.GetOrdinal("AcceptedQuantity"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedFreeQty")) Then
                m_AcceptedFreeQty = Reader.GetValue(Reader.GetOrdinal("AcceptedFreeQty"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQty")) Then
                m_RejectedQty = Reader.GetValue(Reader.GetOrdinal("RejectedQty"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedFreeQty")) Then
                m_RejectedFreeQty = Reader.GetValue(Reader.GetOrdinal("RejectedFreeQty"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
                ' Money and rate columns are all Doubles and are copied without rounding, so
                ' 12.345 stays 12.345.
                m_Rate = Reader.GetValue(Reader.GetOrdinal("Rate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) Then
                m_DiscPer = Reader.GetValue(Reader.GetOrdinal("DiscPer"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmount")) Then
                m_DiscAmount = Reader.GetValue(Reader.GetOrdinal("DiscAmount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscount")) Then
                m_OverallDiscount = Reader.GetValue(Reader.GetOrdinal("OverallDiscount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscValue")) Then
                m_OverallDiscValue = Reader.GetValue(Reader.GetOrdinal("OverallDiscValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
                m_GrossAmount = Reader.GetValue(Reader.GetOrdinal("GrossAmount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then
                m_VatAmount = Reader.GetValue(Reader.GetOrdinal("VatAmount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
                ' TotalAmount is read as stored, not recomputed from GrossAmount and VatAmount.
                m_TotalAmount = Reader.GetValue(Reader.GetOrdinal("TotalAmount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
                m_SalePrice = Reader.GetValue(Reader.GetOrdinal("SalePrice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
                m_SaleUnit = Reader.GetValue(Reader.GetOrdinal("SaleUnit"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
                m_PurchaseTaxCode = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchType")) Then
                ' m_BatchType is a Byte although the column is described as numeric. A stored 7
                ' converts to 7, but 300 (above the Byte limit of 255) or a negative number raises
                ' an OverflowException, which the general catch passes on after closing the
                ' reader.
                m_BatchType = Reader.GetValue(Reader.GetOrdinal("BatchType"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RateMode")) Then
                ' RateMode is also held in a Byte although the column is described as integer, so
                ' the same 0 to 255 limit applies.
                m_RateMode = Reader.GetValue(Reader.GetOrdinal("RateMode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LessPercentage")) Then
                m_LessPercentage = Reader.GetValue(Reader.GetOrdinal("LessPercentage"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
                m_ReferenceNumber = Reader.GetValue(Reader.GetOrdinal("ReferenceNumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
                m_TerminalNumber = Reader.GetValue(Reader.GetOrdinal("TerminalNumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryBatchCode")) Then
                m_ExpiryBatchCode = Reader.GetValue(Reader.GetOrdinal("ExpiryBatchCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                ' Id is read like any other column. This method does not check that it is non-zero
                ' or unique.
                m_Id = Reader.GetValue(Reader.GetOrdinal("Id"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
                ' ReferenceDate, like the other DateTime fields, stays DateTime.MinValue on a
                ' fresh object when the column is NULL.
                m_ReferenceDate = Reader.GetValue(Reader.GetOrdinal("ReferenceDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
                m_SalesTaxCode = Reader.GetValue(Reader.GetOrdinal("SalesTaxCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
                m_PurchasePrice = Reader.GetValue(Reader.GetOrdinal("PurchasePrice"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then
                m_FSF = Reader.GetValue(Reader.GetOrdinal("FSF"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then
                m_ItemCost = Reader.GetValue(Reader.GetOrdinal("ItemCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GenBatchCode")) Then
                ' This is the last lookup. A query that lacks only GenBatchCode still fills the
                ' first 42 fields before GetOrdinal throws and the missing-column path runs.
                m_GenBatchCode = Reader.GetValue(Reader.GetOrdinal("GenBatchCode"))
            End If
        Catch ex As IndexOutOfRangeException
            ' The reader is closed before the replacement exception is thrown, so the caller gets
            ' back a closed reader and cannot read further rows from it.
            Reader.Close()
            ' GetOrdinal reports an unknown column name with IndexOutOfRangeException. That
            ' exception is replaced by an ApplicationException whose text adds the Table value set
            ' by the constructors, so a schema mismatch shows which table was being read. The
            ' original exception is not attached as an inner exception; only its message is
            ' carried over.
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Every other failure, such as a conversion overflow or a provider error, takes this
            ' path.
            Reader.Close()
            ' After the reader is closed, the same exception object is thrown on to the caller.
            Throw ex
        End Try
    End Sub

#End Region

#Region " Fields "

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: SupplierCode, Type: text</li>
    '''<li>Length    : 1073741823</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_SupplierCode As String

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: SeriesTransId, Type: integer</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_SeriesTransId As Integer

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: SeriesName, Type: text</li>
    '''<li>Length    : 1073741823</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_SeriesName As String

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: TransNo, Type: text</li>
    '''<li>Length    : 1073741823</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_TransNo As String

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: AdjustmentNumber, Type: integer</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_AdjustmentNumber As Integer

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: AdjustmentDate, Type: datetime</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_AdjustmentDate As DateTime

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: AdjustmentTime, Type: datetime</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_AdjustmentTime As DateTime

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: ProductCode, Type: integer</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_ProductCode As Integer

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: BatchCode, Type: integer</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_BatchCode As Integer

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: BatchDescription, Type: text</li>
    '''<li>Length    : 1073741823</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_BatchDescription As String

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: ExpiryDate, Type: date</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_ExpiryDate As DateTime

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: Quantity, Type: double</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_Quantity As Double

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: FreeQty, Type: double</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_FreeQty As Double

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: AcceptedQuantity, Type: double</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_AcceptedQuantity As Double

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: AcceptedFreeQty, Type: double</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_AcceptedFreeQty As Double

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: RejectedQty, Type: double</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_RejectedQty As Double

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: RejectedFreeQty, Type: double</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_RejectedFreeQty As Double

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: Rate, Type: double</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_Rate As Double

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: DiscPer, Type: double</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_DiscPer As Double

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: DiscAmount, Type: double</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_DiscAmount As Double

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: OverallDiscount, Type: double</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_OverallDiscount As Double

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: OverallDiscValue, Type: double</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_OverallDiscValue As Double

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: GrossAmount, Type: double</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_GrossAmount As Double

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: VatAmount, Type: double</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_VatAmount As Double

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: TotalAmount, Type: double</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_TotalAmount As Double

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: MRP, Type: double</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_MRP As Double

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: SalePrice, Type: double</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_SalePrice As Double

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: SaleUnit, Type: double</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_SaleUnit As Double

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: PurchaseTaxCode, Type: integer</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_PurchaseTaxCode As Integer

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: BatchType, Type: numeric</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_BatchType As Byte

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: RateMode, Type: integer</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_RateMode As Byte

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: LessPercentage, Type: double</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_LessPercentage As Double

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: ReferenceNumber, Type: text</li>
    '''<li>Length    : 1073741823</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_ReferenceNumber As String

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: TerminalNumber, Type: integer</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_TerminalNumber As Integer

    '''<summary>
    '''GENERATED FROM TABLE SupplierAdjDetails.
    '''<ul>Field Information from Database: 
    '''<li>Name: ExpiryBatchCode, Type: integer</li>
    '''<li>Length    : 0</li>
    '''<li>Required  : False</li>
    '''</ul>
    '''</summary>  
    Private m_ExpiryBatchCode As Integer

    ''' <summary>
    ''' Backing field for the Id column, filled by SetFieldValuesToFieldMembers and changed through
    ''' the Id property. It is 0 until a non-NULL value is read or assigned.
    ''' </summary>
    Private m_Id As Integer
    ''' <summary>
    ''' Backing field for ReferenceDate. It holds DateTime.MinValue until a non-NULL value is read
    ''' or set.
    ''' </summary>
    Private m_ReferenceDate As DateTime
    ''' <summary>
    ''' Backing field for Remarks. It stays Nothing when the column is NULL on a newly built object.
    ''' </summary>
    Private m_Remarks As String
    ''' <summary>
    ''' Backing field for SalesTaxCode, held as an Integer alongside the separate m_PurchaseTaxCode.
    ''' </summary>
    Private m_SalesTaxCode As Integer
    ''' <summary>
    ''' Backing field for PurchasePrice, a Double kept apart from SalePrice and MRP; nothing in this
    ''' class derives one from another.
    ''' </summary>
    Private m_PurchasePrice As Double
    ''' <summary>
    ''' Backing field for the FSF column, a Double read only by SetFieldValuesToFieldMembers and the
    ''' FSF property.
    ''' </summary>
    Private m_FSF As Double
    ''' <summary>
    ''' Backing field for ItemCost, a Double copied as stored with no rounding.
    ''' </summary>
    Private m_ItemCost As Double
    ''' <summary>
    ''' Backing field for GenBatchCode, an Integer independent of m_BatchCode and m_ExpiryBatchCode.
    ''' </summary>
    Private m_GenBatchCode As Integer
#End Region
#Region " Properties "

    ''' <summary>
    ''' Read-write view of the SupplierCode column. Both accessors work only while the inherited
    ''' IsAffected flag is False. Once it is True, reading or writing throws
    ''' NoCurrentSupplierAdjDetailException, and the same gate guards every property below.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            ' The getter returns only the cached field and never queries the database. It shows
            ' the last value read by SetFieldValuesToFieldMembers or assigned through this setter.
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            ' IsAffected is checked first, so a blocked object records nothing in DirtyFields or
            ' AssignmentParams.
            If Not IsAffected Then
                ' A column whose parameter key is already in ExpressionParams cannot also take a
                ' plain value. The check runs before the field changes, so a rejected set leaves
                ' the field, DirtyFields and AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                End If
                m_SupplierCode = Value
                ' Marks the column as changed, using its own name as the key. The old value is not
                ' compared, so assigning the same text again still marks it.
                DirtyFields.Item("SupplierCode") = "SupplierCode"
                ' Stores the value under "@param_SupplierCode", the same key the ExpressionParams
                ' test uses, which ties each column to one parameter name. For example,
                ' SupplierCode = "S01" leaves m_SupplierCode as "S01", DirtyFields("SupplierCode")
                ' as "SupplierCode" and AssignmentParams("@param_SupplierCode") as "S01".
                AssignmentParams("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer view of SeriesTransId, with the same IsAffected gate and write sequence as
    ''' SupplierCode.
    ''' </summary>
    Public Property SeriesTransId() As Integer
        Get
            If Not IsAffected Then
                Return m_SeriesTransId
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                ' For example, if ExpressionParams already holds "@param_SeriesTransId", setting
                ' SeriesTransId = 4 throws ExpressionFoundException("SeriesTransId") and
                ' m_SeriesTransId keeps its earlier value.
                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                    Throw New ExpressionFoundException("SeriesTransId")
                End If
                m_SeriesTransId = Value
                DirtyFields.Item("SeriesTransId") = "SeriesTransId"
                AssignmentParams("@param_SeriesTransId") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String view of SeriesName. A Nothing assignment is accepted and stored in both the field and
    ''' AssignmentParams without any check.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Not IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                End If
                m_SeriesName = Value
                DirtyFields.Item("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransNo is a String property, and values pass through unchanged with no parsing or trimming.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                End If
                m_TransNo = Value
                DirtyFields.Item("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer view of AdjustmentNumber. Once IsAffected is True, its getter throws instead of
    ''' returning a default.
    ''' </summary>
    Public Property AdjustmentNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_AdjustmentNumber
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustmentNumber") Then
                    Throw New ExpressionFoundException("AdjustmentNumber")
                End If
                m_AdjustmentNumber = Value
                DirtyFields.Item("AdjustmentNumber") = "AdjustmentNumber"
                ' After a successful set, the getter returns the new number at once, before
                ' anything is saved.
                AssignmentParams("@param_AdjustmentNumber") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime view of AdjustmentDate. On an object whose row had a NULL date, the getter returns
    ''' DateTime.MinValue, the field's default.
    ''' </summary>
    Public Property AdjustmentDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_AdjustmentDate
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustmentDate") Then
                    Throw New ExpressionFoundException("AdjustmentDate")
                End If
                m_AdjustmentDate = Value
                DirtyFields.Item("AdjustmentDate") = "AdjustmentDate"
                AssignmentParams("@param_AdjustmentDate") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AdjustmentTime is a separate DateTime from AdjustmentDate. Setting one does not touch the
    ''' other's field, dirty entry or parameter.
    ''' </summary>
    Public Property AdjustmentTime() As DateTime
        Get
            If Not IsAffected Then
                Return m_AdjustmentTime
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AdjustmentTime") Then
                    Throw New ExpressionFoundException("AdjustmentTime")
                End If
                m_AdjustmentTime = Value
                DirtyFields.Item("AdjustmentTime") = "AdjustmentTime"
                AssignmentParams("@param_AdjustmentTime") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer view of ProductCode. The setter accepts any Integer, including 0 or a negative
    ''' number, with no range check in this class.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = Value
                DirtyFields.Item("ProductCode") = "ProductCode"
                AssignmentParams("@param_ProductCode") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchCode, ExpiryBatchCode and GenBatchCode are three independent Integer columns. Each has
    ''' its own parameter key and dirty entry, so changing one marks only that column.
    ''' </summary>
    Public Property BatchCode() As Integer
        Get
            If Not IsAffected Then
                Return m_BatchCode
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchCode") Then
                    Throw New ExpressionFoundException("BatchCode")
                End If
                m_BatchCode = Value
                DirtyFields.Item("BatchCode") = "BatchCode"
                AssignmentParams("@param_BatchCode") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String view of BatchDescription. An empty string and Nothing are both stored as given.
    ''' </summary>
    Public Property BatchDescription() As String
        Get
            If Not IsAffected Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then
                    Throw New ExpressionFoundException("BatchDescription")
                End If
                m_BatchDescription = Value
                DirtyFields.Item("BatchDescription") = "BatchDescription"
                AssignmentParams("@param_BatchDescription") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Exposes the date-typed ExpiryDate column as a DateTime. Any time portion passed to the
    ''' setter goes into AssignmentParams unchanged.
    ''' </summary>
    Public Property ExpiryDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ExpiryDate
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryDate") Then
                    Throw New ExpressionFoundException("ExpiryDate")
                End If
                m_ExpiryDate = Value
                DirtyFields.Item("ExpiryDate") = "ExpiryDate"
                AssignmentParams("@param_ExpiryDate") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    Public Property Quantity() As Double
        Get
            If Not IsAffected Then
                Return m_Quantity
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Quantity") Then
                    Throw New ExpressionFoundException("Quantity")
                End If
                m_Quantity = Value
                DirtyFields.Item("Quantity") = "Quantity"
                AssignmentParams("@param_Quantity") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeQty is a Double set on its own, and nothing here links it to Quantity.
    ''' </summary>
    Public Property FreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_FreeQty
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeQty") Then
                    Throw New ExpressionFoundException("FreeQty")
                End If
                m_FreeQty = Value
                DirtyFields.Item("FreeQty") = "FreeQty"
                AssignmentParams("@param_FreeQty") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No property in this class keeps AcceptedQuantity plus RejectedQty equal to Quantity. Each of
    ''' these Doubles is assigned independently.
    ''' </summary>
    Public Property AcceptedQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_AcceptedQuantity
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AcceptedQuantity") Then
                    Throw New ExpressionFoundException("AcceptedQuantity")
                End If
                m_AcceptedQuantity = Value
                DirtyFields.Item("AcceptedQuantity") = "AcceptedQuantity"
                AssignmentParams("@param_AcceptedQuantity") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AcceptedFreeQty is independent of FreeQty and RejectedFreeQty in the same way.
    ''' </summary>
    Public Property AcceptedFreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_AcceptedFreeQty
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AcceptedFreeQty") Then
                    Throw New ExpressionFoundException("AcceptedFreeQty")
                End If
                m_AcceptedFreeQty = Value
                DirtyFields.Item("AcceptedFreeQty") = "AcceptedFreeQty"
                AssignmentParams("@param_AcceptedFreeQty") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' RejectedQty is set and read without checking it against Quantity, so a value larger than
    ''' Quantity is accepted.
    ''' </summary>
    Public Property RejectedQty() As Double
        Get
            If Not IsAffected Then
                Return m_RejectedQty
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RejectedQty") Then
                    Throw New ExpressionFoundException("RejectedQty")
                End If
                m_RejectedQty = Value
                DirtyFields.Item("RejectedQty") = "RejectedQty"
                AssignmentParams("@param_RejectedQty") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' RejectedFreeQty follows the same rule: it is stored as given, with no comparison to FreeQty.
    ''' </summary>
    Public Property RejectedFreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_RejectedFreeQty
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RejectedFreeQty") Then
                    Throw New ExpressionFoundException("RejectedFreeQty")
                End If
                m_RejectedFreeQty = Value
                DirtyFields.Item("RejectedFreeQty") = "RejectedFreeQty"
                AssignmentParams("@param_RejectedFreeQty") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double view of Rate. Changing it does not update DiscAmount, GrossAmount or any other amount
    ''' column.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If Not IsAffected Then
                Return m_Rate
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Rate") Then
                    Throw New ExpressionFoundException("Rate")
                End If
                m_Rate = Value
                DirtyFields.Item("Rate") = "Rate"
                AssignmentParams("@param_Rate") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscPer and DiscAmount are stored independently, so setting one does not derive the other.
    ''' </summary>
    Public Property DiscPer() As Double
        Get
            If Not IsAffected Then
                Return m_DiscPer
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscPer") Then
                    Throw New ExpressionFoundException("DiscPer")
                End If
                m_DiscPer = Value
                DirtyFields.Item("DiscPer") = "DiscPer"
                AssignmentParams("@param_DiscPer") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscAmount keeps whatever is assigned, even if it disagrees with DiscPer and Rate.
    ''' </summary>
    Public Property DiscAmount() As Double
        Get
            If Not IsAffected Then
                Return m_DiscAmount
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscAmount") Then
                    Throw New ExpressionFoundException("DiscAmount")
                End If
                m_DiscAmount = Value
                DirtyFields.Item("DiscAmount") = "DiscAmount"
                AssignmentParams("@param_DiscAmount") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' OverallDiscount and OverallDiscValue are two separate Double columns, neither computed from
    ''' the other in this class.
    ''' </summary>
    Public Property OverallDiscount() As Double
        Get
            If Not IsAffected Then
                Return m_OverallDiscount
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OverallDiscount") Then
                    Throw New ExpressionFoundException("OverallDiscount")
                End If
                m_OverallDiscount = Value
                DirtyFields.Item("OverallDiscount") = "OverallDiscount"
                AssignmentParams("@param_OverallDiscount") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    Public Property OverallDiscValue() As Double
        Get
            If Not IsAffected Then
                Return m_OverallDiscValue
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OverallDiscValue") Then
                    Throw New ExpressionFoundException("OverallDiscValue")
                End If
                m_OverallDiscValue = Value
                DirtyFields.Item("OverallDiscValue") = "OverallDiscValue"
                AssignmentParams("@param_OverallDiscValue") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' GrossAmount is a stored Double, not a calculated total.
    ''' </summary>
    Public Property GrossAmount() As Double
        Get
            If Not IsAffected Then
                Return m_GrossAmount
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrossAmount") Then
                    Throw New ExpressionFoundException("GrossAmount")
                End If
                m_GrossAmount = Value
                DirtyFields.Item("GrossAmount") = "GrossAmount"
                AssignmentParams("@param_GrossAmount") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' VatAmount is held separately and not derived from PurchaseTaxCode or SalesTaxCode here.
    ''' </summary>
    Public Property VatAmount() As Double
        Get
            If Not IsAffected Then
                Return m_VatAmount
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VatAmount") Then
                    Throw New ExpressionFoundException("VatAmount")
                End If
                m_VatAmount = Value
                DirtyFields.Item("VatAmount") = "VatAmount"
                AssignmentParams("@param_VatAmount") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotalAmount is not computed from GrossAmount and VatAmount. Whatever is read or assigned is
    ''' kept as it is.
    ''' </summary>
    Public Property TotalAmount() As Double
        Get
            If Not IsAffected Then
                Return m_TotalAmount
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalAmount") Then
                    Throw New ExpressionFoundException("TotalAmount")
                End If
                m_TotalAmount = Value
                DirtyFields.Item("TotalAmount") = "TotalAmount"
                AssignmentParams("@param_TotalAmount") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double view of MRP, stored without rounding.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                End If
                m_MRP = Value
                DirtyFields.Item("MRP") = "MRP"
                AssignmentParams("@param_MRP") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalePrice is a Double kept separate from MRP and PurchasePrice.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If Not IsAffected Then
                Return m_SalePrice
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalePrice") Then
                    Throw New ExpressionFoundException("SalePrice")
                End If
                m_SalePrice = Value
                DirtyFields.Item("SalePrice") = "SalePrice"
                AssignmentParams("@param_SalePrice") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SaleUnit is held as a Double, so fractional values such as 0.5 are kept.
    ''' </summary>
    Public Property SaleUnit() As Double
        Get
            If Not IsAffected Then
                Return m_SaleUnit
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaleUnit") Then
                    Throw New ExpressionFoundException("SaleUnit")
                End If
                m_SaleUnit = Value
                DirtyFields.Item("SaleUnit") = "SaleUnit"
                AssignmentParams("@param_SaleUnit") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer view of PurchaseTaxCode, with no lookup or validation against any tax table.
    ''' </summary>
    Public Property PurchaseTaxCode() As Integer
        Get
            If Not IsAffected Then
                Return m_PurchaseTaxCode
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
                    Throw New ExpressionFoundException("PurchaseTaxCode")
                End If
                m_PurchaseTaxCode = Value
                DirtyFields.Item("PurchaseTaxCode") = "PurchaseTaxCode"
                AssignmentParams("@param_PurchaseTaxCode") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The property type is Byte, so a caller assigning an Integer relies on conversion at the call
    ''' site. A value such as 256 or -1 cannot fit and throws before the setter body runs.
    ''' </summary>
    Public Property BatchType() As Byte
        Get
            If Not IsAffected Then
                Return m_BatchType
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchType") Then
                    Throw New ExpressionFoundException("BatchType")
                End If
                m_BatchType = Value
                DirtyFields.Item("BatchType") = "BatchType"
                AssignmentParams("@param_BatchType") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' RateMode is also a Byte, so the same 0 to 255 limit applies when assigning to it.
    ''' </summary>
    Public Property RateMode() As Byte
        Get
            If Not IsAffected Then
                Return m_RateMode
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RateMode") Then
                    Throw New ExpressionFoundException("RateMode")
                End If
                m_RateMode = Value
                DirtyFields.Item("RateMode") = "RateMode"
                AssignmentParams("@param_RateMode") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double view of LessPercentage, stored as given without clamping to any range.
    ''' </summary>
    Public Property LessPercentage() As Double
        Get
            If Not IsAffected Then
                Return m_LessPercentage
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LessPercentage") Then
                    Throw New ExpressionFoundException("LessPercentage")
                End If
                m_LessPercentage = Value
                DirtyFields.Item("LessPercentage") = "LessPercentage"
                AssignmentParams("@param_LessPercentage") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String view of ReferenceNumber, passed through unchanged.
    ''' </summary>
    Public Property ReferenceNumber() As String
        Get
            If Not IsAffected Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                End If
                m_ReferenceNumber = Value
                DirtyFields.Item("ReferenceNumber") = "ReferenceNumber"
                AssignmentParams("@param_ReferenceNumber") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer view of TerminalNumber, accepted without any range check.
    ''' </summary>
    Public Property TerminalNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_TerminalNumber
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TerminalNumber") Then
                    Throw New ExpressionFoundException("TerminalNumber")
                End If
                m_TerminalNumber = Value
                DirtyFields.Item("TerminalNumber") = "TerminalNumber"
                AssignmentParams("@param_TerminalNumber") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ExpiryBatchCode is an Integer column kept apart from BatchCode.
    ''' </summary>
    Public Property ExpiryBatchCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ExpiryBatchCode
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryBatchCode") Then
                    Throw New ExpressionFoundException("ExpiryBatchCode")
                End If
                m_ExpiryBatchCode = Value
                DirtyFields.Item("ExpiryBatchCode") = "ExpiryBatchCode"
                AssignmentParams("@param_ExpiryBatchCode") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    Public Property Id() As Integer
        Get
            If Not IsAffected Then
                Return m_Id
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New ExpressionFoundException("Id")
                End If
                m_Id = Value
                DirtyFields.Item("Id") = "Id"
                AssignmentParams("@param_Id") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime view of ReferenceDate, which reads as DateTime.MinValue when the loaded row had it
    ''' NULL.
    ''' </summary>
    Public Property ReferenceDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ReferenceDate
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
                    Throw New ExpressionFoundException("ReferenceDate")
                End If
                m_ReferenceDate = Value
                DirtyFields.Item("ReferenceDate") = "ReferenceDate"
                AssignmentParams("@param_ReferenceDate") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String view of Remarks. Nothing is returned when the column was NULL on a fresh object.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                End If
                m_Remarks = Value
                DirtyFields.Item("Remarks") = "Remarks"
                AssignmentParams("@param_Remarks") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalesTaxCode is an Integer independent of PurchaseTaxCode, with its own dirty entry and
    ''' parameter.
    ''' </summary>
    Public Property SalesTaxCode() As Integer
        Get
            If Not IsAffected Then
                Return m_SalesTaxCode
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
                    Throw New ExpressionFoundException("SalesTaxCode")
                End If
                m_SalesTaxCode = Value
                DirtyFields.Item("SalesTaxCode") = "SalesTaxCode"
                AssignmentParams("@param_SalesTaxCode") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double view of PurchasePrice, separate from ItemCost.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If Not IsAffected Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                    Throw New ExpressionFoundException("PurchasePrice")
                End If
                m_PurchasePrice = Value
                DirtyFields.Item("PurchasePrice") = "PurchasePrice"
                AssignmentParams("@param_PurchasePrice") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' FSF is exposed as a Double through the same gate, expression check and three writes as every
    ''' other column.
    ''' </summary>
    Public Property FSF() As Double
        Get
            If Not IsAffected Then
                Return m_FSF
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FSF") Then
                    Throw New ExpressionFoundException("FSF")
                End If
                m_FSF = Value
                DirtyFields.Item("FSF") = "FSF"
                AssignmentParams("@param_FSF") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ItemCost is stored as given and not derived from PurchasePrice or Rate here.
    ''' </summary>
    Public Property ItemCost() As Double
        Get
            If Not IsAffected Then
                Return m_ItemCost
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ItemCost") Then
                    Throw New ExpressionFoundException("ItemCost")
                End If
                m_ItemCost = Value
                DirtyFields.Item("ItemCost") = "ItemCost"
                AssignmentParams("@param_ItemCost") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

    Public Property GenBatchCode() As Integer
        Get
            If Not IsAffected Then
                Return m_GenBatchCode
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Get
        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GenBatchCode") Then
                    Throw New ExpressionFoundException("GenBatchCode")
                End If
                m_GenBatchCode = Value
                DirtyFields.Item("GenBatchCode") = "GenBatchCode"
                AssignmentParams("@param_GenBatchCode") = Value
            Else
                Throw New NoCurrentSupplierAdjDetailException()
            End If
        End Set
    End Property

#End Region
#Region " Constructors "
    ''' <summary>
    ''' Protected, so only derived classes can call it. It takes a connection and an optional
    ''' transaction but no condition, and passes both to the base constructor.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is set only after MyBase.New returns. From then on, it is the name that the
        ' missing-column error in SetFieldValuesToFieldMembers reports.
        Table = "SupplierAdjDetails"
    End Sub

    ''' <summary>
    ''' Passes a condition string and the IsLockRequired flag (default False) to the base
    ''' constructor along with the connection and optional transaction. How they are applied is
    ''' decided by the base class.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Set after the base call, as in the first constructor, so both construction paths end
        ' with the same Table value.
        Table = "SupplierAdjDetails"
    End Sub
#End Region

End Class
