' Maps one row of the PendingCCN table onto typed fields for classes that derive from this
' abstract wrapper. Every property is usable only while IsAffected is False. A setter then stores
' the value, marks the column in DirtyFields and records it in AssignmentParams under "@param_"
' plus the column name, unless an expression is already registered for that column. The
' constructors run the GenericWrapper constructor first and then set Table to "PendingCCN".
' SetFieldValuesToFieldMembers fills the fields from a data reader, and the shared DeleteAll
' overloads remove rows through a command the caller supplies.
Option Strict On

Imports System
Imports System.Data
Imports Fennoren

''' <summary>
''' Serializable lets the field values travel with a serialized instance. MustInherit combined with
''' protected constructors means only derived classes can be instantiated.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPendingCCN
    Inherits Fennoren.GenericWrapper


#Region " Private Fields "

   ''' <summary>
   ''' Backing fields hold the last loaded or assigned values. A database NULL is never written into
   ''' them, so they keep their type defaults (0, Nothing or Date.MinValue) unless set elsewhere.
   ''' </summary>
   Private m_Id As Long 
   Private m_CCNDate As Date 
   Private m_CCNTime As Date 
   Private m_CCNSeries As String 
   Private m_CCNNumber As Long 
   Private m_TransNo As String 
   Private m_UserName As String 
   Private m_ValidityDate As Date 
   Private m_CCNAmount As Double 
   Private m_AdjustedAmount As Double 
   Private m_CustomerCode As Integer 
   Private m_StoreCode As Integer 
   Private m_RegionCode As Integer 
   Private m_SentStatus As Integer 
#End Region


#Region " Public Fields "

   ''' <summary>
   ''' Every property below follows this same pattern. The getter throws
   ''' NoCurrentPendingCCNException when IsAffected is True. The setter checks IsAffected first,
   ''' then checks for an expression conflict, and only then assigns.
   ''' </summary>
   Public Property Id() As Long
      Get
         If Not Me.IsAffected Then
            Return m_Id
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Get
      Set(ByVal Value As Long)
         If Not Me.IsAffected Then
            ' A plain value cannot coexist with an expression registered for the same column.
            ' Assigning one throws ExpressionFoundException naming the property, and leaves the
            ' field, DirtyFields and AssignmentParams unchanged.
            If Me.ExpressionParams.ContainsKey("@param_Id") Then
               Throw New Fennoren.ExpressionFoundException("Id")
            Else
               m_Id = Value
               ' DirtyFields is keyed by column name, so repeated assignments keep a single entry.
               ' AssignmentParams is overwritten, so the last value wins. For example, setting Id
               ' to 5 and then to 7 leaves "@param_Id" holding 7.
               Me.DirtyFields("Id") = "Id"
               Me.AssignmentParams("@param_Id") = Value
            End If
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Set
   End Property

   ''' <summary>
   ''' CCNDate and CCNTime are both typed Date. Each is read from its own column, so the date part
   ''' and the time part are stored independently.
   ''' </summary>
   Public Property CCNDate() As Date
      Get
         If Not Me.IsAffected Then
            Return m_CCNDate
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Get
      Set(ByVal Value As Date)
         If Not Me.IsAffected Then
            If Me.ExpressionParams.ContainsKey("@param_CCNDate") Then
               Throw New Fennoren.ExpressionFoundException("CCNDate")
            Else
               m_CCNDate = Value
               Me.DirtyFields("CCNDate") = "CCNDate"
               Me.AssignmentParams("@param_CCNDate") = Value
            End If
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Set
   End Property

   Public Property CCNTime() As Date
      Get
         If Not Me.IsAffected Then
            Return m_CCNTime
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Get
      Set(ByVal Value As Date)
         If Not Me.IsAffected Then
            If Me.ExpressionParams.ContainsKey("@param_CCNTime") Then
               Throw New Fennoren.ExpressionFoundException("CCNTime")
            Else
               m_CCNTime = Value
               Me.DirtyFields("CCNTime") = "CCNTime"
               Me.AssignmentParams("@param_CCNTime") = Value
            End If
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Set
   End Property

   ''' <summary>
   ''' A String property may hold Nothing. Nothing is both the initial value and the value kept when
   ''' the CCNSeries column is NULL on load.
   ''' </summary>
   Public Property CCNSeries() As String
      Get
         If Not Me.IsAffected Then
            Return m_CCNSeries
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Get
      Set(ByVal Value As String)
         If Not Me.IsAffected Then
            If Me.ExpressionParams.ContainsKey("@param_CCNSeries") Then
               Throw New Fennoren.ExpressionFoundException("CCNSeries")
            Else
               ' The string is stored as passed, with no trimming, length check or empty-string
               ' handling.
               m_CCNSeries = Value
               Me.DirtyFields("CCNSeries") = "CCNSeries"
               Me.AssignmentParams("@param_CCNSeries") = Value
            End If
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Set
   End Property

   Public Property CCNNumber() As Long
      Get
         If Not Me.IsAffected Then
            Return m_CCNNumber
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Get
      Set(ByVal Value As Long)
         If Not Me.IsAffected Then
            If Me.ExpressionParams.ContainsKey("@param_CCNNumber") Then
               Throw New Fennoren.ExpressionFoundException("CCNNumber")
            Else
               m_CCNNumber = Value
               Me.DirtyFields("CCNNumber") = "CCNNumber"
               Me.AssignmentParams("@param_CCNNumber") = Value
            End If
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Set
   End Property

   Public Property TransNo() As String
      Get
         If Not Me.IsAffected Then
            Return m_TransNo
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Get
      Set(ByVal Value As String)
         If Not Me.IsAffected Then
            If Me.ExpressionParams.ContainsKey("@param_TransNo") Then
               Throw New Fennoren.ExpressionFoundException("TransNo")
            Else
               m_TransNo = Value
               Me.DirtyFields("TransNo") = "TransNo"
               Me.AssignmentParams("@param_TransNo") = Value
            End If
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Set
   End Property

   Public Property UserName() As String
      Get
         If Not Me.IsAffected Then
            Return m_UserName
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Get
      Set(ByVal Value As String)
         If Not Me.IsAffected Then
            If Me.ExpressionParams.ContainsKey("@param_UserName") Then
               Throw New Fennoren.ExpressionFoundException("UserName")
            Else
               m_UserName = Value
               Me.DirtyFields("UserName") = "UserName"
               Me.AssignmentParams("@param_UserName") = Value
            End If
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Set
   End Property

   Public Property ValidityDate() As Date
      Get
         If Not Me.IsAffected Then
            Return m_ValidityDate
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Get
      Set(ByVal Value As Date)
         If Not Me.IsAffected Then
            If Me.ExpressionParams.ContainsKey("@param_ValidityDate") Then
               Throw New Fennoren.ExpressionFoundException("ValidityDate")
            Else
               m_ValidityDate = Value
               Me.DirtyFields("ValidityDate") = "ValidityDate"
               Me.AssignmentParams("@param_ValidityDate") = Value
            End If
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Set
   End Property

   ''' <summary>
   ''' CCNAmount and AdjustedAmount are Double. Values loaded from a decimal column go through CType
   ''' conversion to Double.
   ''' </summary>
   Public Property CCNAmount() As Double
      Get
         If Not Me.IsAffected Then
            Return m_CCNAmount
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Get
      Set(ByVal Value As Double)
         If Not Me.IsAffected Then
            If Me.ExpressionParams.ContainsKey("@param_CCNAmount") Then
               Throw New Fennoren.ExpressionFoundException("CCNAmount")
            Else
               m_CCNAmount = Value
               Me.DirtyFields("CCNAmount") = "CCNAmount"
               Me.AssignmentParams("@param_CCNAmount") = Value
            End If
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Set
   End Property

   ''' <summary>
   ''' AdjustedAmount is stored separately from CCNAmount. Neither setter reads or changes the other
   ''' field.
   ''' </summary>
   Public Property AdjustedAmount() As Double
      Get
         If Not Me.IsAffected Then
            Return m_AdjustedAmount
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Get
      Set(ByVal Value As Double)
         If Not Me.IsAffected Then
            If Me.ExpressionParams.ContainsKey("@param_AdjustedAmount") Then
               Throw New Fennoren.ExpressionFoundException("AdjustedAmount")
            Else
               m_AdjustedAmount = Value
               Me.DirtyFields("AdjustedAmount") = "AdjustedAmount"
               Me.AssignmentParams("@param_AdjustedAmount") = Value
            End If
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Set
   End Property

   ''' <summary>
   ''' CustomerCode, StoreCode and RegionCode are 32-bit Integers. Under Option Strict, a loaded
   ''' value outside the Integer range fails in the CType conversion during
   ''' SetFieldValuesToFieldMembers.
   ''' </summary>
   Public Property CustomerCode() As Integer
      Get
         If Not Me.IsAffected Then
            Return m_CustomerCode
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Get
      Set(ByVal Value As Integer)
         If Not Me.IsAffected Then
            If Me.ExpressionParams.ContainsKey("@param_CustomerCode") Then
               Throw New Fennoren.ExpressionFoundException("CustomerCode")
            Else
               m_CustomerCode = Value
               Me.DirtyFields("CustomerCode") = "CustomerCode"
               Me.AssignmentParams("@param_CustomerCode") = Value
            End If
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Set
   End Property

   Public Property StoreCode() As Integer
      Get
         If Not Me.IsAffected Then
            Return m_StoreCode
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Get
      Set(ByVal Value As Integer)
         If Not Me.IsAffected Then
            If Me.ExpressionParams.ContainsKey("@param_StoreCode") Then
               Throw New Fennoren.ExpressionFoundException("StoreCode")
            Else
               m_StoreCode = Value
               Me.DirtyFields("StoreCode") = "StoreCode"
               Me.AssignmentParams("@param_StoreCode") = Value
            End If
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Set
   End Property

   Public Property RegionCode() As Integer
      Get
         If Not Me.IsAffected Then
            Return m_RegionCode
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Get
      Set(ByVal Value As Integer)
         If Not Me.IsAffected Then
            If Me.ExpressionParams.ContainsKey("@param_RegionCode") Then
               Throw New Fennoren.ExpressionFoundException("RegionCode")
            Else
               m_RegionCode = Value
               Me.DirtyFields("RegionCode") = "RegionCode"
               Me.AssignmentParams("@param_RegionCode") = Value
            End If
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Set
   End Property

   ''' <summary>
   ''' SentStatus is stored as a bare Integer. No range or allowed-value check is applied here.
   ''' </summary>
   Public Property SentStatus() As Integer
      Get
         If Not Me.IsAffected Then
            Return m_SentStatus
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Get
      Set(ByVal Value As Integer)
         If Not Me.IsAffected Then
            If Me.ExpressionParams.ContainsKey("@param_SentStatus") Then
               Throw New Fennoren.ExpressionFoundException("SentStatus")
            Else
               m_SentStatus = Value
               Me.DirtyFields("SentStatus") = "SentStatus"
               Me.AssignmentParams("@param_SentStatus") = Value
            End If
         Else
            Throw New NoCurrentPendingCCNException
         End If
      End Set
   End Property

#End Region


#Region " Constructors "


	''' <summary>
	''' The base constructor receives the connection and the optional transaction. Transaction
	''' defaults to Nothing.
	''' </summary>
	Protected Sub New( _
      ByVal Connection As System.Data.IDbConnection, _
      Optional ByVal Transaction As System.Data.IDbTransaction = Nothing _
   )
		MyBase.New(Connection, Transaction)
      ' Table is assigned only after MyBase.New returns. Any code inside the base constructor that
      ' reads Table therefore sees the value it had before this assignment.
      Me.Table = "PendingCCN"
   End Sub


	''' <summary>
	''' The condition overload passes the filter text, the connection, the transaction and the lock
	''' flag to the base constructor unchanged. IsLockRequired defaults to False.
	''' </summary>
	Protected Sub New( _
      ByVal Condition As String, _
      ByVal Connection As System.Data.IDbConnection, _
      Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, _
      Optional ByVal IsLockRequired As Boolean = False _
   )
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
      ' As in the other constructor, Table is set after the base constructor has finished.
      Me.Table = "PendingCCN"
   End Sub

#End Region


#Region " SetFieldValuesToFieldMembers "

   ''' <summary>
   ''' Copies the current row of Reader into the backing fields, looking up each column by name. The
   ''' caller must already have positioned the reader on a row. Assignments bypass the property
   ''' setters, so DirtyFields and AssignmentParams are not touched. A NULL column leaves the
   ''' field's previous value in place instead of resetting it.
   ''' </summary>
   Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
      Try
         ' GetOrdinal is called twice per column, once for the NULL test and once for GetValue. A
         ' missing column therefore fails at this first lookup.
         If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
            ' CType from Object performs a VB conversion rather than a strict cast. For example, a
            ' boxed Integer 42 in the Id column becomes the Long 42.
            m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Long)
         End If

         If Not Reader.IsDBNull(Reader.GetOrdinal("CCNDate")) Then
            m_CCNDate = CType(Reader.GetValue(Reader.GetOrdinal("CCNDate")), Date)
         End If

         If Not Reader.IsDBNull(Reader.GetOrdinal("CCNTime")) Then
            m_CCNTime = CType(Reader.GetValue(Reader.GetOrdinal("CCNTime")), Date)
         End If

         If Not Reader.IsDBNull(Reader.GetOrdinal("CCNSeries")) Then
            ' A non-NULL string column is converted with CType, so a value of another type is
            ' turned into its string form.
            m_CCNSeries = CType(Reader.GetValue(Reader.GetOrdinal("CCNSeries")), String)
         End If

         If Not Reader.IsDBNull(Reader.GetOrdinal("CCNNumber")) Then
            m_CCNNumber = CType(Reader.GetValue(Reader.GetOrdinal("CCNNumber")), Long)
         End If

         If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
            m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
         End If

         If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
            m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
         End If

         If Not Reader.IsDBNull(Reader.GetOrdinal("ValidityDate")) Then
            m_ValidityDate = CType(Reader.GetValue(Reader.GetOrdinal("ValidityDate")), Date)
         End If

         If Not Reader.IsDBNull(Reader.GetOrdinal("CCNAmount")) Then
            m_CCNAmount = CType(Reader.GetValue(Reader.GetOrdinal("CCNAmount")), Double)
         End If

         If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustedAmount")) Then
            m_AdjustedAmount = CType(Reader.GetValue(Reader.GetOrdinal("AdjustedAmount")), Double)
         End If

         If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
            m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
         End If

         If Not Reader.IsDBNull(Reader.GetOrdinal("StoreCode")) Then
            m_StoreCode = CType(Reader.GetValue(Reader.GetOrdinal("StoreCode")), Integer)
         End If

         If Not Reader.IsDBNull(Reader.GetOrdinal("RegionCode")) Then
            m_RegionCode = CType(Reader.GetValue(Reader.GetOrdinal("RegionCode")), Integer)
         End If

         If Not Reader.IsDBNull(Reader.GetOrdinal("SentStatus")) Then
            m_SentStatus = CType(Reader.GetValue(Reader.GetOrdinal("SentStatus")), Integer)
         End If

      Catch ex As IndexOutOfRangeException
         ' IDataRecord.GetOrdinal throws IndexOutOfRangeException when a column name is not found.
         ' The reader is closed, and the message is wrapped so that the table name appears in the
         ' error.
         Reader.Close()
         Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
      Catch ex As Exception
         ' On any other failure the reader is also closed before the exception propagates. On
         ' success the reader is left open for the caller.
         Reader.Close()
         Throw ex
      End Try
   End Sub

#End Region

   ''' <summary>
   ''' Deletes every row of PendingCCN and returns the affected-row count from ExecuteNonQuery. The
   ''' caller's command object is reused: its Connection, CommandText and Transaction are
   ''' overwritten and remain set after the call.
   ''' </summary>
   Public Shared Function DeleteAll( _
         ByVal Cmd As IDbCommand, _
         ByVal Con As IDbConnection, _
         Optional ByVal Trans As IDbTransaction = Nothing _
      ) As Integer
      Try
		    Dim Command As String = "DELETE FROM PendingCCN"
         With Cmd
            .Connection = Con
            .CommandText = Command
            ' When Trans is Nothing, the command's Transaction is cleared, so the delete runs
            ' outside any transaction previously attached to Cmd.
            .Transaction = Trans
            Return .ExecuteNonQuery()
         End With
      Catch ex As Exception
         Throw ex
      End Try
   End Function


   ''' <summary>
   ''' Same as the unconditional overload, but the deletion is restricted by Condition.
   ''' </summary>
   Public Shared Function DeleteAll( _
         ByVal Condition As String, _
         ByVal Cmd As IDbCommand, _
         ByVal Con As IDbConnection, _
         Optional ByVal Trans As IDbTransaction = Nothing _
      ) As Integer
      Try
		    ' Condition is concatenated verbatim after WHERE. For example, "SentStatus = 0"
		    ' produces "DELETE FROM PendingCCN WHERE SentStatus = 0". An empty Condition leaves a
		    ' trailing WHERE, which the database rejects.
		    Dim Command As String = "DELETE FROM PendingCCN WHERE " + Condition
         With Cmd
            .Connection = Con
            .CommandText = Command
            .Transaction = Trans
            ' The return value is the row count reported by the provider. A result of 0 means no
            ' row matched the condition.
            Return .ExecuteNonQuery()
         End With
      Catch ex As Exception
         Throw ex
      End Try
   End Function

End Class
