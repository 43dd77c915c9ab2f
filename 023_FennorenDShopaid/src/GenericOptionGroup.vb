' Backs a two-column "OptionGroup" row, an Integer ID and a String description, with the same
' getter, setter and reader-loading pattern, throwing NoCurrentOptionGroupException while
' IsAffected() returns True. It adds two bulk helpers keyed by column names that may contain
' spaces. SetProperties queues values straight into DirtyFields and AssignmentParams.
' GetProperties fills a caller's Hashtable by reading, through reflection, the public properties
' whose names match its keys.
Imports Fennoren
Imports System.Data

<Serializable> Public MustInherit Class GenericOptionGroup
   Inherits GenericWrapper
    Private m_OptionGroupID As Integer 
    Public Property OptionGroupID() As Integer
      Get
         If Not IsAffected() Then Return m_OptionGroupID
         Throw New NoCurrentOptionGroupException()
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
            Throw New NoCurrentOptionGroupException()
         End If
      End Set
    End Property 
    Private m_OptionGroupDescription As String 
    Public Property OptionGroupDescription() As String
      Get
         If Not IsAffected() Then Return m_OptionGroupDescription
         Throw New NoCurrentOptionGroupException()
      End Get
      Set(ByVal Value As String)
         If Not IsAffected() Then
            If ExpressionParams.ContainsKey("@param_OptionGroupDescription") Then
               Throw New ExpressionFoundException("OptionGroupDescription")
            End If
            m_OptionGroupDescription = Value
            DirtyFields("OptionGroupDescription") = "OptionGroupDescription"
            AssignmentParams("@param_OptionGroupDescription") = Value
         Else 
            Throw New NoCurrentOptionGroupException()
         End If
      End Set
    End Property 
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
       MyBase.New(Connection, Transaction)
       Table = "OptionGroup"
    End Sub
    ''' <summary>
    ''' Unlike the other wrappers' Condition constructors, this one takes no lock flag and always
    ''' passes False to the base.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
       MyBase.New(Condition, Connection, Transaction, False)
       Table = "OptionGroup"
    End Sub
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
       Try
          If Not Reader.IsDBNull(Reader.GetOrdinal("OptionGroupID")) Then
             m_OptionGroupID = Reader.GetValue(Reader.GetOrdinal("OptionGroupID"))
          End If
          If Not Reader.IsDBNull(Reader.GetOrdinal("OptionGroupDescription")) Then
             m_OptionGroupDescription = Reader.GetValue(Reader.GetOrdinal("OptionGroupDescription"))
          End If
       Catch e As System.IndexOutOfRangeException
               Reader.Close()
               Throw New ApplicationException("The Field " &e.Message & " does not exist in table " & Table)
       Catch E As Exception
               Reader.Close()
               Throw E
       End Try
    End Sub
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
         Try
            Dim Key As String
            For Each Key In PropertyTable.Keys
               DirtyFields(Replace(Key.ToString(), Chr(32), "")) = "" & Replace(Key.ToString(), Chr(32), "") & ""
               AssignmentParams("@param_" & Replace(Key.ToString(), Chr(32), "")) = PropertyTable(Key)
            Next Key
         Catch E As Exception
            Throw E
         End Try
    End Sub
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
         Try
            Dim Key As String
            Dim PropInfo As System.Reflection.PropertyInfo
            Dim VirtualPropertyTable As New Hashtable()
            Dim ThisType As Type= Me.GetType()
            
            ' The entries are copied to a separate Hashtable first because assigning into
            ' PropertyTable while enumerating its own Keys would invalidate the enumerator and
            ' throw InvalidOperationException.
            For Each Key In PropertyTable.Keys
               VirtualPropertyTable.Add(Key, PropertyTable(Key))
            Next Key
            
            For Each Key In VirtualPropertyTable.Keys
               ' The property is found by the space-stripped key, but the value is stored under
               ' the original key, so "Option Group Description" receives OptionGroupDescription's
               ' value. A key with no matching public property leaves PropInfo as Nothing, and the
               ' next line throws NullReferenceException. A matching getter still throws while
               ' IsAffected() returns True.
               PropInfo = ThisType.GetProperty(Replace(Key, Chr(32), "")) 
               PropertyTable(Key) = PropInfo.GetValue(Me,Nothing)
            Next Key
         Catch E As Exception
            Throw E
         End Try
    End Sub
End Class
