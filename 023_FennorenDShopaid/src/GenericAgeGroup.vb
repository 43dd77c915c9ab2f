' Holds one AgeGroup row as eight typed members and offers both per-property and table-driven
' access to them. SetFieldValuesToFieldMembers fills the private fields from a reader row. The
' typed setters change one field and mark it in DirtyFields and AssignmentParams, while
' SetProperties marks many columns at once from a Hashtable without touching the private fields.
' GetProperties fills a caller's Hashtable by looking up public properties through reflection, so
' its values come from the getters and obey the same IsAffected guard. Each getter and setter
' throws NoCurrentAgeGroupException when IsAffected is True, and each setter refuses a column
' already present in ExpressionParams.
Imports System
Imports System.Data
Imports Fennoren

'''<summary> The GenericAgeGroup class.</summary>
<Serializable()> Public MustInherit Class GenericAgeGroup
    Inherits Fennoren.GenericWrapper

#Region "Fields"

    ''' <summary>
    ''' Backing values for the eight columns; they change only through the typed setters or
    ''' SetFieldValuesToFieldMembers, and a NULL column leaves the field at its prior value
    ''' (Nothing, 0, False or DateTime.MinValue on a new instance).
    ''' </summary>
    Private m_AgeGroupCode As Integer
    Private m_AgeGroupDescription As String
    Private m_Abbreviation As String
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean
#End Region

#Region "Properties"

#Region "Value Fields"
    '''<summary> 
    '''This Property defines a Field named :  AgeGroupCode in Table : AgeGroup
    '''</summary>
    Public Property AgeGroupCode() As Integer
        Get
            ' Every getter here returns its field only while IsAffected is False and throws
            ' NoCurrentAgeGroupException otherwise; GetProperties reaches these getters too, so it
            ' throws in the same state.
            If Not IsAffected Then Return m_AgeGroupCode
            Throw New NoCurrentAgeGroupException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' This check comes before the field changes, so a refused assignment leaves the
                ' field, DirtyFields and AssignmentParams as they were; all eight setters repeat
                ' these steps for their own column.
                If ExpressionParams.ContainsKey("@param_AgeGroupCode") Then Throw New ExpressionFoundException("AgeGroupCode")
                m_AgeGroupCode = Value
                DirtyFields("AgeGroupCode") = "AgeGroupCode"
                ' AssignmentParams keeps only the latest value per parameter name; for example,
                ' setting AgeGroupCode to 3 and then 5 leaves "@param_AgeGroupCode" at 5 and a
                ' single DirtyFields entry for AgeGroupCode.
                AssignmentParams.Item("@param_AgeGroupCode") = Value
            Else
                Throw New NoCurrentAgeGroupException
            End If
        End Set
    End Property

    '''<summary> 
    '''This Property defines a Field named :  AgeGroupDescription in Table : AgeGroup
    '''</summary>
    Public Property AgeGroupDescription() As String
        Get
            If Not IsAffected Then Return m_AgeGroupDescription
            Throw New NoCurrentAgeGroupException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AgeGroupDescription") Then Throw New ExpressionFoundException("AgeGroupDescription")
                m_AgeGroupDescription = Value
                DirtyFields("AgeGroupDescription") = "AgeGroupDescription"
                AssignmentParams.Item("@param_AgeGroupDescription") = Value
            Else
                Throw New NoCurrentAgeGroupException
            End If
        End Set
    End Property

    '''<summary> 
    '''This Property defines a Field named :  Abbreviation in Table : AgeGroup
    '''</summary>
    Public Property Abbreviation() As String
        Get
            If Not IsAffected Then Return m_Abbreviation
            Throw New NoCurrentAgeGroupException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Abbreviation") Then Throw New ExpressionFoundException("Abbreviation")
                m_Abbreviation = Value
                DirtyFields("Abbreviation") = "Abbreviation"
                AssignmentParams.Item("@param_Abbreviation") = Value
            Else
                Throw New NoCurrentAgeGroupException
            End If
        End Set
    End Property

    '''<summary> 
    '''This Property defines a Field named :  CreationDate in Table : AgeGroup
    '''</summary>
    Public Property CreationDate() As System.DateTime
        Get
            If Not IsAffected Then Return m_CreationDate
            Throw New NoCurrentAgeGroupException
        End Get
        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then Throw New ExpressionFoundException("CreationDate")
                m_CreationDate = Value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams.Item("@param_CreationDate") = Value
            Else
                Throw New NoCurrentAgeGroupException
            End If
        End Set
    End Property

    '''<summary> 
    '''This Property defines a Field named :  ModifiedDate in Table : AgeGroup
    '''</summary>
    Public Property ModifiedDate() As System.DateTime
        Get
            If Not IsAffected Then Return m_ModifiedDate
            Throw New NoCurrentAgeGroupException
        End Get
        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw New ExpressionFoundException("ModifiedDate")
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams.Item("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentAgeGroupException
            End If
        End Set
    End Property

    '''<summary> 
    '''This Property defines a Field named :  CreatedbyUser in Table : AgeGroup
    '''</summary>
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then Return m_CreatedbyUser
            Throw New NoCurrentAgeGroupException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then Throw New ExpressionFoundException("CreatedbyUser")
                m_CreatedbyUser = Value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams.Item("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentAgeGroupException
            End If
        End Set
    End Property

    '''<summary> 
    '''This Property defines a Field named :  ModifiedbyUser in Table : AgeGroup
    '''</summary>
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then Return m_ModifiedbyUser
            Throw New NoCurrentAgeGroupException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then Throw New ExpressionFoundException("ModifiedbyUser")
                m_ModifiedbyUser = Value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams.Item("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentAgeGroupException
            End If
        End Set
    End Property

    '''<summary> 
    '''This Property defines a Field named :  isActive in Table : AgeGroup
    '''</summary>
    Public Property isActive() As Boolean
        Get
            If Not IsAffected Then Return m_isActive
            Throw New NoCurrentAgeGroupException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then Throw New ExpressionFoundException("isActive")
                m_isActive = Value
                DirtyFields("isActive") = "isActive"
                AssignmentParams.Item("@param_isActive") = Value
            Else
                Throw New NoCurrentAgeGroupException
            End If
        End Set
    End Property
#End Region

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Table is assigned only after MyBase.New has returned, so work done inside the base
    ''' constructor happens before Table holds "AgeGroup".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "AgeGroup"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed unchanged to the base constructor, with
    ''' Transaction defaulting to Nothing and IsLockRequired to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "AgeGroup"
    End Sub

#End Region

    ''' <summary>
    ''' Loads the current reader row into the backing fields only; nothing is added to DirtyFields
    ''' or AssignmentParams, so loaded values are not treated as assignments. The reader stays open
    ''' when every column is read, and it is closed before any exception propagates.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("AgeGroupCode")) Then
                m_AgeGroupCode = CType(Reader.GetValue(Reader.GetOrdinal("AgeGroupCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AgeGroupDescription")) Then
                m_AgeGroupDescription = CType(Reader.GetValue(Reader.GetOrdinal("AgeGroupDescription")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                ' CType to Boolean converts the boxed column value, so a numeric column value of 1
                ' becomes True and 0 becomes False.
                m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
            End If
        Catch Exp As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for a column name the reader lacks, and
            ' that is reported as an ApplicationException naming the Table.
            Reader.Close()
            Throw New ApplicationException("The Field " + Exp.Message + " does not exist in table " + Table)
        Catch Exp As Exception
            Reader.Close()
            Throw Exp
        End Try

    End Sub

    'Preventing ExpressionFoundException for a Field in a Table throughout the ClassModule
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' Unlike the typed setters, this writes DirtyFields and AssignmentParams without
        ' consulting ExpressionParams or IsAffected and without changing any backing field, so a
        ' getter called afterwards still returns the old value. The stored DirtyFields value
        ' equals the stripped key, because concatenating two empty strings adds nothing. An empty
        ' table changes nothing.
        Dim key As String
        Try
            For Each key In PropertyTable.Keys
                DirtyFields(Replace(key.ToString, " ", "")) = String.Concat("", Replace(key.ToString, " ", ""), "")
                ' Spaces are stripped from both the DirtyFields key and the parameter name. For
                ' example, key "Age Group" gives DirtyFields("AgeGroup") and "@param_AgeGroup".
                ' Values pass through with no type check.
                AssignmentParams.Item("@param_" + Replace(key.ToString, " ", "")) = PropertyTable(key)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim key As String
        ' The keys are copied into keysAtHand first because assigning PropertyTable(key) while
        ' enumerating PropertyTable.Keys would make the Hashtable enumerator throw
        ' InvalidOperationException.
        Dim keysAtHand As Hashtable = New Hashtable
        Dim objType As Type
        Dim objPInfo As System.Reflection.PropertyInfo
        Try
            objType = Me.GetType
            For Each key In PropertyTable.Keys
                keysAtHand.Add(key, PropertyTable(key))
            Next
            For Each key In keysAtHand.Keys
                ' Spaces are removed from the key before lookup, and Type.GetProperty matches
                ' names case-sensitively on the runtime type, so "Age Group Code" finds
                ' AgeGroupCode but "agegroupcode" does not; public properties declared by a
                ' derived class are found as well.
                objPInfo = objType.GetProperty(Replace(key, " ", ""))
                If Not objPInfo Is Nothing Then
                    ' The result is written back under the original key, spaces included, so the
                    ' caller sees its own keys with the property values replacing whatever was
                    ' there.
                    PropertyTable(key) = objPInfo.GetValue(Me, Nothing)
                Else
                    ' An unmatched key stops the loop, and values already written for earlier keys
                    ' stay in PropertyTable; Hashtable order is unspecified, so which keys were
                    ' filled before the throw cannot be predicted.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type AgeGroup", Replace(key, " ", ""), "AgeGroup")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
