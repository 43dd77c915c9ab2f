Imports System.Data
Imports Fennoren
Imports System.Data.SqlClient
''' <summary>
''' Base record for the TempSavePurchaseCreditDebitInfo table. Every getter and setter throws
''' NoCurrentTempSavePurchaseCreditDebitInfoException while IsAffected is true. Every setter follows
''' the same guard, track and parameter steps as ID.
''' </summary>
<Serializable()> Public MustInherit Class GenericTempSavePurchaseCreditDebitInfo
    Inherits GenericWrapper
#Region "PrivateFields"
''' <summary>
''' Each m_ member starts at its type's default until a load or a setter writes it: 0 for the Int32,
''' Double and Byte members, Nothing for the String members, DateTime.MinValue for the DateTime
''' members and False for m_DcSaveTag.
''' </summary>
Private m_ID As System.Int32
Private m_GrnNumber As System.Int32
Private m_GrnDate As System.DateTime
Private m_CreditDebitId As System.Int32
''' <summary>
''' Amount is a binary Double, so a decimal amount such as 0.1 is held as its nearest binary value
''' rather than exactly.
''' </summary>
Private m_Amount As System.Double
Private m_TransDateTime As System.DateTime
''' <summary>
''' InvStatus, ModifiedBy, InvoiceSeries and TransNo stay Nothing when never set and when their
''' column is NULL on load, so a caller reading them must allow for Nothing.
''' </summary>
Private m_InvStatus As System.String
Private m_ModifiedDate As System.DateTime
Private m_ModifiedBy As System.String
Private m_ModifyCount As System.Int32
''' <summary>
''' TempSaveTag and SeriesTransID are Byte, so both hold only 0 to 255.
''' </summary>
Private m_TempSaveTag As System.Byte
''' <summary>
''' A NULL DcSaveTag column leaves this False, so through the property a NULL and a stored false
''' look the same.
''' </summary>
Private m_DcSaveTag As System.Boolean
Private m_InvoiceSeries As System.String
Private m_SeriesTransID As System.Byte
Private m_TransNo As System.String

        #End Region

#Region "Public Properties of TempSavePurchaseCreditDebitInfo"
''' <summary>
''' ID has a public setter like every other column, so assigning it is tracked in Dirtyfields and
''' Assignmentparams just as any other field would be.
''' </summary>
Public Property ID As System.Int32
Get
' Reads throw once IsAffected is true rather than return values that may no longer match the
' stored row.
If Not IsAffected Then
Return Me.m_ID
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Get
Set (Value As System.Int32)
If Not IsAffected Then
' The ExpressionParams check runs before anything is stored. A field already bound to an
' expression throws ExpressionFoundException and leaves the member, Dirtyfields and
' Assignmentparams unchanged.
If Me.ExpressionParams.ContainsKey("@param_ID") Then
Throw New ExpressionFoundException("ID")
End If
' Nothing checks or converts Value here; range and format rules, if any, are left to the caller
' and the database.
Me.m_ID = Value
' Dirtyfields is keyed by property name, so setting a field twice lists it once. Assignmentparams
' keeps only the latest value under "@param_" plus the name, for example "@param_ID".
Dirtyfields("ID") = "ID"
Assignmentparams("@param_ID") = Value
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Set
End Property
Public Property GrnNumber As System.Int32
Get
If Not IsAffected Then
Return Me.m_GrnNumber
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Get
Set (Value As System.Int32)
If Not IsAffected Then
If Me.ExpressionParams.ContainsKey("@param_GrnNumber") Then
Throw New ExpressionFoundException("GrnNumber")
End If
Me.m_GrnNumber = Value
Dirtyfields("GrnNumber") = "GrnNumber"
Assignmentparams("@param_GrnNumber") = Value
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Set
End Property
''' <summary>
''' GrnDate accepts any DateTime, including DateTime.MinValue, with no range check before it is
''' tracked.
''' </summary>
Public Property GrnDate As System.DateTime
Get
If Not IsAffected Then
Return Me.m_GrnDate
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Get
Set (Value As System.DateTime)
If Not IsAffected Then
If Me.ExpressionParams.ContainsKey("@param_GrnDate") Then
Throw New ExpressionFoundException("GrnDate")
End If
Me.m_GrnDate = Value
Dirtyfields("GrnDate") = "GrnDate"
Assignmentparams("@param_GrnDate") = Value
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Set
End Property
Public Property CreditDebitId As System.Int32
Get
If Not IsAffected Then
Return Me.m_CreditDebitId
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Get
Set (Value As System.Int32)
If Not IsAffected Then
If Me.ExpressionParams.ContainsKey("@param_CreditDebitId") Then
Throw New ExpressionFoundException("CreditDebitId")
End If
Me.m_CreditDebitId = Value
Dirtyfields("CreditDebitId") = "CreditDebitId"
Assignmentparams("@param_CreditDebitId") = Value
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Set
End Property
Public Property Amount As System.Double
Get
If Not IsAffected Then
Return Me.m_Amount
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Get
Set (Value As System.Double)
If Not IsAffected Then
If Me.ExpressionParams.ContainsKey("@param_Amount") Then
Throw New ExpressionFoundException("Amount")
End If
Me.m_Amount = Value
Dirtyfields("Amount") = "Amount"
Assignmentparams("@param_Amount") = Value
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Set
End Property
Public Property TransDateTime As System.DateTime
Get
If Not IsAffected Then
Return Me.m_TransDateTime
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Get
Set (Value As System.DateTime)
If Not IsAffected Then
If Me.ExpressionParams.ContainsKey("@param_TransDateTime") Then
Throw New ExpressionFoundException("TransDateTime")
End If
Me.m_TransDateTime = Value
Dirtyfields("TransDateTime") = "TransDateTime"
Assignmentparams("@param_TransDateTime") = Value
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Set
End Property
''' <summary>
''' The setter accepts Nothing or an empty string, and that same reference is stored in both the
''' member and Assignmentparams.
''' </summary>
Public Property InvStatus As System.String
Get
If Not IsAffected Then
Return Me.m_InvStatus
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Get
Set (Value As System.String)
If Not IsAffected Then
If Me.ExpressionParams.ContainsKey("@param_InvStatus") Then
Throw New ExpressionFoundException("InvStatus")
End If
Me.m_InvStatus = Value
Dirtyfields("InvStatus") = "InvStatus"
Assignmentparams("@param_InvStatus") = Value
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Set
End Property
Public Property ModifiedDate As System.DateTime
Get
If Not IsAffected Then
Return Me.m_ModifiedDate
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Get
Set (Value As System.DateTime)
If Not IsAffected Then
If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
Throw New ExpressionFoundException("ModifiedDate")
End If
Me.m_ModifiedDate = Value
Dirtyfields("ModifiedDate") = "ModifiedDate"
Assignmentparams("@param_ModifiedDate") = Value
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Set
End Property
Public Property ModifiedBy As System.String
Get
If Not IsAffected Then
Return Me.m_ModifiedBy
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Get
Set (Value As System.String)
If Not IsAffected Then
If Me.ExpressionParams.ContainsKey("@param_ModifiedBy") Then
Throw New ExpressionFoundException("ModifiedBy")
End If
Me.m_ModifiedBy = Value
Dirtyfields("ModifiedBy") = "ModifiedBy"
Assignmentparams("@param_ModifiedBy") = Value
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Set
End Property
''' <summary>
''' ModifyCount only stores what the caller assigns; nothing here increments it.
''' </summary>
Public Property ModifyCount As System.Int32
Get
If Not IsAffected Then
Return Me.m_ModifyCount
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Get
Set (Value As System.Int32)
If Not IsAffected Then
If Me.ExpressionParams.ContainsKey("@param_ModifyCount") Then
Throw New ExpressionFoundException("ModifyCount")
End If
Me.m_ModifyCount = Value
Dirtyfields("ModifyCount") = "ModifyCount"
Assignmentparams("@param_ModifyCount") = Value
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Set
End Property
''' <summary>
''' Because the setter takes a Byte, a caller holding an Integer such as 300 fails at its own
''' conversion before this setter is reached.
''' </summary>
Public Property TempSaveTag As System.Byte
Get
If Not IsAffected Then
Return Me.m_TempSaveTag
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Get
Set (Value As System.Byte)
If Not IsAffected Then
If Me.ExpressionParams.ContainsKey("@param_TempSaveTag") Then
Throw New ExpressionFoundException("TempSaveTag")
End If
Me.m_TempSaveTag = Value
Dirtyfields("TempSaveTag") = "TempSaveTag"
Assignmentparams("@param_TempSaveTag") = Value
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Set
End Property
Public Property DcSaveTag As System.Boolean
Get
If Not IsAffected Then
Return Me.m_DcSaveTag
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Get
Set (Value As System.Boolean)
If Not IsAffected Then
If Me.ExpressionParams.ContainsKey("@param_DcSaveTag") Then
Throw New ExpressionFoundException("DcSaveTag")
End If
Me.m_DcSaveTag = Value
Dirtyfields("DcSaveTag") = "DcSaveTag"
Assignmentparams("@param_DcSaveTag") = Value
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Set
End Property
Public Property InvoiceSeries As System.String
Get
If Not IsAffected Then
Return Me.m_InvoiceSeries
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Get
Set (Value As System.String)
If Not IsAffected Then
If Me.ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
Throw New ExpressionFoundException("InvoiceSeries")
End If
Me.m_InvoiceSeries = Value
Dirtyfields("InvoiceSeries") = "InvoiceSeries"
Assignmentparams("@param_InvoiceSeries") = Value
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Set
End Property
Public Property SeriesTransID As System.Byte
Get
If Not IsAffected Then
Return Me.m_SeriesTransID
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Get
Set (Value As System.Byte)
If Not IsAffected Then
If Me.ExpressionParams.ContainsKey("@param_SeriesTransID") Then
Throw New ExpressionFoundException("SeriesTransID")
End If
Me.m_SeriesTransID = Value
Dirtyfields("SeriesTransID") = "SeriesTransID"
Assignmentparams("@param_SeriesTransID") = Value
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Set
End Property
''' <summary>
''' TransNo is the last tracked column; a new column needs a field, a property in this same guard,
''' track and parameter pattern, and a matching read in SetFieldValuesToFieldMembers.
''' </summary>
Public Property TransNo As System.String
Get
If Not IsAffected Then
Return Me.m_TransNo
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Get
Set (Value As System.String)
If Not IsAffected Then
If Me.ExpressionParams.ContainsKey("@param_TransNo") Then
Throw New ExpressionFoundException("TransNo")
End If
Me.m_TransNo = Value
Dirtyfields("TransNo") = "TransNo"
Assignmentparams("@param_TransNo") = Value
Else
Throw New NoCurrentTempSavePurchaseCreditDebitInfoException
End If
End Set
End Property
#End Region
#Region "Public Constructors"
''' <summary>
''' Builds a record with no row condition; Transaction may be left as Nothing.
''' </summary>
Protected Sub New(Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
' Connection and the optional Transaction are handed to the base as given, with no null check
' here.
MyBase.New(Connection, Transaction)
' Table is set only after MyBase.New returns. The missing-column message in
' SetFieldValuesToFieldMembers includes this name.
Table = "TempSavePurchaseCreditDebitInfo"
End Sub
''' <summary>
''' Condition, Transaction and IsLockRequired go to the base unchanged; IsLockRequired defaults to
''' False.
''' </summary>
Protected Sub New(Condition As String, Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
' Condition is passed through as text; how it selects the row is up to the base class.
MyBase.New(Condition, Connection, Transaction, IsLockRequired)
Table = "TempSavePurchaseCreditDebitInfo"
End Sub
#End Region
    #Region "Protected Overrides Methods"
    ''' <summary>
    ''' Loading writes the m_ fields directly, bypassing the properties, so it adds nothing to
    ''' Dirtyfields or Assignmentparams and does not check IsAffected or ExpressionParams.
    ''' </summary>
    Protected  Overridable Sub SetFieldValuesToFieldMembers(Reader As IDataReader)
    ' The columns are read in order inside one Try, so a failure on a later column leaves the
    ' members read before it already updated; the load is not all-or-nothing.
    Try
' A NULL column is skipped, so its member keeps the value it already had, for example 0 for ID,
' Nothing for InvStatus or DateTime.MinValue for GrnDate on a new object.
If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
' Each column name is looked up twice, once for the NULL test and once for the value. A name the
' reader lacks makes GetOrdinal throw IndexOutOfRangeException, which the first Catch turns into a
' message.
Me.m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
End If
If Not Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) Then
' GetValue returns Object, and the assignment converts it at run time to the member's type, so a
' column whose value cannot convert throws an exception that the second Catch handles.
Me.m_GrnNumber = Reader.GetValue(Reader.GetOrdinal("GrnNumber"))
End If
If Not Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) Then
Me.m_GrnDate = Reader.GetValue(Reader.GetOrdinal("GrnDate"))
End If
If Not Reader.IsDBNull(Reader.GetOrdinal("CreditDebitId")) Then
Me.m_CreditDebitId = Reader.GetValue(Reader.GetOrdinal("CreditDebitId"))
End If
If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then
' A numeric column of another type, such as a decimal one, is widened or narrowed into the Double
' member at this step, with any precision loss that brings.
Me.m_Amount = Reader.GetValue(Reader.GetOrdinal("Amount"))
End If
If Not Reader.IsDBNull(Reader.GetOrdinal("TransDateTime")) Then
Me.m_TransDateTime = Reader.GetValue(Reader.GetOrdinal("TransDateTime"))
End If
If Not Reader.IsDBNull(Reader.GetOrdinal("InvStatus")) Then
Me.m_InvStatus = Reader.GetValue(Reader.GetOrdinal("InvStatus"))
End If
If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
Me.m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
End If
If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedBy")) Then
Me.m_ModifiedBy = Reader.GetValue(Reader.GetOrdinal("ModifiedBy"))
End If
If Not Reader.IsDBNull(Reader.GetOrdinal("ModifyCount")) Then
Me.m_ModifyCount = Reader.GetValue(Reader.GetOrdinal("ModifyCount"))
End If
If Not Reader.IsDBNull(Reader.GetOrdinal("TempSaveTag")) Then
' The conversion to Byte is checked: a stored value of 300 throws OverflowException here, the
' reader is closed and the exception is thrown again by the general Catch.
Me.m_TempSaveTag = Reader.GetValue(Reader.GetOrdinal("TempSaveTag"))
End If
If Not Reader.IsDBNull(Reader.GetOrdinal("DcSaveTag")) Then
' A bit column arrives as Boolean and is stored as it is.
Me.m_DcSaveTag = Reader.GetValue(Reader.GetOrdinal("DcSaveTag"))
End If
If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then
Me.m_InvoiceSeries = Reader.GetValue(Reader.GetOrdinal("InvoiceSeries"))
End If
If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
Me.m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
End If
If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
' Success ends here with the reader still open, so closing it on that path is left to the caller.
Me.m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
End If
  Catch objaob_IndexOutOfRangeException As IndexOutOfRangeException
' The reader is closed only on failure, before the error goes up, so a caller that catches either
' exception gets a reader it can no longer read.
Reader.Close()
' The IndexOutOfRangeException message is put where the field name goes. With SqlDataReader, whose
' message is the missing column name, a missing GrnNumber gives "The Field GrnNumber does not
' exist in table TempSavePurchaseCreditDebitInfo".
Throw New ApplicationException("The Field " + objaob_IndexOutOfRangeException.Message + " does not exist in table " + Me.Table)
Catch objaob_Exception As Exception
Reader.Close()
' Every other failure, including the run-time conversion errors from the assignments above, leaves
' this method as the same exception object once the reader is closed.
Throw objaob_Exception
End Try
    End Sub
    #End Region

End Class
