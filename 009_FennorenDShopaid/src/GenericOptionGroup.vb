Option Explicit On          ' Forces to explicitly declare a variable

Imports System
Imports System.Data
Imports System.Reflection

''' <summary>
''' Auto-generated class that wraps an individual row in the OptionGroup table.
''' OptionGroup row.
''' </summary>
''' <param name="OptionGroupID">Database element: primary key, OptionGroup.OptionGroupID</param>
''' <param name="OptionGroupDescription">Database element: OptionGroup.OptionGroupDescription</param>
<Serializable()> _
Public MustInherit Class GenericOptionGroup
    Inherits GenericWrapper
#Region "Class Member Declarations"
	Private m_OptionGroupID As Integer
	Private m_OptionGroupDescription As String
#End Region
    Public Property OptionGroupID() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_OptionGroupID
            Else
                Throw New NoCurrentOptionGroupException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OptionGroupID") Then
                    ' The check runs before any write, so a rejected value leaves the member,
                    ' DirtyFields and AssignmentParams unchanged.
                    Throw New ExpressionFoundException("OptionGroupID")
                End If
                Me.m_OptionGroupID = value
                Me.DirtyFields.Item("OptionGroupID") = "OptionGroupID"
                ' The key is "@param_" plus the exact property name, which is the same key
                ' SetProperties builds, so both paths write one entry.
                Me.AssignmentParams("@param_OptionGroupID") = value
            Else
                Throw New NoCurrentOptionGroupException
            End If
        End Set
    End Property
	Public Property OptionGroupDescription() As String
		Get
            If Not Me.IsAffected Then
                Return Me.m_OptionGroupDescription
            Else
                Throw New NoCurrentOptionGroupException
            End If 
		End Get
		Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OptionGroupDescription") Then
                    Throw New ExpressionFoundException("OptionGroupDescription")
                End If
                Me.m_OptionGroupDescription = value
                Me.DirtyFields.Item("OptionGroupDescription") = "OptionGroupDescription"
                Me.AssignmentParams("@param_OptionGroupDescription") = value
            Else
                Throw New NoCurrentOptionGroupException
            End If
		End Set
	End Property
#Region "Constructor Declarations"
	' for a new object
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
	   MyBase.New(Connection, Transaction)
  ' MyBase.New must be the first statement, so Table is assigned only after the base constructor
  ' returns.
  Me.Table = "OptionGroup"
	End Sub
	' for loading an existing object
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
   ' This loader always passes False for IsLockRequired and gives callers no way to ask for a
   ' lock.
   MyBase.New(Condition, Connection, Transaction, False)
  Me.Table = "OptionGroup"
	End Sub
#End Region

#Region "Stock Methods"
    ''' <summary>
    ''' Loading fills only the members and leaves DirtyFields and AssignmentParams untouched, so
    ''' loaded values are not marked for saving.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' A DBNull column is skipped and the member keeps its previous value. GetOrdinal
            ' throws if the reader has no column of that name.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OptionGroupID")) Then
                Me.m_OptionGroupID = CType(Reader.GetValue(Reader.GetOrdinal("OptionGroupID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OptionGroupDescription")) Then
                Me.m_OptionGroupDescription = CType(Reader.GetValue(Reader.GetOrdinal("OptionGroupDescription")), String)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim KeyStr As String

        Try
            ' Every key must be a String, because any other key type fails the cast into KeyStr.
            For Each KeyStr In PropertyTable.Keys
                Me.DirtyFields(KeyStr.ToString) = "" & KeyStr.ToString & ""
                ' The key keeps its spaces in DirtyFields but loses them in the parameter name.
                ' For example, "Option Group ID" marks the field "Option Group ID" and sets
                ' "@param_OptionGroupID". The members are not changed here, so the getters keep
                ' returning the old values.
                Me.AssignmentParams("@param_" & Replace(KeyStr.ToString, " ", "")) = PropertyTable(KeyStr)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim TempTable As New Hashtable
        Dim KeyStr As String
        Dim CurrentPropertyInfo As PropertyInfo
        Dim ObjType As Type

        Try
            ' Get type of this object
            ObjType = Me.GetType()

            ' Copy contents of PropertyTable into tempTable. The tempTable
            ' does two things: (a) provides a list of all the field names
            ' and (b) acts as a temporary holding place for the retrieved
            ' values, so that if an error occurs here, the original
            ' PropertyTable argument is not touched. Needs this because
            ' you modify the PropertyTable directly, once it is passed
            ' by reference.
            For Each KeyStr In PropertyTable.Keys
                ' The second loop writes into PropertyTable, and writing to a Hashtable while
                ' enumerating its own Keys throws, so the keys are enumerated from this copy
                ' instead.
                TempTable.Add(KeyStr, PropertyTable(KeyStr))
            Next

            ' Now, update PropertyTable with values
            ' from the current object's properties ... 
            For Each KeyStr In TempTable.Keys
                ' Spaces are removed before the lookup, so a key "Option Group ID" reads
                ' OptionGroupID. A name with no matching property makes GetProperty return
                ' Nothing, and the next line then throws.
                CurrentPropertyInfo = ObjType.GetProperty(Replace(KeyStr, " ", ""))
                ' Because the getter runs through reflection, a NoCurrentOptionGroupException it
                ' raises arrives wrapped in a TargetInvocationException.
                PropertyTable(KeyStr) = CurrentPropertyInfo.GetValue(Me, Nothing)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
