' Holds one row of the DivisionGroup table as typed members and tracks changes to it. Its getters
' and setters follow the same pattern as the other generic row classes: every access throws
' NoCurrentDivisionGroupException while IsAffected is True, and each setter updates its member and
' records the field in DirtyFields and the value under an "@param_" key in AssignmentParams.
' SetFieldValuesToFieldMembers fills the members from a data reader and records nothing.
' SetProperties and GetProperties add a route driven by names: they take a Hashtable keyed by
' property names, strip the spaces from each key and use reflection to write or read the matching
' property.
Imports System.Data
Imports Microsoft.VisualBasic
Imports System.Reflection

<Serializable()>
Public MustInherit Class GenericDivisionGroup
    Inherits GenericWrapper

    ''' <summary>
    ''' These members hold their type defaults until filled, and both dates start at Date.MinValue.
    ''' </summary>
    Private m_DivisionGroupCode As Integer

    Private m_DivisionGroupName As String

    Private m_Abbreviation As String

    Private m_CreationDate As Date

    Private m_ModifiedDate As Date

    Private m_CreatedbyUser As String

    Private m_ModifiedbyUser As String

    Private m_isActive As Boolean

    ''' <summary>
    ''' Every property below refuses reads and writes while IsAffected is True.
    ''' </summary>
    Public Property [DivisionGroupCode]() As Integer
        Get
            If Not IsAffected Then
                Return m_DivisionGroupCode
            Else
                Throw (New NoCurrentDivisionGroupException())
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A field that already has an expression in ExpressionParams cannot also take a
                ' plain value, so the setter throws before the member or the change records are
                ' touched.
                If (ExpressionParams.ContainsKey("@param_DivisionGroupCode")) Then
                    Throw (New ExpressionFoundException("DivisionGroupCode"))
                End If

                m_DivisionGroupCode = Value

                ' The entries are keyed by field name, so a repeated assignment replaces the
                ' earlier queued value instead of adding another.
                DirtyFields("DivisionGroupCode") = "DivisionGroupCode"
                AssignmentParams("@param_DivisionGroupCode") = Value
            Else
                Throw (New NoCurrentDivisionGroupException())
            End If
        End Set
    End Property

    Public Property [DivisionGroupName]() As String
        Get
            If Not IsAffected Then
                Return m_DivisionGroupName
            Else
                Throw (New NoCurrentDivisionGroupException())
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_DivisionGroupName")) Then
                    Throw (New ExpressionFoundException("DivisionGroupName"))
                End If

                m_DivisionGroupName = Value

                DirtyFields("DivisionGroupName") = "DivisionGroupName"
                AssignmentParams("@param_DivisionGroupName") = Value
            Else
                Throw (New NoCurrentDivisionGroupException())
            End If
        End Set
    End Property

    Public Property [Abbreviation]() As String
        Get
            If Not IsAffected Then
                Return m_Abbreviation
            Else
                Throw (New NoCurrentDivisionGroupException())
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_Abbreviation")) Then
                    Throw (New ExpressionFoundException("Abbreviation"))
                End If

                m_Abbreviation = Value

                DirtyFields("Abbreviation") = "Abbreviation"
                AssignmentParams("@param_Abbreviation") = Value
            Else
                Throw (New NoCurrentDivisionGroupException())
            End If
        End Set
    End Property

    Public Property [CreationDate]() As Date
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw (New NoCurrentDivisionGroupException())
            End If
        End Get

        Set(ByVal Value As Date)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_CreationDate")) Then
                    Throw (New ExpressionFoundException("CreationDate"))
                End If

                m_CreationDate = Value

                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = Value
            Else
                Throw (New NoCurrentDivisionGroupException())
            End If
        End Set
    End Property

    Public Property [ModifiedDate]() As Date
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw (New NoCurrentDivisionGroupException())
            End If
        End Get

        Set(ByVal Value As Date)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_ModifiedDate")) Then
                    Throw (New ExpressionFoundException("ModifiedDate"))
                End If

                m_ModifiedDate = Value

                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw (New NoCurrentDivisionGroupException())
            End If
        End Set
    End Property

    Public Property [CreatedbyUser]() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw (New NoCurrentDivisionGroupException())
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_CreatedbyUser")) Then
                    Throw (New ExpressionFoundException("CreatedbyUser"))
                End If

                m_CreatedbyUser = Value

                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams("@param_CreatedbyUser") = Value
            Else
                Throw (New NoCurrentDivisionGroupException())
            End If
        End Set
    End Property

    Public Property [ModifiedbyUser]() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw (New NoCurrentDivisionGroupException())
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_ModifiedbyUser")) Then
                    Throw (New ExpressionFoundException("ModifiedbyUser"))
                End If

                m_ModifiedbyUser = Value

                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams("@param_ModifiedbyUser") = Value
            Else
                Throw (New NoCurrentDivisionGroupException())
            End If
        End Set
    End Property

    Public Property [isActive]() As Boolean
        Get
            If Not IsAffected Then
                Return m_isActive
            Else
                Throw (New NoCurrentDivisionGroupException())
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_isActive")) Then
                    Throw (New ExpressionFoundException("isActive"))
                End If

                m_isActive = Value

                DirtyFields("isActive") = "isActive"
                AssignmentParams("@param_isActive") = Value
            Else
                Throw (New NoCurrentDivisionGroupException())
            End If
        End Set
    End Property


    ''' <summary>
    ''' Builds the wrapper on the connection and the optional transaction, then names DivisionGroup
    ''' as the inherited Table.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        Table = "DivisionGroup"
    End Sub

    ''' <summary>
    ''' Also forwards the condition and the lock flag, which is False unless given, to the base
    ''' constructor before Table is set.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        Table = "DivisionGroup"
    End Sub

    ' Assigns values to respective field variables from reader supplied
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column is skipped and leaves its member as it was. A newly built object
            ' therefore keeps Date.MinValue for a NULL ModifiedDate.
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("DivisionGroupCode")))) Then
                m_DivisionGroupCode = CInt(Reader.GetValue(Reader.GetOrdinal("DivisionGroupCode")))
            End If

            If (Not (Reader.IsDBNull(Reader.GetOrdinal("DivisionGroupName")))) Then
                m_DivisionGroupName = CStr(Reader.GetValue(Reader.GetOrdinal("DivisionGroupName")))
            End If

            If (Not (Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")))) Then
                m_Abbreviation = CStr(Reader.GetValue(Reader.GetOrdinal("Abbreviation")))
            End If

            If (Not (Reader.IsDBNull(Reader.GetOrdinal("CreationDate")))) Then
                ' CDate takes a date column as it is. A value that comes back as text is parsed
                ' with the current culture.
                m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            End If

            If (Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")))) Then
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If

            If (Not (Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")))) Then
                m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
            End If

            If (Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")))) Then
                m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
            End If

            If (Not (Reader.IsDBNull(Reader.GetOrdinal("isActive")))) Then
                m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
            End If
        Catch ex As IndexOutOfRangeException
            ' A missing column surfaces from GetOrdinal as IndexOutOfRangeException. The reader is
            ' closed, and the error is rethrown as an ApplicationException naming Table.
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            ' Other failures also close the reader before they are rethrown. A successful call
            ' leaves the reader open.
            Reader.Close()
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Entries are applied in the Hashtable's enumeration order, which is not fixed. If an
    ''' ExpressionFoundException is raised for a later key, the earlier keys have already been
    ''' applied.
    ''' </summary>
    Public Sub [SetProperties](ByVal PropertyTable As Collections.Hashtable)
        Dim Keys As String
        Dim Field As PropertyInfo
        Try
            For Each Keys In PropertyTable.Keys
                ' Spaces are removed from every key, so "Division Group Name" targets
                ' DivisionGroupName and the "@param_DivisionGroupName" entry.
                If (ExpressionParams.ContainsKey("@param_" + Replace(Keys.ToString(), " ", ""))) Then
                    Throw (New ExpressionFoundException(Replace(Keys.ToString(), " ", "")))
                End If
                ' A value of the property's type goes through its setter, which also updates the
                ' member; any other value is only queued.
                Field = Me.GetType().GetProperty(Replace(Keys.ToString(), " ", ""))
                ' For example, {"Abbreviation", "NE"} passes the type check and goes through the
                ' Abbreviation setter. {"DivisionGroupCode", "7"} is a String, not an Integer, so
                ' m_DivisionGroupCode stays unchanged and "7" is only queued. A key with no
                ' matching property, or a value of Nothing, is queued the same way.
                If (Field IsNot Nothing) AndAlso Field.CanWrite AndAlso Field.PropertyType.IsInstanceOfType(PropertyTable(Keys)) Then
                    ' Reflection wraps any exception thrown inside the setter, such as
                    ' NoCurrentDivisionGroupException, in a TargetInvocationException.
                    Field.SetValue(Me, PropertyTable(Keys), Nothing)
                Else
                    ' This path skips the IsAffected check and the member update that the setters
                    ' make.
                    DirtyFields(Replace(Keys.ToString(), " ", "")) = "" & Replace(Keys.ToString(), " ", "") & ""
                    AssignmentParams("@param_" + Replace(Keys.ToString(), " ", "")) = PropertyTable(Keys)
                End If
            Next
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills in a value for each key the caller has already put in PropertyTable, so the keys
    ''' choose which properties are read. Any values passed in are overwritten. Each key keeps its
    ''' spaces in the table, and only the lookup strips them.
    ''' </summary>
    Public Sub [GetProperties](ByRef PropertyTable As Collections.Hashtable)
        Dim Keys As String
        ' The keys are copied to a separate table first because assigning PropertyTable(Keys)
        ' while enumerating PropertyTable.Keys would make the Hashtable enumerator throw
        ' InvalidOperationException.
        Dim KeyTable As New Collections.Hashtable()
        Dim Field As PropertyInfo
        Dim Type As Type

        Try
            Type = Me.GetType()
            For Each Keys In PropertyTable.Keys
                KeyTable.Add(Keys, PropertyTable(Keys))
            Next

            For Each Keys In KeyTable.Keys
                Field = Type.GetProperty(Replace(Keys, " ", ""))
                If (Not (Field Is Nothing)) Then
                    ' A getter that throws because IsAffected is True reaches the caller wrapped
                    ' in a TargetInvocationException.
                    PropertyTable(Keys) = Field.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop. Entries read before it have already been
                    ' overwritten, and the rest keep the caller's values.
                    Throw (New PropertyNotFoundException("Property Not Found : " + Replace(Keys, " ", "") + " in type DivisionGroup", Replace(Keys, " ", ""), "DivisionGroup"))
                End If
            Next

        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub
End Class
