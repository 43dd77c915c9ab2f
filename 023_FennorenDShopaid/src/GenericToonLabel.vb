' Holds one ToonLabel row's eight columns in memory and stages changes to them through state
' inherited from GenericWrapper. Each property getter returns its private field only while
' IsAffected is False. Each setter first checks that no expression is already registered under the
' same @param_ key, then updates the field, marks the column in DirtyFields and puts the value in
' AssignmentParams. SetFieldValuesToFieldMembers fills the fields from a data reader row.
' SetProperties stages values by name from a Hashtable without touching the fields, and
' GetProperties reads current values back by reflection.
Imports System.Reflection
<Serializable()> _
Public MustInherit Class GenericToonLabel
    Inherits GenericWrapper
    ''' <summary>
    ''' Backing fields for the ToonLabel columns. They keep their type defaults (0, Nothing,
    ''' Date.MinValue, False) until a setter or SetFieldValuesToFieldMembers writes them.
    ''' </summary>
    Private m_ToonLabelCode As Integer
    Private m_ToonLabelDescription As String
    Private m_Abbreviation As String
    Private m_CreationDate As Date
    Private m_ModifiedDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean

    Public Property ToonLabelCode() As Integer
        Get
            ' Reads are refused whenever IsAffected is True, so a caller must check it or catch
            ' NoCurrentToonLabelException. Every property in this class repeats this guard in both
            ' its getter and its setter.
            If IsAffected = False Then
                Return m_ToonLabelCode
            Else
                Throw New NoCurrentToonLabelException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' A column already bound to an expression cannot also take a plain value, so the
                ' setter throws rather than letting both kinds of value be staged for the same
                ' column.
                If ExpressionParams.ContainsKey("@param_ToonLabelCode") Then
                    Throw New ExpressionFoundException("ToonLabelCode")
                Else
                    m_ToonLabelCode = Value
                    ' The column name is used as both key and value. Setting the same property
                    ' twice therefore leaves one DirtyFields entry, while AssignmentParams keeps
                    ' only the latest value.
                    DirtyFields("ToonLabelCode") = "ToonLabelCode"
                    AssignmentParams("@param_ToonLabelCode") = Value
                End If
            Else
                Throw New NoCurrentToonLabelException
            End If
        End Set
    End Property

    Public Property ToonLabelDescription() As String
        Get
            If IsAffected = False Then
                Return m_ToonLabelDescription
            Else
                Throw New NoCurrentToonLabelException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ToonLabelDescription") Then
                    Throw New ExpressionFoundException("ToonLabelDescription")
                Else
                    m_ToonLabelDescription = Value
                    DirtyFields("ToonLabelDescription") = "ToonLabelDescription"
                    AssignmentParams("@param_ToonLabelDescription") = Value
                End If
            Else
                Throw New NoCurrentToonLabelException
            End If
        End Set
    End Property

    Public Property Abbreviation() As String
        Get
            If IsAffected = False Then
                Return m_Abbreviation
            Else
                Throw New NoCurrentToonLabelException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New ExpressionFoundException("Abbreviation")
                Else
                    m_Abbreviation = Value
                    DirtyFields("Abbreviation") = "Abbreviation"
                    AssignmentParams("@param_Abbreviation") = Value
                End If
            Else
                Throw New NoCurrentToonLabelException
            End If
        End Set
    End Property

    Public Property CreationDate() As Date
        Get
            If IsAffected = False Then
                Return m_CreationDate
            Else
                Throw New NoCurrentToonLabelException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentToonLabelException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As Date
        Get
            If IsAffected = False Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentToonLabelException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentToonLabelException
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If IsAffected = False Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentToonLabelException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentToonLabelException
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If IsAffected = False Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentToonLabelException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentToonLabelException
            End If
        End Set
    End Property

    Public Property isActive() As Boolean
        Get
            If IsAffected = False Then
                Return m_isActive
            Else
                Throw New NoCurrentToonLabelException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    DirtyFields("isActive") = "isActive"
                    AssignmentParams("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentToonLabelException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Table is assigned after MyBase.New returns, so nothing running inside the base constructor
    ''' sees the name ToonLabel.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "ToonLabel"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired pass straight to the base class. The table name is
    ''' again set only after the base constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ToonLabel"
    End Sub

    ''' <summary>
    ''' Each column is looked up by name, so the reader may return the columns in any order, but all
    ''' eight must be present. A DBNull column leaves its field untouched, keeping whatever it held
    ''' before, for example 0 for ToonLabelCode on a fresh object.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Reader.IsDBNull(Reader.GetOrdinal("ToonLabelCode")) = False Then
                m_ToonLabelCode = CType(Reader.GetValue(Reader.GetOrdinal("ToonLabelCode")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ToonLabelDescription")) = False Then
                m_ToonLabelDescription = CType(Reader.GetValue(Reader.GetOrdinal("ToonLabelDescription")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) = False Then
                m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) = False Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) = False Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) = False Then
                m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) = False Then
                m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("isActive")) = False Then
                m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
            End If

        Catch IndexEx As System.IndexOutOfRangeException
            ' GetOrdinal reports a missing column with IndexOutOfRangeException. The reader is
            ' closed before rethrowing, and the new message names the table from Me.Table.
            Reader.Close()
            Throw New ApplicationException("The Field " & IndexEx.Message & " does not exist in table " & Me.Table)
        Catch Ex As Exception
            ' Any other failure, such as a value that CType cannot convert, also closes the reader
            ' before the exception propagates.
            Reader.Close()
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Stages values by name without going through the property setters. The private fields,
    ''' IsAffected and ExpressionParams are not consulted, and keys are not checked against real
    ''' properties.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim tKey As String
            For Each tKey In PropertyTable.Keys
                ' Spaces are stripped from each key. An entry keyed "Toon Label Code" marks
                ' DirtyFields("ToonLabelCode") and sets AssignmentParams("@param_ToonLabelCode")
                ' to that entry's value.
                DirtyFields(Replace(tKey.ToString, " ", "")) = "" & Replace(tKey.ToString, " ", "") & ""
                AssignmentParams("@param_" & Replace(tKey.ToString, " ", "")) = PropertyTable(tKey)
            Next
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills in the values of a caller's Hashtable. Each key names a property, and after the call
    ''' each entry holds that property's current value under its original key.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim pTable As New Hashtable
        Try
            Dim tType As Type = Me.GetType
            Dim tProperty As PropertyInfo
            Dim tKey As String
            ' Keys are copied into pTable first because assigning PropertyTable(tKey) while
            ' enumerating PropertyTable.Keys would invalidate the enumerator.
            For Each tKey In PropertyTable.Keys
                pTable.Add(tKey, PropertyTable(tKey))
            Next
            For Each tKey In pTable.Keys
                ' Lookup uses the runtime type with spaces removed, so a key "Toon Label
                ' Description" finds ToonLabelDescription. Properties declared in a derived class
                ' are found too.
                tProperty = tType.GetProperty(Replace(tKey, " ", ""))
                If Not tProperty Is Nothing Then
                    ' GetValue runs the getter, so while IsAffected is True the
                    ' NoCurrentToonLabelException arrives wrapped in a TargetInvocationException.
                    PropertyTable(tKey) = tProperty.GetValue(Me, Nothing)
                Else
                    ' The first unknown key aborts the loop, so entries enumerated before it have
                    ' already been overwritten with property values.
                    Throw New PropertyNotFoundException("Property Not Found : " & _
                                 Replace(tKey, " ", "") & " in type ToonLabel", _
                                 Replace(tKey, " ", ""), "ToonLabel")
                End If
            Next
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub
End Class
