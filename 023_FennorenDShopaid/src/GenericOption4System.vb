' Maps the four columns of the "Option4System" table onto private members of a GenericWrapper
' subclass, with SystemName held as a String. Rows are loaded through
' SetFieldValuesToFieldMembers, which fills the members straight from an IDataReader row. Changes
' go through the property setters, which record the column in DirtyFields and its value in
' AssignmentParams. Any access while IsAffected() returns True raises
' NoCurrentOption4SystemException instead.
Imports Fennoren
Imports System.Data

<Serializable> Public MustInherit Class GenericOption4System
   Inherits GenericWrapper
    Private m_SystemName As String 
    Public Property SystemName() As String
      Get
         ' There is no fallback value, so a caller must either know IsAffected() is False or be
         ' ready to catch NoCurrentOption4SystemException.
         If Not IsAffected() Then Return m_SystemName
         Throw New NoCurrentOption4SystemException()
      End Get
      Set(ByVal Value As String)
         If Not IsAffected() Then
            ' Throws ExpressionFoundException when an expression is already registered under
            ' "@param_SystemName", leaving the member, DirtyFields and AssignmentParams untouched.
            ' Assigning Nothing is accepted and stored as it is.
            If ExpressionParams.ContainsKey("@param_SystemName") Then
               Throw New ExpressionFoundException("SystemName")
            End If
            m_SystemName = Value
            DirtyFields("SystemName") = "SystemName"
            AssignmentParams("@param_SystemName") = Value
         Else 
            Throw New NoCurrentOption4SystemException()
         End If
      End Set
    End Property 
    Private m_OptionGroupID As Integer 
    Public Property OptionGroupID() As Integer
      Get
         If Not IsAffected() Then Return m_OptionGroupID
         Throw New NoCurrentOption4SystemException()
      End Get
      Set(ByVal Value As Integer)
         If Not IsAffected() Then
            If ExpressionParams.ContainsKey("@param_OptionGroupID") Then
               Throw New ExpressionFoundException("OptionGroupID")
            End If
            m_OptionGroupID = Value
            DirtyFields("OptionGroupID") = "OptionGroupID"
            AssignmentParams("@param_OptionGroupID") = Value
         Else 
            Throw New NoCurrentOption4SystemException()
         End If
      End Set
    End Property 
    Private m_ParameterID As Integer 
    Public Property ParameterID() As Integer
      Get
         If Not IsAffected() Then Return m_ParameterID
         Throw New NoCurrentOption4SystemException()
      End Get
      Set(ByVal Value As Integer)
         If Not IsAffected() Then
            If ExpressionParams.ContainsKey("@param_ParameterID") Then
               Throw New ExpressionFoundException("ParameterID")
            End If
            m_ParameterID = Value
            DirtyFields("ParameterID") = "ParameterID"
            AssignmentParams("@param_ParameterID") = Value
         Else 
            Throw New NoCurrentOption4SystemException()
         End If
      End Set
    End Property 
    Private m_ParameterValue As String 
    Public Property ParameterValue() As String
      Get
         If Not IsAffected() Then Return m_ParameterValue
         Throw New NoCurrentOption4SystemException()
      End Get
      Set(ByVal Value As String)
         If Not IsAffected() Then
            If ExpressionParams.ContainsKey("@param_ParameterValue") Then
               Throw New ExpressionFoundException("ParameterValue")
            End If
            m_ParameterValue = Value
            DirtyFields("ParameterValue") = "ParameterValue"
            AssignmentParams("@param_ParameterValue") = Value
         Else 
            Throw New NoCurrentOption4SystemException()
         End If
      End Set
    End Property 
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
       MyBase.New(Connection, Transaction)
       Table = "Option4System"
    End Sub
    ''' <summary>
    ''' This constructor does the same as the first one, but also forwards a Condition and a lock
    ''' flag to the base. Table is set only once the base constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
       MyBase.New(Condition, Connection, Transaction, IsLockRequired)
       Table = "Option4System"
    End Sub
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
       Try
          ' Each column is looked up by name with GetOrdinal twice, once for the DBNull test and
          ' once for the read. A null SystemName or ParameterValue keeps the previous String,
          ' which is Nothing on a new object.
          If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then
             m_SystemName = Reader.GetValue(Reader.GetOrdinal("SystemName"))
          End If
          If Not Reader.IsDBNull(Reader.GetOrdinal("OptionGroupID")) Then
             m_OptionGroupID = Reader.GetValue(Reader.GetOrdinal("OptionGroupID"))
          End If
          If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterID")) Then
             m_ParameterID = Reader.GetValue(Reader.GetOrdinal("ParameterID"))
          End If
          If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterValue")) Then
             m_ParameterValue = Reader.GetValue(Reader.GetOrdinal("ParameterValue"))
          End If
       Catch e As System.IndexOutOfRangeException
               Reader.Close()
               Throw New ApplicationException("The Field " &e.Message & " does not exist in table " & Table)
       Catch E As Exception
               Reader.Close()
               Throw E
       End Try
    End Sub
End Class
