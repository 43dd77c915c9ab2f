Option Explicit On 

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml.XPath
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports Fennoren
''' <summary>
''' Class which wraps the Area table
''' </summary>
''' <remarks>
''' The class name will be Area and it will be in the namespace Fennoren.DShopaid
''' </remarks>
''' <createdby>System</createdby>
''' <createddate>02/24/2004 16:51:32</createddate>
''' <modifiedby>System</modifiedby>
''' <modifieddate>02/24/2004 16:51:32</modifieddate>
<Serializable()> Public MustInherit Class GenericArea
    Inherits Fennoren.GenericWrapper
    'declare member variables corresponding to the fields of the table
    Private m_Areacode As Integer
    ''' <summary>
    ''' Member variable to hold the value of the Areacode column
    ''' </summary>
    Public Property Areacode() As Integer
        Get
            ' While IsAffected is true, every getter and setter throws NoCurrentAreaException, so
            ' no field can be read or changed.
            If Not IsAffected Then
                Return m_Areacode
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A field that already has an expression parameter cannot also take a literal
                ' value. The check runs before the member is changed, so a rejected assignment
                ' leaves the object as it was.
                If ExpressionParams.ContainsKey("@param_" & "Areacode") Then
                    Throw New ExpressionFoundException("Areacode")
                End If
                ' The member, DirtyFields and AssignmentParams are updated together. The parameter
                ' name is "@param_" plus the column name, for example "@param_Areacode". Assigning
                ' the same field again overwrites its entry rather than adding a second one.
                m_Areacode = Value
                'mark the field as dirty
                DirtyFields("Areacode") = "Areacode"
                'Set the parameters which will be used to update the value in 
                'The database for this field
                AssignmentParams.Item("@param_" & "Areacode") = Value
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Each property below follows the Areacode pattern, with its own column name in the dirty key
    ''' and in the parameter name.
    ''' </summary>
    Private m_Description As String
    ''' <summary>
    ''' Member variable to hold the value of the Description column
    ''' </summary>
    Public Property Description() As String
        Get
            If Not IsAffected Then
                Return m_Description
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "Description") Then
                    Throw New ExpressionFoundException("Description")
                End If
                m_Description = Value
                'mark the field as dirty
                DirtyFields("Description") = "Description"
                'Set the parameters which will be used to update the value in 
                'The database for this field
                AssignmentParams.Item("@param_" & "Description") = Value
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property
    Private m_Abbreviation As String
    ''' <summary>
    ''' Member variable to hold the value of the Abbreviation column
    ''' </summary>
    Public Property Abbreviation() As String
        Get
            If Not IsAffected Then
                Return m_Abbreviation
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "Abbreviation") Then
                    Throw New ExpressionFoundException("Abbreviation")
                End If
                m_Abbreviation = Value
                'mark the field as dirty
                DirtyFields("Abbreviation") = "Abbreviation"
                'Set the parameters which will be used to update the value in 
                'The database for this field
                AssignmentParams.Item("@param_" & "Abbreviation") = Value
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property
    Private m_CreationDate As DateTime
    ''' <summary>
    ''' Member variable to hold the value of the CreationDate column
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                m_CreationDate = Value
                'mark the field as dirty
                DirtyFields("CreationDate") = "CreationDate"
                'Set the parameters which will be used to update the value in 
                'The database for this field
                AssignmentParams.Item("@param_" & "CreationDate") = Value
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property
    Private m_ModifiedDate As DateTime
    ''' <summary>
    ''' Member variable to hold the value of the ModifiedDate column
    ''' </summary>
    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = Value
                'mark the field as dirty
                DirtyFields("ModifiedDate") = "ModifiedDate"
                'Set the parameters which will be used to update the value in 
                'The database for this field
                AssignmentParams.Item("@param_" & "ModifiedDate") = Value
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property
    Private m_CreatedbyUser As String
    ''' <summary>
    ''' Member variable to hold the value of the CreatedbyUser column
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                m_CreatedbyUser = Value
                'mark the field as dirty
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                'Set the parameters which will be used to update the value in 
                'The database for this field
                AssignmentParams.Item("@param_" & "CreatedbyUser") = Value
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property
    Private m_ModifiedbyUser As String
    ''' <summary>
    ''' Member variable to hold the value of the ModifiedbyUser column
    ''' </summary>
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                m_ModifiedbyUser = Value
                'mark the field as dirty
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                'Set the parameters which will be used to update the value in 
                'The database for this field
                AssignmentParams.Item("@param_" & "ModifiedbyUser") = Value
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property
    Private m_isActive As Boolean
    ''' <summary>
    ''' Member variable to hold the value of the isActive column
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "isActive") Then
                    Throw New ExpressionFoundException("isActive")
                End If
                m_isActive = Value
                'mark the field as dirty
                DirtyFields("isActive") = "isActive"
                'Set the parameters which will be used to update the value in 
                'The database for this field
                AssignmentParams.Item("@param_" & "isActive") = Value
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property
    Private m_OldCode As String
    ''' <summary>
    ''' Member variable to hold the value of the OldCode column
    ''' </summary>
    Public Property OldCode() As String
        Get
            If Not IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "OldCode") Then
                    Throw New ExpressionFoundException("OldCode")
                End If
                m_OldCode = Value
                'mark the field as dirty
                DirtyFields("OldCode") = "OldCode"
                'Set the parameters which will be used to update the value in 
                'The database for this field
                AssignmentParams.Item("@param_" & "OldCode") = Value
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property
    Private m_StateCode As Integer
    ''' <summary>
    ''' Member variable to hold the value of the StateCode column
    ''' </summary>
    Public Property StateCode() As Integer
        Get
            If Not IsAffected Then
                Return m_StateCode
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "StateCode") Then
                    Throw New ExpressionFoundException("StateCode")
                End If
                m_StateCode = Value
                'mark the field as dirty
                DirtyFields("StateCode") = "StateCode"
                'Set the parameters which will be used to update the value in 
                'The database for this field
                AssignmentParams.Item("@param_" & "StateCode") = Value
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property
    Private m_CityCode As Integer
    ''' <summary>
    ''' Member variable to hold the value of the CityCode column
    ''' </summary>
    Public Property CityCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CityCode
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "CityCode") Then
                    Throw New ExpressionFoundException("CityCode")
                End If
                m_CityCode = Value
                'mark the field as dirty
                DirtyFields("CityCode") = "CityCode"
                'Set the parameters which will be used to update the value in 
                'The database for this field
                AssignmentParams.Item("@param_" & "CityCode") = Value
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The constructor is used to initialize the object without a condition
    ''' </summary>
    ''' <param name="Connection">The connection to be used to connect to the datasource</param>
    ''' <remarks></remarks>
    ''' <createdby>System</createdby>
    ''' <createddate>02/24/2004 16:51:32</createddate>
    ''' <modifiedby>System</modifiedby>
    ''' <modifieddate>02/24/2004 16:51:32</modifieddate>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is set only after the base constructor returns, so any work done inside that
        ' constructor runs before this class has named the "Area" table.
        Table = "Area"
    End Sub

    ''' <summary>
    ''' The constructor is used to initialize the object with a condition.The same condition
    ''' is used to retrieve the values from the database
    ''' </summary>
    ''' <param name="Condition">Condition the object should satisfy</param>
    ''' <param name="Connection">The connection to be used to connect to the datasource</param>
    ''' <remarks></remarks>
    ''' <createdby>System</createdby>
    ''' <createddate>02/24/2004 16:51:32</createddate>
    ''' <modifiedby>System</modifiedby>
    ''' <modifieddate>02/24/2004 16:51:32</modifieddate>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As with the other constructor, the condition and lock flag go to the base constructor
        ' before Table is set. IsLockRequired is False unless the caller passes True.
        Table = "Area"
    End Sub

    ''' <summary>
    ''' Reads the values of the data reader into the member variables
    ''' </summary>
    ''' <param name="Reader">The reader</param>
    ''' <remarks></remarks>
    ''' <createdby>System</createdby>
    ''' <createddate>02/24/2004 16:51:32</createddate>
    ''' <modifiedby>System</modifiedby>
    ''' <modifieddate>02/24/2004 16:51:32</modifieddate>
    Protected Overridable Shadows Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Shadows hides the base member of the same name, so a call made through a GenericWrapper
        ' reference reaches the base version, not this one. Values read here go straight into the
        ' members and bypass the setters, so nothing is marked dirty and no assignment parameter
        ' is added. Every column must be in the result set, because GetOrdinal throws for a
        ' missing name.
        Try
            ' A NULL column leaves the member as it was. On a new object that is 0, Nothing,
            ' DateTime.MinValue or False, so a NULL cannot be told apart from that default.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Areacode")) Then
                ' CInt converts rather than casts, so a fractional column value is rounded, and
                ' one outside the Integer range throws OverflowException.
                m_Areacode = CInt(Reader.GetValue(Reader.GetOrdinal("Areacode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then
                m_Description = CStr(Reader.GetValue(Reader.GetOrdinal("Description")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                m_Abbreviation = CStr(Reader.GetValue(Reader.GetOrdinal("Abbreviation")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                m_OldCode = CStr(Reader.GetValue(Reader.GetOrdinal("OldCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StateCode")) Then
                m_StateCode = CInt(Reader.GetValue(Reader.GetOrdinal("StateCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CityCode")) Then
                m_CityCode = CInt(Reader.GetValue(Reader.GetOrdinal("CityCode")))
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sets the properties of the Area object using a hash table (object_as_string-> property value)
    ''' </summary>
    ''' <param name="PropertyTable">The hashtable conatining names of the propertyies and the value to be set</param>
    ''' <remarks></remarks>
    ''' <createdby>System</createdby>
    ''' <createddate>02/24/2004 16:51:32</createddate>
    ''' <modifiedby>System</modifiedby>
    ''' <modifieddate>02/24/2004 16:51:32</modifieddate>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' Only the pending update is recorded and the m_ members are not touched, so the getters
        ' go on returning the loaded values. Unlike the property setters, this does not check
        ' IsAffected or ExpressionParams, and it does not check that a key names a column.
        Dim Key As String
        Try
            ' A Nothing table throws here, and an empty table changes nothing.
            For Each Key In PropertyTable.Keys
                DirtyFields(Key) = String.Concat("", Key, "")
                'Set the parameters which will be used to update the value in 
                'The database for this field
                AssignmentParams.Item("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable(Key)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Gets the properties of the Area object and populates the passed in hashtable
    ''' </summary>
    ''' <param name="PropertyTable">The hashtable conatining names of the propertyies; attribute values 
    ''' are set by name</param>
    ''' <remarks></remarks>
    ''' <createdby>System</createdby>
    ''' <createddate>02/24/2004 16:51:32</createddate>
    ''' <modifiedby>System</modifiedby>
    ''' <modifieddate>02/24/2004 16:51:32</modifieddate>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim Key As String
        Dim PropertyInfo As PropertyInfo
        ' The caller's keys are copied first because the caller's table is rewritten in the second
        ' loop.
        Dim TempTable As New Hashtable
        Try
            ' The runtime type is used, so properties declared by a derived class are found as
            ' well as the ones declared here.
            Dim Type As Type = Me.GetType
            For Each Key In PropertyTable.Keys
                'generate the passed values and set the values
                TempTable.Add(Key, PropertyTable(Key))
            Next
            ' The values are written back while looping over the copy. Assigning into a Hashtable
            ' while enumerating its own Keys changes the table's version, and the enumerator would
            ' then throw InvalidOperationException.
            For Each Key In TempTable.Keys
                ' Spaces are removed only for the lookup, so a key "Old Code" finds OldCode and
                ' its value is stored back under "Old Code". GetProperty is case-sensitive here,
                ' so "areacode" is not found and throws PropertyNotFoundException.
                PropertyInfo = Type.GetProperty(Replace(Key, " ", ""))
                If Not PropertyInfo Is Nothing Then
                    ' Values written for earlier keys stay in the table if a later key fails, so a
                    ' caller that catches the exception gets a partly filled table. Each getter
                    ' still throws NoCurrentAreaException while IsAffected is true.
                    PropertyTable(Key) = PropertyInfo.GetValue(Me, Nothing)
                Else
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") _
                    & " in type Area", Replace(Key, " ", ""), "Area")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
