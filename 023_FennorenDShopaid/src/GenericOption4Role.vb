' Holds one row of the "Option4Role" table in private members for a subclass of GenericWrapper.
' SetFieldValuesToFieldMembers copies a reader's current row into the members without marking
' anything dirty. Each property setter updates its member and also queues the column in
' DirtyFields and its value in AssignmentParams under an "@param_" key. Every getter and setter
' throws NoCurrentOption4RoleException whenever IsAffected() returns True, so reads and writes
' work only while it returns False.
Imports Fennoren
Imports System.Data

<Serializable> Public MustInherit Class GenericOption4Role
   Inherits GenericWrapper
    Private m_GroupID As Integer 
    Public Property GroupID() As Integer
      Get
         If Not IsAffected() Then Return m_GroupID
         Throw New NoCurrentOption4RoleException()
      End Get
      Set(ByVal Value As Integer)
         If Not IsAffected() Then
            ' A column can be given either a literal value or an expression, not both: if
            ' ExpressionParams already holds this column's parameter key, the assignment is
            ' refused before anything changes.
            If ExpressionParams.ContainsKey("@param_GroupID") Then
               Throw New ExpressionFoundException("GroupID")
            End If
            m_GroupID = Value
            ' The column name goes into DirtyFields and the value into AssignmentParams under
            ' "@param_GroupID", the same key the expression check above looks for. Setting the
            ' property twice simply overwrites both entries, and the other three setters follow
            ' this pattern.
            DirtyFields("GroupID") = "GroupID"
            AssignmentParams("@param_GroupID") = Value
         Else 
            Throw New NoCurrentOption4RoleException()
         End If
      End Set
    End Property 
    Private m_OptionGroupID As Integer 
    Public Property OptionGroupID() As Integer
      Get
         If Not IsAffected() Then Return m_OptionGroupID
         Throw New NoCurrentOption4RoleException()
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
            Throw New NoCurrentOption4RoleException()
         End If
      End Set
    End Property 
    Private m_ParameterID As Integer 
    Public Property ParameterID() As Integer
      Get
         If Not IsAffected() Then Return m_ParameterID
         Throw New NoCurrentOption4RoleException()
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
            Throw New NoCurrentOption4RoleException()
         End If
      End Set
    End Property 
    Private m_ParameterValue As String 
    Public Property ParameterValue() As String
      Get
         If Not IsAffected() Then Return m_ParameterValue
         Throw New NoCurrentOption4RoleException()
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
            Throw New NoCurrentOption4RoleException()
         End If
      End Set
    End Property 
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
       MyBase.New(Connection, Transaction)
       Table = "Option4Role"
    End Sub
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed unchanged to the base constructor; this
    ''' class only adds the table name after it returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
       MyBase.New(Condition, Connection, Transaction, IsLockRequired)
       Table = "Option4Role"
    End Sub
    ''' <summary>
    ''' A column holding DBNull leaves its member as it was, which is 0 or Nothing on a fresh
    ''' object. Values come from GetValue and are converted implicitly to Integer or String, so a
    ''' value that cannot be converted raises an exception that reaches the general handler.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
       Try
          If Not Reader.IsDBNull(Reader.GetOrdinal("GroupID")) Then
             m_GroupID = Reader.GetValue(Reader.GetOrdinal("GroupID"))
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
