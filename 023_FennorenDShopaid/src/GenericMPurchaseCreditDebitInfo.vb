' Holds one row of the MPurchaseCreditDebitInfo table as typed fields, loads them from a data
' reader and records changes for the base wrapper to write back. Each property getter returns its
' field only while IsAffected is false and throws NoCurrentMPurchaseCreditDebitInfoException
' otherwise. Each setter applies the same check, then rejects a column already claimed in
' ExpressionParams. It then stores the value, marks the column in DirtyFields and records it in
' AssignmentParams under an "@param_" key. The constructors set Table after the base call, and
' SetFieldValuesToFieldMembers fills the fields directly, bypassing that tracking.
Imports Fennoren
Imports Fennoren.SqlDBUtil
''' <summary>
''' MustInherit, so only a subclass can be created, and that subclass reaches the protected
''' constructors and can override the reader mapping.
''' </summary>
<Serializable()> Public MustInherit Class GenericMPurchaseCreditDebitInfo
    Inherits GenericWrapper
#Region " Class Member Declarations "
    ''' <summary>
    ''' Each field backs one property and one column of the same name. A field that is never set and
    ''' never read from a non-NULL column keeps its type default: 0 for numbers, False for
    ''' DcSaveTag, Nothing for strings, and the earliest Date value for dates.
    ''' </summary>
    Private m_ID, m_GrnNumber As Integer, m_GrnDate As Date, m_CreditDebitId As Int32, m_Amount As Double, m_TransDateTime As Date, m_InvStatus, m_ModifiedBy As String, m_ModifiedDate As Date, m_ModifyCount As Integer, m_TempSaveTag As Byte, m_DcSaveTag As Boolean, m_InvoiceSeries As String, m_SeriesTransID As Byte, m_TransNo As String
    ''' <summary>
    ''' Every property below follows this pattern, so a change to the rules here must be repeated
    ''' for each column.
    ''' </summary>
    Public Property ID() As Integer
		Get
			If Not IsAffected Then Return m_ID
			Throw New NoCurrentMPurchaseCreditDebitInfoException
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				' A column cannot carry both an expression and a literal value, so the setter
				' throws ExpressionFoundException with the property name before touching any
				' state, leaving the field and both collections unchanged.
				If ExpressionParams.ContainsKey("@param_ID") Then Throw New ExpressionFoundException("ID")
				m_ID = Value
				' Key and value are both the column name, so setting the same property twice
				' overwrites the entry rather than adding a second one.
				DirtyFields("ID") = "ID"
				' The key is the column name with the "@param_" prefix, the same key the
				' expression check looks up. A second assignment replaces the first, so only the
				' last value set is recorded.
				AssignmentParams("@param_ID") = Value
			Else
				Throw New NoCurrentMPurchaseCreditDebitInfoException
			End If
		End Set
	End Property

    Public Property GrnNumber() As Integer
        Get
            If Not IsAffected Then Return m_GrnNumber
            Throw New NoCurrentMPurchaseCreditDebitInfoException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrnNumber") Then Throw New ExpressionFoundException("GrnNumber")
                m_GrnNumber = Value
                DirtyFields("GrnNumber") = "GrnNumber"
                AssignmentParams("@param_GrnNumber") = Value
            Else
                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property GrnDate() As Date
        Get
            If Not IsAffected Then Return m_GrnDate
            Throw New NoCurrentMPurchaseCreditDebitInfoException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrnDate") Then Throw New ExpressionFoundException("GrnDate")
                m_GrnDate = Value
                DirtyFields("GrnDate") = "GrnDate"
                AssignmentParams("@param_GrnDate") = Value
            Else
                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property CreditDebitId() As Int32
        Get
            If Not IsAffected Then Return m_CreditDebitId
            Throw New NoCurrentMPurchaseCreditDebitInfoException
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreditDebitId") Then Throw New ExpressionFoundException("CreditDebitId")
                m_CreditDebitId = Value
                DirtyFields("CreditDebitId") = "CreditDebitId"
                AssignmentParams("@param_CreditDebitId") = Value
            Else
                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Amount travels as a Double both in the field and in AssignmentParams, so decimal amounts are
    ''' held in binary floating point rather than as exact decimals.
    ''' </summary>
    Public Property Amount() As Double
        Get
            If Not IsAffected Then Return m_Amount
            Throw New NoCurrentMPurchaseCreditDebitInfoException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Amount") Then Throw New ExpressionFoundException("Amount")
                m_Amount = Value
                DirtyFields("Amount") = "Amount"
                AssignmentParams("@param_Amount") = Value
            Else
                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property TransDateTime() As Date
        Get
            If Not IsAffected Then Return m_TransDateTime
            Throw New NoCurrentMPurchaseCreditDebitInfoException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransDateTime") Then Throw New ExpressionFoundException("TransDateTime")
                m_TransDateTime = Value
                DirtyFields("TransDateTime") = "TransDateTime"
                AssignmentParams("@param_TransDateTime") = Value
            Else
                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Can return Nothing when the column was NULL on load and no value has been set since.
    ''' </summary>
    Public Property InvStatus() As String
        Get
            If Not IsAffected Then Return m_InvStatus
            Throw New NoCurrentMPurchaseCreditDebitInfoException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InvStatus") Then Throw New ExpressionFoundException("InvStatus")
                m_InvStatus = Value
                DirtyFields("InvStatus") = "InvStatus"
                AssignmentParams("@param_InvStatus") = Value
            Else
                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then Return m_ModifiedDate
            Throw New NoCurrentMPurchaseCreditDebitInfoException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw New ExpressionFoundException("ModifiedDate")
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property ModifiedBy() As String
        Get
            If Not IsAffected Then Return m_ModifiedBy
            Throw New NoCurrentMPurchaseCreditDebitInfoException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedBy") Then Throw New ExpressionFoundException("ModifiedBy")
                m_ModifiedBy = Value
                DirtyFields("ModifiedBy") = "ModifiedBy"
                AssignmentParams("@param_ModifiedBy") = Value
            Else
                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read and written like any other column here. Nothing in this class increments it on its own.
    ''' </summary>
    Public Property ModifyCount() As Integer
        Get
            If Not IsAffected Then Return m_ModifyCount
            Throw New NoCurrentMPurchaseCreditDebitInfoException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifyCount") Then Throw New ExpressionFoundException("ModifyCount")
                m_ModifyCount = Value
                DirtyFields("ModifyCount") = "ModifyCount"
                AssignmentParams("@param_ModifyCount") = Value
            Else
                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Byte limits this tag to values 0 through 255.
    ''' </summary>
    Public Property TempSaveTag() As Byte
        Get
            If Not IsAffected Then Return m_TempSaveTag
            Throw New NoCurrentMPurchaseCreditDebitInfoException
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TempSaveTag") Then Throw New ExpressionFoundException("TempSaveTag")
                m_TempSaveTag = Value
                DirtyFields("TempSaveTag") = "TempSaveTag"
                AssignmentParams("@param_TempSaveTag") = Value
            Else
                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property DcSaveTag() As Boolean
        Get
            If Not IsAffected Then Return m_DcSaveTag
            Throw New NoCurrentMPurchaseCreditDebitInfoException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DcSaveTag") Then Throw New ExpressionFoundException("DcSaveTag")
                m_DcSaveTag = Value
                DirtyFields("DcSaveTag") = "DcSaveTag"
                AssignmentParams("@param_DcSaveTag") = Value
            Else
                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property InvoiceSeries() As String
        Get
            If Not IsAffected Then Return m_InvoiceSeries
            Throw New NoCurrentMPurchaseCreditDebitInfoException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then Throw New ExpressionFoundException("InvoiceSeries")
                m_InvoiceSeries = Value
                DirtyFields("InvoiceSeries") = "InvoiceSeries"
                AssignmentParams("@param_InvoiceSeries") = Value
            Else
                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Also a Byte, so the same 0 through 255 range applies as for TempSaveTag.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If Not IsAffected Then Return m_SeriesTransID
            Throw New NoCurrentMPurchaseCreditDebitInfoException
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then Throw New ExpressionFoundException("SeriesTransID")
                m_SeriesTransID = Value
                DirtyFields("SeriesTransID") = "SeriesTransID"
                AssignmentParams("@param_SeriesTransID") = Value
            Else
                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property TransNo() As String
        Get
            If Not IsAffected Then Return m_TransNo
            Throw New NoCurrentMPurchaseCreditDebitInfoException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
                m_TransNo = Value
                DirtyFields("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = Value
            Else
                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

#End Region
    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so any work done inside the base
    ''' constructor runs before Table holds this table's name.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "MPurchaseCreditDebitInfo"
    End Sub

    ''' <summary>
    ''' Passes the condition and lock flag straight to the base, with IsLockRequired defaulting to
    ''' False when omitted. As in the other constructor, Table is set only after the base call
    ''' completes.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "MPurchaseCreditDebitInfo"
    End Sub

    ''' <summary>
    ''' Looks each column up by name through GetOrdinal, so the column order of the query does not
    ''' matter, but every column listed must be present in the result set. Fields are written
    ''' directly, so loading never checks IsAffected or ExpressionParams and never adds entries to
    ''' DirtyFields or AssignmentParams.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' For each column, a NULL value is skipped and the field keeps its previous value. For
            ' example, if ID is NULL on a fresh object, m_ID stays 0. Otherwise CType converts the
            ' boxed reader value to the field's type.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) Then m_GrnNumber = CType(Reader.GetValue(Reader.GetOrdinal("GrnNumber")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) Then m_GrnDate = CType(Reader.GetValue(Reader.GetOrdinal("GrnDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditDebitId")) Then m_CreditDebitId = CType(Reader.GetValue(Reader.GetOrdinal("CreditDebitId")), Int32)
            ' CType converts whatever numeric type the provider returns, such as a Decimal, into
            ' Double, which may round the stored amount.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then m_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Amount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransDateTime")) Then m_TransDateTime = CType(Reader.GetValue(Reader.GetOrdinal("TransDateTime")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvStatus")) Then m_InvStatus = CType(Reader.GetValue(Reader.GetOrdinal("InvStatus")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedBy")) Then m_ModifiedBy = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedBy")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifyCount")) Then m_ModifyCount = CType(Reader.GetValue(Reader.GetOrdinal("ModifyCount")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempSaveTag")) Then m_TempSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("TempSaveTag")), Byte)
            ' CType to Boolean also accepts numeric provider values, turning zero into False and
            ' any other number into True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DcSaveTag")) Then m_DcSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("DcSaveTag")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then m_InvoiceSeries = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
            ' Assignments run in order, so if a later column fails, the fields read before it keep
            ' their new values and the object is left partly loaded.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
        Catch ex As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a value CType cannot convert, also closes the reader
            ' before the exception is thrown again to the caller.
            Reader.Close()
            Throw ex
        End Try
    End Sub
End Class
