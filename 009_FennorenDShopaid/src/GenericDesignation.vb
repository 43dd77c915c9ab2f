''' <summary>
''' Holds one row of the Designation table as eight typed fields and adds bulk access by column name
''' through hash tables. Each getter returns its field only while IsAffected is false and otherwise
''' throws NoCurrentDesignationException. Each setter runs the same check, then rejects a column
''' already held in ExpressionParams, and after that updates the field and records the change in
''' DirtyFields and AssignmentParams. SetFieldValuesToFieldMembers loads the fields from a data
''' reader without recording changes. SetProperties writes change entries straight from a hash
''' table, bypassing the setters. GetProperties reads values back through the properties by
''' reflection.
''' </summary>
<Serializable()> Public MustInherit Class GenericDesignation
    Inherits GenericWrapper
    ''' <summary>
    ''' Until loaded or set, these hold 0, Nothing, Date's default or False.
    ''' </summary>
    Private m_DesignationCode As Integer, m_DesignationName As String, m_Abbreviation As String, m_CreationDate As Date, m_ModifiedDate As Date, m_CreatedbyUser As String, m_ModifiedbyUser As String, m_isActive As Boolean
    Public Property DesignationCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_DesignationCode
            Else
                Throw New NoCurrentDesignationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected() Then
                ' Checked before anything is assigned, so an ExpressionFoundException leaves the
                ' field and both tables untouched.
                If Me.ExpressionParams.ContainsKey("@param_DesignationCode") Then
                    Throw New ExpressionFoundException("DesignationCode")
                End If
                Me.m_DesignationCode = Value
                Me.DirtyFields("DesignationCode") = "DesignationCode"
                ' The key is "@param_" plus the exact column name, the same key SetProperties
                ' builds, so both paths write to one entry per column.
                Me.AssignmentParams("@param_DesignationCode") = Value
            Else
                Throw New NoCurrentDesignationException()
            End If
        End Set
    End Property
    Public Property DesignationName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_DesignationName
            Else
                Throw New NoCurrentDesignationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected() Then
                If Me.ExpressionParams.ContainsKey("@param_DesignationName") Then
                    Throw New ExpressionFoundException("DesignationName")
                End If
                Me.m_DesignationName = Value
                Me.DirtyFields("DesignationName") = "DesignationName"
                Me.AssignmentParams("@param_DesignationName") = Value
            Else
                Throw New NoCurrentDesignationException()
            End If
        End Set
    End Property
    Public Property Abbreviation() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Abbreviation
            Else
                Throw New NoCurrentDesignationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected() Then
                If Me.ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New ExpressionFoundException("Abbreviation")
                End If
                Me.m_Abbreviation = Value
                Me.DirtyFields("Abbreviation") = "Abbreviation"
                Me.AssignmentParams("@param_Abbreviation") = Value
            Else
                Throw New NoCurrentDesignationException()
            End If
        End Set
    End Property
    Public Property CreationDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreationDate
            Else
                Throw New NoCurrentDesignationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected() Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                Me.m_CreationDate = Value
                Me.DirtyFields("CreationDate") = "CreationDate"
                Me.AssignmentParams("@param_CreationDate") = Value
            Else
                Throw New NoCurrentDesignationException()
            End If
        End Set
    End Property
    Public Property ModifiedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedDate
            Else
                Throw New NoCurrentDesignationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected() Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                Me.m_ModifiedDate = Value
                Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                Me.AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentDesignationException()
            End If
        End Set
    End Property
    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_CreatedbyUser
            Else
                Throw New NoCurrentDesignationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected() Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                Me.m_CreatedbyUser = Value
                Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
                Me.AssignmentParams("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentDesignationException()
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModifiedbyUser
            Else
                Throw New NoCurrentDesignationException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected() Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                Me.m_ModifiedbyUser = Value
                Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                Me.AssignmentParams("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentDesignationException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Being Boolean, this reads as False when the isActive column was never loaded or was NULL on
    ''' a fresh instance.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_isActive
            Else
                Throw New NoCurrentDesignationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected() Then
                If Me.ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                End If
                Me.m_isActive = Value
                Me.DirtyFields("isActive") = "isActive"
                Me.AssignmentParams("@param_isActive") = Value
            Else
                Throw New NoCurrentDesignationException()
            End If
        End Set
    End Property
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is set only after the base constructor has finished.
        Me.Table = "Designation"
    End Sub
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "Designation"
    End Sub
    ''' <summary>
    ''' Column names must match the result set exactly, since GetOrdinal throws for any that is
    ''' absent, and a failure midway leaves earlier fields already loaded.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            If Not Reader.IsDBNull(Reader.GetOrdinal("DesignationCode")) Then
                ' NULL columns are skipped, so the field keeps its previous value instead of being
                ' reset.
                Me.m_DesignationCode = Reader.GetValue(Reader.GetOrdinal("DesignationCode"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("DesignationName")) Then
                Me.m_DesignationName = Reader.GetValue(Reader.GetOrdinal("DesignationName"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                Me.m_Abbreviation = Reader.GetValue(Reader.GetOrdinal("Abbreviation"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                Me.m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                Me.m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                Me.m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                Me.m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If


            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                ' GetValue yields Object, which is converted implicitly to Boolean, so a value
                ' that does not convert throws here.
                Me.m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
            End If

        Catch ex As Exception
            ' The same exception object goes back to the caller.
            Throw ex
        End Try
    End Sub
    ''Set property values in bulk from a hash table for programmatic assignment
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' Spaces are removed only for the AssignmentParams key, not for DirtyFields: key
        ' "Designation Name" gives DirtyFields("Designation Name") and
        ' AssignmentParams("@param_DesignationName"). The private fields are not updated, so the
        ' getters keep returning the old values. Neither IsAffected nor ExpressionParams is
        ' checked.
        Dim PropertyLoopVar As String
        Try
            For Each PropertyLoopVar In PropertyTable.Keys
                Me.DirtyFields(PropertyLoopVar) = "" & PropertyLoopVar & ""
                ' Keys are not matched against the class's properties here, so an unknown key is
                ' recorded as given.
                Me.AssignmentParams("@param_" & Replace(CStr(PropertyLoopVar), " ", "")) = PropertyTable.Item(PropertyLoopVar)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    'get property values in bulk from the object into a hash table 
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyLoopVar As String
        ' The keys are copied first because the loop below overwrites PropertyTable's values, and
        ' changing a Hashtable while enumerating its Keys makes the enumerator throw.
        Dim GetTable As New Hashtable()
        ' GetType gives the runtime type, so properties declared by a derived class can be read as
        ' well.
        Dim ObjectType As Type = Me.GetType()
        Dim PropInfo As System.Reflection.PropertyInfo
        Try
            For Each PropertyLoopVar In PropertyTable.Keys
                GetTable.Add(PropertyLoopVar, PropertyTable.Item(PropertyLoopVar))
            Next
            For Each PropertyLoopVar In GetTable.Keys
                ' Spaces are stripped before a case-sensitive lookup, so "Designation Code"
                ' resolves to the DesignationCode property.
                PropInfo = ObjectType.GetProperty(Replace(CStr(PropertyLoopVar), " ", ""))
                If PropInfo IsNot Nothing Then
                    ' The value comes through the property getter, so with IsAffected set,
                    ' NoCurrentDesignationException surfaces wrapped by reflection. The result is
                    ' stored back under the caller's original key, spaces included.
                    PropertyTable.Item(PropertyLoopVar) = PropInfo.GetValue(Me, Nothing)
                Else
                    ' An unmatched key ends the loop: entries handled earlier already hold their
                    ' read values, while later ones keep what the caller put in. The type name
                    ' reported is always "Designation", whatever the runtime type.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(CStr(PropertyLoopVar), " ", "") & " in type " & CStr("Designation"), Replace(CStr(PropertyLoopVar), " ", ""), CStr("Designation"))
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
