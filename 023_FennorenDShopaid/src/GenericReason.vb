' Maps one row of the Reason table to typed properties and tracks changes for GenericWrapper.
' Loading copies non-null reader columns into the private fields. Each setter updates its field
' and records the column in DirtyFields and the value in AssignmentParams. SetProperties writes to
' those same two tables from a Hashtable of column names without touching the fields, while
' GetProperties fills a Hashtable by calling the getters through reflection. Every getter and
' setter throws NoCurrentReasonException while IsAffected is True, and GetProperties passes that
' failure on.
Option Explicit On
Option Strict On

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.data
Imports System.text

Imports Fennoren

<Serializable()> Public MustInherit Class GenericReason
   Inherits GenericWrapper


#Region " Class Member Declarations "
   ''' <summary>
   ''' The fields are filled only by setters or by non-null columns. Until then, strings stay
   ''' Nothing, Booleans stay False and dates hold the default Date value.
   ''' </summary>
   Private m_ReasonCode, m_MasterId, m_Seriestransid As Integer
   Private m_ReasonName, m_CreatedbyUser, m_ModifiedbyUser As String
   Private m_LockBatch, m_isActive As Boolean
   Private m_CreationDate, m_ModifiedDate As Date
#End Region 'Class Member Declarations


   Public Property ReasonCode() As Integer
      Get
         If IsAffected = False Then
            Return m_ReasonCode
         Else
           Throw New NoCurrentReasonException
         End If
      End Get
      Set(ByVal Value As Integer)
         If (IsAffected = False) Then
            ' The write is refused when this parameter is already bound as an expression, and no
            ' state changes.
            If (ExpressionParams.ContainsKey("@param_ReasonCode")) Then
               Throw New ExpressionFoundException("ReasonCode")
            End If
            m_ReasonCode = Value
            DirtyFields("ReasonCode") = "ReasonCode"
            AssignmentParams("@param_ReasonCode") = Value
         Else
             Throw New NoCurrentReasonException
         End If
      End Set
   End Property


   Public Property ReasonName() As String
      Get
         If IsAffected = False Then
            Return m_ReasonName
         Else
           Throw New NoCurrentReasonException
         End If
      End Get
      Set(ByVal Value As String)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_ReasonName")) Then
               Throw New ExpressionFoundException("ReasonName")
            End If
            m_ReasonName = Value
            DirtyFields("ReasonName") = "ReasonName"
            AssignmentParams("@param_ReasonName") = Value
         Else
             Throw New NoCurrentReasonException
         End If
      End Set
   End Property


   ''' <summary>
   ''' On load, CBool converts whatever the column returns. A numeric bit value of 0 becomes False
   ''' and any non-zero value becomes True.
   ''' </summary>
   Public Property LockBatch() As Boolean
      Get
         If IsAffected = False Then
            Return m_LockBatch
         Else
           Throw New NoCurrentReasonException
         End If
      End Get
      Set(ByVal Value As Boolean)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_LockBatch")) Then
               Throw New ExpressionFoundException("LockBatch")
            End If
            m_LockBatch = Value
            DirtyFields("LockBatch") = "LockBatch"
            AssignmentParams("@param_LockBatch") = Value
         Else
             Throw New NoCurrentReasonException
         End If
      End Set
   End Property


   ''' <summary>
   ''' If the column is never set or is always null, the getter returns Date's minimum value rather
   ''' than Nothing.
   ''' </summary>
   Public Property CreationDate() As Date
      Get
         If IsAffected = False Then
            Return m_CreationDate
         Else
           Throw New NoCurrentReasonException
         End If
      End Get
      Set(ByVal Value As Date)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_CreationDate")) Then
               Throw New ExpressionFoundException("CreationDate")
            End If
            m_CreationDate = Value
            DirtyFields("CreationDate") = "CreationDate"
            AssignmentParams("@param_CreationDate") = Value
         Else
             Throw New NoCurrentReasonException
         End If
      End Set
   End Property


   Public Property ModifiedDate() As Date
      Get
         If IsAffected = False Then
            Return m_ModifiedDate
         Else
           Throw New NoCurrentReasonException
         End If
      End Get
      Set(ByVal Value As Date)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_ModifiedDate")) Then
               Throw New ExpressionFoundException("ModifiedDate")
            End If
            m_ModifiedDate = Value
            DirtyFields("ModifiedDate") = "ModifiedDate"
            AssignmentParams("@param_ModifiedDate") = Value
         Else
             Throw New NoCurrentReasonException
         End If
      End Set
   End Property


   Public Property CreatedbyUser() As String
      Get
         If IsAffected = False Then
            Return m_CreatedbyUser
         Else
           Throw New NoCurrentReasonException
         End If
      End Get
      Set(ByVal Value As String)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_CreatedbyUser")) Then
               Throw New ExpressionFoundException("CreatedbyUser")
            End If
            m_CreatedbyUser = Value
            DirtyFields("CreatedbyUser") = "CreatedbyUser"
            AssignmentParams("@param_CreatedbyUser") = Value
         Else
             Throw New NoCurrentReasonException
         End If
      End Set
   End Property


   Public Property ModifiedbyUser() As String
      Get
         If IsAffected = False Then
            Return m_ModifiedbyUser
         Else
           Throw New NoCurrentReasonException
         End If
      End Get
      Set(ByVal Value As String)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_ModifiedbyUser")) Then
               Throw New ExpressionFoundException("ModifiedbyUser")
            End If
            m_ModifiedbyUser = Value
            DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
            AssignmentParams("@param_ModifiedbyUser") = Value
         Else
             Throw New NoCurrentReasonException
         End If
      End Set
   End Property


   Public Property isActive() As Boolean
      Get
         If IsAffected = False Then
            Return m_isActive
         Else
           Throw New NoCurrentReasonException
         End If
      End Get
      Set(ByVal Value As Boolean)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_isActive")) Then
               Throw New ExpressionFoundException("isActive")
            End If
            m_isActive = Value
            DirtyFields("isActive") = "isActive"
            AssignmentParams("@param_isActive") = Value
         Else
             Throw New NoCurrentReasonException
         End If
      End Set
   End Property


   Public Property MasterId() As Integer
      Get
         If IsAffected = False Then
            Return m_MasterId
         Else
           Throw New NoCurrentReasonException
         End If
      End Get
      Set(ByVal Value As Integer)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_MasterId")) Then
               Throw New ExpressionFoundException("MasterId")
            End If
            m_MasterId = Value
            DirtyFields("MasterId") = "MasterId"
            AssignmentParams("@param_MasterId") = Value
         Else
             Throw New NoCurrentReasonException
         End If
      End Set
   End Property


   Public Property Seriestransid() As Integer
      Get
         If IsAffected = False Then
            Return m_Seriestransid
         Else
           Throw New NoCurrentReasonException
         End If
      End Get
      Set(ByVal Value As Integer)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_Seriestransid")) Then
               Throw New ExpressionFoundException("Seriestransid")
            End If
            m_Seriestransid = Value
            DirtyFields("Seriestransid") = "Seriestransid"
            AssignmentParams("@param_Seriestransid") = Value
         Else
             Throw New NoCurrentReasonException
         End If
      End Set
   End Property


   ''' <summary>
   ''' Both overloads assign "Reason" to Table after the base constructor call.
   ''' </summary>
   Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
      MyBase.New(Connection, Transaction)
      Table = "Reason"
   End Sub

   Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
      MyBase.New(Condition, Connection, Transaction, IsLockRequired)
      Table = "Reason"
   End sub


   ''' <summary>
   ''' Every failure, including an absent column, is rethrown unchanged. The reader is not closed
   ''' here, so its state is left to the caller.
   ''' </summary>
   Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
      Try
         ' A null column keeps the field's current value. If a reloaded row now has a null
         ' ReasonName, the object still reports the old name.
         If (Reader.IsDBNull(Reader.GetOrdinal("ReasonCode")) = False) Then
            m_ReasonCode = CInt(Reader.GetValue(Reader.GetOrdinal("ReasonCode")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("ReasonName")) = False) Then
            m_ReasonName = CStr(Reader.GetValue(Reader.GetOrdinal("ReasonName")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("LockBatch")) = False) Then
            m_LockBatch = CBool(Reader.GetValue(Reader.GetOrdinal("LockBatch")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) = False) Then
            m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) = False) Then
            m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) = False) Then
            m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) = False) Then
            m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("isActive")) = False) Then
            m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("MasterId")) = False) Then
            m_MasterId = CInt(Reader.GetValue(Reader.GetOrdinal("MasterId")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("Seriestransid")) = False) Then
            m_Seriestransid = CInt(Reader.GetValue(Reader.GetOrdinal("Seriestransid")))
         End If
      Catch ex As Exception
         ' An absent column reaches the caller as the IndexOutOfRangeException from GetOrdinal,
         ' not as an ApplicationException.
         Throw ex
      End Try
   End Sub

   ''' <summary>
   ''' Records changes from a Hashtable whose keys are column names, which may contain spaces. Only
   ''' DirtyFields and AssignmentParams change; the private fields keep their values, so a getter
   ''' still returns the earlier value. IsAffected and ExpressionParams are not checked, and values
   ''' are stored as given, with no type conversion.
   ''' </summary>
   Public Sub SetProperties(ByVal PropertyTable As Hashtable)
      Try
         Dim strKey As String
         For Each strKey In PropertyTable.Keys
            ' The dirty-field entry and the parameter name both drop the key's spaces. For
            ' example, key "Reason Name" gives dirty field "ReasonName" and parameter
            ' "@param_ReasonName".
            DirtyFields(Replace(strKey.ToString(), " ", "")) = String.Concat("", Replace(strKey.ToString(), " ", ""), "")
            ' Keys that differ only by spaces, such as "Reason Name" and "ReasonName", write to
            ' the same entries. Whichever one the Hashtable enumerates last wins.
            AssignmentParams("@param_" & Replace(strKey.ToString(), " ", "")) = PropertyTable(strKey)
         Next
      Catch ex As Exception
         Throw ex
      End Try
   End Sub


   ''' <summary>
   ''' Fills the caller's Hashtable in place. Each key names a property, with spaces allowed, and
   ''' its value is replaced by that property's current value. Reflecting on Me.GetType() means
   ''' properties declared on the concrete derived class are found as well.
   ''' </summary>
   Public Sub GetProperties(ByRef PropertyTable As Hashtable)
      Try
         Dim strKey As String
         Dim PropInfo As System.Reflection.PropertyInfo
         Dim TypeInfo As System.Type
         Dim KeyTable As New Hashtable
         TypeInfo = Me.GetType()

         ' The keys are copied to KeyTable first because assigning into PropertyTable while
         ' enumerating its own Keys would invalidate the enumerator and throw
         ' InvalidOperationException.
         For Each strKey In PropertyTable.Keys
            KeyTable.Add(strKey, PropertyTable(strKey))
         Next
         For Each strKey In KeyTable.Keys
            ' The lookup is case-sensitive and uses the key with its spaces removed. "Reason Name"
            ' finds ReasonName, but "reasonname" finds nothing.
            PropInfo = TypeInfo.GetProperty(Replace(strKey, " ", ""))
            If PropInfo Is Nothing = False Then
               ' The result is stored under the original key, so a caller that passed "Creation
               ' Date" reads the value back from "Creation Date". If a getter throws
               ' NoCurrentReasonException, reflection wraps it in a TargetInvocationException.
               PropertyTable(strKey) = PropInfo.GetValue(Me, Nothing)
            Else
               ' An unknown key ends the loop. Keys already processed hold their new values, and
               ' the rest keep the caller's values.
               Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(strKey, " ", "") & " in type Reason", Replace(strKey, " ", ""), "Reason")
            End If
         Next
      Catch ex As Exception
         Throw ex
      End Try
   End Sub

End Class
