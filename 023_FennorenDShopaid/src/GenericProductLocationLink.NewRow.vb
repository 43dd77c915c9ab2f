' The new-row members of GenericProductLocationLink that 025's ProductGroup uses when it copies a group:
' Condition, Add, Update(Assignments) and Recover.

Partial Public Class GenericProductLocationLink

    ''' <summary>
    ''' The row condition, open to the caller (025's ProductGroup sets it on the rows it copies).
    ''' </summary>
    Public Shadows Property Condition() As String
        Get
            Return MyBase.Condition
        End Get
        Set(ByVal Value As String)
            MyBase.Condition = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts a new row: the next Update inserts it. Values already set are kept; after an
    ''' Update the object is made ready again to take values.
    ''' </summary>
    Public Sub Add()
        If DirtyFields Is Nothing Then DirtyFields = New System.Collections.Specialized.NameValueCollection
        If AssignmentParams Is Nothing Then AssignmentParams = New Hashtable
        If ExpressionParams Is Nothing Then ExpressionParams = New Hashtable
        If ActionCommand Is Nothing Then ActionCommand = CreateCommand()
        IsAffected = False
        UpdateMode = 1
    End Sub

    ''' <summary>
    ''' Sets the columns of a "Column=Value, Column=Value" list (values as SQL literals) and
    ''' writes the row as Update() does.
    ''' </summary>
    Public Overloads Function Update(ByVal Assignments As String) As Integer
        For Each Pair As KeyValuePair(Of String, Object) In RowAssignments.Parse(Assignments)
            DirtyFields(Pair.Key) = Pair.Key
            AssignmentParams("@param_" & Pair.Key) = Pair.Value
        Next
        Return Update()
    End Function

    ''' <summary>
    ''' Makes the object usable again after Update, which leaves it spent: it keeps its mode and
    ''' Condition and takes new values.
    ''' </summary>
    Public Sub Recover()
        If DirtyFields Is Nothing Then DirtyFields = New System.Collections.Specialized.NameValueCollection
        If AssignmentParams Is Nothing Then AssignmentParams = New Hashtable
        If ExpressionParams Is Nothing Then ExpressionParams = New Hashtable
        If ActionCommand Is Nothing Then ActionCommand = CreateCommand()
        IsAffected = False
    End Sub

End Class
