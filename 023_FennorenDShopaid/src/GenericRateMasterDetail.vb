' Maps one row of the RateMasterDetail table onto typed properties and records each change for
' GenericWrapper to act on. Loading goes through SetFieldValuesToFieldMembers, which copies
' non-null columns from an open IDataReader into the private fields without marking anything as
' changed. Each setter updates its field and also adds the column name to DirtyFields and the
' value to AssignmentParams under "@param_" plus the column name. Every getter and setter first
' checks the inherited IsAffected flag, and any access while it is True throws
' NoCurrentRateMasterDetailException.
Option Explicit On
Option Strict On

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.data
Imports System.text

Imports Fennoren

<Serializable()> Public MustInherit Class GenericRateMasterDetail
   Inherits GenericWrapper


#Region " Class Member Declarations "
   ''' <summary>
   ''' The fields hold 0, 0.0 or Nothing until a setter or a non-null column gives them a value.
   ''' </summary>
   Private m_RateID, m_RateMode, m_Ratetype As Integer
   Private m_CalcPercentage As Double
   Private m_Formula As String
   Private m_Priority As Integer
#End Region 'Class Member Declarations


   Public Property RateID() As Integer
      Get
         If IsAffected = False Then
            Return m_RateID
         Else
           Throw New NoCurrentRateMasterDetailException
         End If
      End Get
      Set(ByVal Value As Integer)
         If (IsAffected = False) Then
            ' A column that already has an entry in ExpressionParams cannot also take a plain
            ' value. The exception is raised before the field or either table changes.
            If (ExpressionParams.ContainsKey("@param_RateID")) Then
               Throw New ExpressionFoundException("RateID")
            End If
            m_RateID = Value
            DirtyFields("RateID") = "RateID"
            AssignmentParams("@param_RateID") = Value
         Else
             Throw New NoCurrentRateMasterDetailException
         End If
      End Set
   End Property


   Public Property RateMode() As Integer
      Get
         If IsAffected = False Then
            Return m_RateMode
         Else
           Throw New NoCurrentRateMasterDetailException
         End If
      End Get
      Set(ByVal Value As Integer)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_RateMode")) Then
               Throw New ExpressionFoundException("RateMode")
            End If
            m_RateMode = Value
            DirtyFields("RateMode") = "RateMode"
            AssignmentParams("@param_RateMode") = Value
         Else
             Throw New NoCurrentRateMasterDetailException
         End If
      End Set
   End Property


   Public Property Ratetype() As Integer
      Get
         If IsAffected = False Then
            Return m_Ratetype
         Else
           Throw New NoCurrentRateMasterDetailException
         End If
      End Get
      Set(ByVal Value As Integer)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_Ratetype")) Then
               Throw New ExpressionFoundException("Ratetype")
            End If
            m_Ratetype = Value
            DirtyFields("Ratetype") = "Ratetype"
            AssignmentParams("@param_Ratetype") = Value
         Else
             Throw New NoCurrentRateMasterDetailException
         End If
      End Set
   End Property


   Public Property CalcPercentage() As Double
      Get
         If IsAffected = False Then
            Return m_CalcPercentage
         Else
           Throw New NoCurrentRateMasterDetailException
         End If
      End Get
      Set(ByVal Value As Double)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_CalcPercentage")) Then
               Throw New ExpressionFoundException("CalcPercentage")
            End If
            m_CalcPercentage = Value
            DirtyFields("CalcPercentage") = "CalcPercentage"
            AssignmentParams("@param_CalcPercentage") = Value
         Else
             Throw New NoCurrentRateMasterDetailException
         End If
      End Set
   End Property


   Public Property Formula() As String
      Get
         If IsAffected = False Then
            Return m_Formula
         Else
           Throw New NoCurrentRateMasterDetailException
         End If
      End Get
      Set(ByVal Value As String)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_Formula")) Then
               Throw New ExpressionFoundException("Formula")
            End If
            m_Formula = Value
            DirtyFields("Formula") = "Formula"
            AssignmentParams("@param_Formula") = Value
         Else
             Throw New NoCurrentRateMasterDetailException
         End If
      End Set
   End Property


   Public Property Priority() As Integer
      Get
         If IsAffected = False Then
            Return m_Priority
         Else
           Throw New NoCurrentRateMasterDetailException
         End If
      End Get
      Set(ByVal Value As Integer)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_Priority")) Then
               Throw New ExpressionFoundException("Priority")
            End If
            m_Priority = Value
            DirtyFields("Priority") = "Priority"
            AssignmentParams("@param_Priority") = Value
         Else
             Throw New NoCurrentRateMasterDetailException
         End If
      End Set
   End Property


   ''' <summary>
   ''' Both constructors pass their arguments unchanged to GenericWrapper and then set Table, which
   ''' also appears in the missing-column message below.
   ''' </summary>
   Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
      MyBase.New(Connection, Transaction)
      Table = "RateMasterDetail"
   End Sub

   Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
      MyBase.New(Condition, Connection, Transaction, IsLockRequired)
      Table = "RateMasterDetail"
   End sub


   ''' <summary>
   ''' Looks up each column's ordinal twice, once for the null test and once for the value. A DBNull
   ''' column is skipped, so its field keeps whatever it held before, which is the type default on a
   ''' fresh object. Nothing is added to DirtyFields or AssignmentParams, so loaded values do not
   ''' count as changes.
   ''' </summary>
   Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
      Try
         If (Reader.IsDBNull(Reader.GetOrdinal("RateID")) = False) Then
            ' CInt is needed under Option Strict because GetValue returns Object. A fractional
            ' value is rounded to even, so 2.5 becomes 2 and 3.5 becomes 4.
            m_RateID = CInt(Reader.GetValue(Reader.GetOrdinal("RateID")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("RateMode")) = False) Then
            m_RateMode = CInt(Reader.GetValue(Reader.GetOrdinal("RateMode")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("Ratetype")) = False) Then
            m_Ratetype = CInt(Reader.GetValue(Reader.GetOrdinal("Ratetype")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("CalcPercentage")) = False) Then
            m_CalcPercentage = CDbl(Reader.GetValue(Reader.GetOrdinal("CalcPercentage")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("Formula")) = False) Then
            m_Formula = CStr(Reader.GetValue(Reader.GetOrdinal("Formula")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("Priority")) = False) Then
            m_Priority = CInt(Reader.GetValue(Reader.GetOrdinal("Priority")))
         End If
      Catch e As IndexOutOfRangeException
         ' GetOrdinal raises IndexOutOfRangeException when the name is absent from the result set.
         ' The reader is closed, and the exception is replaced by one that names the table.
         Reader.close()
         Throw New ApplicationException("The Field " & e.Message & " does not exist in table " & Table)
     Catch ex As Exception
         ' Conversion failures and any other errors also close the reader before propagating, so
         ' on every error path the caller gets back a closed reader.
         Reader.close()
         Throw ex
      End Try
   End Sub

End Class
