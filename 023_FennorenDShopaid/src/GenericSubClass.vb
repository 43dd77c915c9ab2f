' Maps one row of the SubClass table onto an abstract, serializable object with fourteen typed
' properties named after its columns. SetFieldValuesToFieldMembers reads a row by copying its
' non-null columns straight into the private members, and nothing is marked as changed. Writes go
' the other way: each property setter, and SetProperties in bulk, records the column name in the
' inherited DirtyFields and the value in AssignmentParams under "@param_<Name>". Only the
' individual setters check the inherited IsAffected flag and ExpressionParams first. GetProperties
' reads values back by name through reflection, so a caller can fetch any set of columns with a
' Hashtable of names.
Imports Fennoren
Imports System.Reflection

''' <summary>
''' Only derived types can be created, through the two Protected constructors, and both of them fix
''' Table to "SubClass".
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSubClass
    Inherits Fennoren.GenericWrapper

#Region "Fields"

    ''' <summary>
    ''' The backing members start at their type defaults (Nothing, False, 0, DateTime.MinValue).
    ''' They keep whatever they hold for any column read as DBNull, because the loader skips null
    ''' columns instead of resetting them.
    ''' </summary>
    Private m_SubClassCode As String
    Private m_Description As String
    Private m_Department As String
    Private m_ClassId As String
    Private m_CreationDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedDate As DateTime
    Private m_ModifiedbyUser As String
    Private m_IsActive As Boolean
    Private m_IsImported As Boolean
    Private m_FileName As String
    Private m_ImportedDate As DateTime
    Private m_OldCode As String
    Private m_MasterId As Integer
#End Region

#Region "Fields Properties"

    ''' <summary>
    ''' Every property follows this pattern. When IsAffected is True, both get and set throw
    ''' NoCurrentSubClassException, so no value can be read or written in that state. Otherwise the
    ''' getter returns the member as it was last loaded or set.
    ''' </summary>
    Public Property SubClassCode() As String
        Get
            If Not IsAffected Then
                Return m_SubClassCode
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' This check runs before any state changes. If ExpressionParams already has
                ' "@param_SubClassCode", the setter raises ExpressionFoundException and leaves the
                ' member, DirtyFields and AssignmentParams untouched, so this setter never gives
                ' one column both an expression and a plain value.
                If ExpressionParams.ContainsKey("@param_SubClassCode") Then Throw New ExpressionFoundException("SubClassCode")
                m_SubClassCode = Value
                ' The entries are written by indexed assignment rather than Add, so setting
                ' SubClassCode twice keeps one DirtyFields entry and AssignmentParams holds the
                ' latest value. For example, "A" then "B" leaves "@param_SubClassCode" = "B".
                DirtyFields("SubClassCode") = "SubClassCode"
                AssignmentParams("@param_SubClassCode") = Value
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Set
    End Property

    Public Property Description() As String
        Get
            If Not IsAffected Then
                Return m_Description
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Description") Then Throw New ExpressionFoundException("Description")
                m_Description = Value
                DirtyFields("Description") = "Description"
                AssignmentParams("@param_Description") = Value
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Set
    End Property

    Public Property Department() As String
        Get
            If Not IsAffected Then
                Return m_Department
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Department") Then Throw New ExpressionFoundException("Department")
                m_Department = Value
                DirtyFields("Department") = "Department"
                AssignmentParams("@param_Department") = Value
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Set
    End Property

    Public Property ClassId() As String
        Get
            If Not IsAffected Then
                Return m_ClassId
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ClassId") Then Throw New ExpressionFoundException("ClassId")
                m_ClassId = Value
                DirtyFields("ClassId") = "ClassId"
                AssignmentParams("@param_ClassId") = Value
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Set
    End Property

    Public Property CreationDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then Throw New ExpressionFoundException("CreationDate")
                m_CreationDate = Value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = Value
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then Throw New ExpressionFoundException("CreatedbyUser")
                m_CreatedbyUser = Value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw New ExpressionFoundException("ModifiedDate")
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then Throw New ExpressionFoundException("ModifiedbyUser")
                m_ModifiedbyUser = Value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Set
    End Property

    Public Property IsActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsActive
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then Throw New ExpressionFoundException("IsActive")
                m_IsActive = Value
                DirtyFields("IsActive") = "IsActive"
                AssignmentParams("@param_IsActive") = Value
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Set
    End Property

    Public Property IsImported() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsImported
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsImported") Then Throw New ExpressionFoundException("IsImported")
                m_IsImported = Value
                DirtyFields("IsImported") = "IsImported"
                AssignmentParams("@param_IsImported") = Value
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Set
    End Property

    Public Property FileName() As String
        Get
            If Not IsAffected Then
                Return m_FileName
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FileName") Then Throw New ExpressionFoundException("FileName")
                m_FileName = Value
                DirtyFields("FileName") = "FileName"
                AssignmentParams("@param_FileName") = Value
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Set
    End Property

    Public Property ImportedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ImportedDate
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ImportedDate") Then Throw New ExpressionFoundException("ImportedDate")
                m_ImportedDate = Value
                DirtyFields("ImportedDate") = "ImportedDate"
                AssignmentParams("@param_ImportedDate") = Value
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Set
    End Property

    Public Property OldCode() As String
        Get
            If Not IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OldCode") Then Throw New ExpressionFoundException("OldCode")
                m_OldCode = Value
                DirtyFields("OldCode") = "OldCode"
                AssignmentParams("@param_OldCode") = Value
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Set
    End Property

    Public Property MasterId() As Integer
        Get
            If Not IsAffected Then
                Return m_MasterId
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MasterId") Then Throw New ExpressionFoundException("MasterId")
                m_MasterId = Value
                DirtyFields("MasterId") = "MasterId"
                AssignmentParams("@param_MasterId") = Value
            Else
                Throw New NoCurrentSubClassException()
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Table is set after the base constructor returns. From then on it names "SubClass", including
    ''' in the error text built by SetFieldValuesToFieldMembers.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "SubClass"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed unchanged to the base constructor. Like
    ''' the other constructor, it then fixes Table to "SubClass".
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "SubClass"
    End Sub

    ''' <summary>
    ''' This method is Overridable, so a derived type can replace or extend the column loading. It
    ''' assigns the private members directly and bypasses the setters. As a result, loading a row
    ''' neither trips the IsAffected or ExpressionParams checks nor adds DirtyFields or
    ''' AssignmentParams entries. The reader must already be positioned on a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Each column is found by name with GetOrdinal, so column order in the query doesn't
        ' matter, but all fourteen names must be present. A DBNull column leaves the member at its
        ' previous value rather than clearing it.
        Try
            'Assign Values to Fields from Database
            If Reader.IsDBNull(Reader.GetOrdinal("SubClassCode")) = False Then m_SubClassCode = Reader.GetValue(Reader.GetOrdinal("SubClassCode"))
            If Reader.IsDBNull(Reader.GetOrdinal("Description")) = False Then m_Description = Reader.GetValue(Reader.GetOrdinal("Description"))
            If Reader.IsDBNull(Reader.GetOrdinal("Department")) = False Then m_Department = Reader.GetValue(Reader.GetOrdinal("Department"))
            If Reader.IsDBNull(Reader.GetOrdinal("ClassId")) = False Then m_ClassId = Reader.GetValue(Reader.GetOrdinal("ClassId"))
            ' GetValue returns Object, and the assignment converts it at run time. A value that
            ' can't convert to DateTime throws InvalidCastException, which the general Catch below
            ' handles.
            If Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) = False Then m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            If Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) = False Then m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            If Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) = False Then m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            If Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) = False Then m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            If Reader.IsDBNull(Reader.GetOrdinal("IsActive")) = False Then m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            If Reader.IsDBNull(Reader.GetOrdinal("IsImported")) = False Then m_IsImported = Reader.GetValue(Reader.GetOrdinal("IsImported"))
            If Reader.IsDBNull(Reader.GetOrdinal("FileName")) = False Then m_FileName = Reader.GetValue(Reader.GetOrdinal("FileName"))
            If Reader.IsDBNull(Reader.GetOrdinal("ImportedDate")) = False Then m_ImportedDate = Reader.GetValue(Reader.GetOrdinal("ImportedDate"))
            If Reader.IsDBNull(Reader.GetOrdinal("OldCode")) = False Then m_OldCode = Reader.GetValue(Reader.GetOrdinal("OldCode"))
            ' A numeric column whose value is outside Integer range fails conversion with
            ' OverflowException, which also ends in the general Catch.
            If Reader.IsDBNull(Reader.GetOrdinal("MasterId")) = False Then m_MasterId = Reader.GetValue(Reader.GetOrdinal("MasterId"))
        Catch IOE As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for an unknown column name. The reader is
            ' closed here before the new exception is thrown, so a failed load doesn't leave it
            ' open for the caller.
            Reader.Close()
            ' The index exception's message is inserted as-is and Table supplies the table name,
            ' giving for example "The Field <message> does not exist in table SubClass".
            Throw New ApplicationException("The Field " + IOE.Message + " does not exist in table " + Table)
        Catch E As Exception
            ' Any other failure, such as a failed conversion, also closes the reader before the
            ' exception propagates.
            Reader.Close()
            Throw E
        End Try
    End Sub

    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String
        Try
            For Each PropertyName In PropertyTable.Keys
                ' The DirtyFields key and the parameter key below both drop the name's spaces. For
                ' example, "Old Code" is stored as DirtyFields("OldCode") and
                ' AssignmentParams("@param_OldCode").
                DirtyFields(Replace(PropertyName.ToString, " ", "")) = "" & Replace(PropertyName.ToString, " ", "") & ""
                ' A later key that maps to the same name replaces the earlier value. For example,
                ' with both "Old Code" and "OldCode" in one table, the one enumerated last wins,
                ' and Hashtable enumeration order isn't defined.
                AssignmentParams("@param_" + Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
            Next
        Catch E As Exception
            Throw E
        End Try
    End Sub

    ''' <summary>
    ''' The keys of PropertyTable name the properties wanted. Their incoming values are ignored and
    ''' replaced with the current property values.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String
        Dim PropertyInfo As PropertyInfo
        Dim TypeInstance As Type
        ' Values holds a copy of the entries so the loop below can write into PropertyTable.
        ' Assigning into a Hashtable while enumerating its own Keys would throw
        ' InvalidOperationException.
        Dim Values As New Hashtable
        Try
            TypeInstance = Me.GetType()
            'Getting only the values requested.
            For Each PropertyName In PropertyTable.Keys
                Values.Add(PropertyName, PropertyTable(PropertyName))
            Next
            'getting the Values
            For Each PropertyName In Values.Keys
                'NB: property name can only be String, Char, numerals, no space
                PropertyInfo = TypeInstance.GetProperty(Replace(PropertyName, " ", ""))
                ' GetProperty looks at the runtime type, so properties declared by a derived class
                ' are found as well. With no binding flags passed, the name must match a public
                ' property exactly, including case.
                If Not PropertyInfo Is Nothing Then
                    ' The getter runs through reflection. When IsAffected is True, its
                    ' NoCurrentSubClassException reaches the caller wrapped in
                    ' TargetInvocationException.
                    PropertyTable(PropertyName) = PropertyInfo.GetValue(Me, Nothing)
                Else
                    ' Processing stops at the first unknown name. Entries already handled stay
                    ' overwritten, so a failed call can leave PropertyTable partly filled with
                    ' current values.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(PropertyName, " ", "") + " in type SubClass", Replace(PropertyName, " ", ""), "SubClass")
                End If
            Next
        Catch E As Exception
            Throw E
        End Try
    End Sub

End Class
