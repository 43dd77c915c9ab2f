' GenericSeason maps one row of the Season table onto eight typed properties, built on
' GenericWrapper. Reads fill the private fields straight from a data reader in
' SetFieldValuesToFieldMembers. Each property setter records its change in two collections
' inherited from the base class: the name goes into DirtyFields, and the value goes into
' AssignmentParams under "@param_<Name>". While IsAffected is true, every getter and setter throws
' NoCurrentSeasonException. SetProperties and GetProperties move values by name through a
' Hashtable, with spaces removed from each name.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports Fennoren

<Serializable()>
Public MustInherit Class GenericSeason
    Inherits GenericWrapper

    ''' <summary>
    ''' These backing fields hold the last value read or assigned. A column that is DBNull on read
    ''' leaves its field untouched, so it keeps its default or its earlier value.
    ''' </summary>
    Private m_SeasonCode As Integer
    Private m_SeasonDescription As String
    Private m_Abbreviation As String
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean

    ''' <summary>
    ''' All eight properties follow one pattern. The getter works only while IsAffected is false.
    ''' The setter also refuses a column that already has an expression bound, and otherwise stores
    ''' the value and marks the column dirty.
    ''' </summary>
    Public Property SeasonCode() As Integer
        Get
            If Not IsAffected Then Return m_SeasonCode Else Throw New NoCurrentSeasonException()
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A column cannot carry both an expression parameter and a plain assigned value,
                ' so the setter throws before anything is changed.
                If ExpressionParams.ContainsKey("@param_SeasonCode") Then Throw New ExpressionFoundException("SeasonCode")
                m_SeasonCode = Value
                ' The key and the value are both the property name. Indexer assignment adds or
                ' overwrites, so setting the property twice still leaves one entry.
                DirtyFields.Item("SeasonCode") = "SeasonCode"
                ' Only the latest value survives. Setting SeasonCode to 5 and then to 7 leaves
                ' "@param_SeasonCode" holding 7.
                AssignmentParams.Item("@param_SeasonCode") = Value
            Else
                Throw New NoCurrentSeasonException()
            End If
        End Set
    End Property
    Public Property SeasonDescription() As String
        Get
            If Not IsAffected Then Return m_SeasonDescription Else Throw New NoCurrentSeasonException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeasonDescription") Then Throw New ExpressionFoundException("SeasonDescription")
                m_SeasonDescription = Value
                DirtyFields.Item("SeasonDescription") = "SeasonDescription"
                AssignmentParams.Item("@param_SeasonDescription") = Value
            Else
                Throw New NoCurrentSeasonException()
            End If
        End Set
    End Property
    Public Property Abbreviation() As String
        Get
            If Not IsAffected Then Return m_Abbreviation Else Throw New NoCurrentSeasonException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Abbreviation") Then Throw New ExpressionFoundException("Abbreviation")
                m_Abbreviation = Value
                DirtyFields.Item("Abbreviation") = "Abbreviation"
                AssignmentParams.Item("@param_Abbreviation") = Value
            Else
                Throw New NoCurrentSeasonException()
            End If
        End Set
    End Property
    Public Property CreationDate() As DateTime
        Get
            If Not IsAffected Then Return m_CreationDate Else Throw New NoCurrentSeasonException()
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then Throw New ExpressionFoundException("CreationDate")
                m_CreationDate = Value
                DirtyFields.Item("CreationDate") = "CreationDate"
                AssignmentParams.Item("@param_CreationDate") = Value
            Else
                Throw New NoCurrentSeasonException()
            End If
        End Set
    End Property
    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected Then Return m_ModifiedDate Else Throw New NoCurrentSeasonException()
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw New ExpressionFoundException("ModifiedDate")
                m_ModifiedDate = Value
                DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                AssignmentParams.Item("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentSeasonException()
            End If
        End Set
    End Property
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then Return m_CreatedbyUser Else Throw New NoCurrentSeasonException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then Throw New ExpressionFoundException("CreatedbyUser")
                m_CreatedbyUser = Value
                DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams.Item("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentSeasonException()
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then Return m_ModifiedbyUser Else Throw New NoCurrentSeasonException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then Throw New ExpressionFoundException("ModifiedbyUser")
                m_ModifiedbyUser = Value
                DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams.Item("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentSeasonException()
            End If
        End Set
    End Property
    Public Property isActive() As Boolean
        Get
            If Not IsAffected Then Return m_isActive Else Throw New NoCurrentSeasonException()
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then Throw New ExpressionFoundException("isActive")
                m_isActive = Value
                DirtyFields.Item("isActive") = "isActive"
                AssignmentParams.Item("@param_isActive") = Value
            Else
                Throw New NoCurrentSeasonException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Table is set to "Season" only after the base constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "Season"
    End Sub

	''' <summary>
	''' Condition, Transaction and IsLockRequired are passed to the base constructor unchanged.
	''' Table is assigned afterwards, as in the other constructor.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "Season"
	End Sub

    ''' <summary>
    ''' The reader must be positioned on a row. Fields are written directly rather than through the
    ''' properties, so reading marks nothing dirty, adds no assignment parameters and skips the
    ''' IsAffected check.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal finds each column by name, so column order in the result set does not
            ' matter. A missing column makes GetOrdinal throw IndexOutOfRangeException, which the
            ' handler below catches.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeasonCode")) Then
                m_SeasonCode = CType(Reader.GetValue(Reader.GetOrdinal("SeasonCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeasonDescription")) Then
                m_SeasonDescription = CType(Reader.GetValue(Reader.GetOrdinal("SeasonDescription")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
            End If
        Catch ex As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            ' Any other failure, such as a cast that does not fit, also closes the reader before
            ' the exception is passed on.
            Reader.Close()
            Throw ex
        End Try
    End Sub 'SetFieldValuesToFieldMembers

    ''' <summary>
    ''' Unlike the property setters, this method does not check IsAffected or ExpressionParams and
    ''' does not update the backing fields. After it runs, the getters still return the old values.
    ''' Keys that match no property are recorded all the same, and values are stored without type
    ''' conversion.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim PropertyName As String
            For Each PropertyName In PropertyTable.Keys
                DirtyFields.Item(Replace(PropertyName.ToString(), " ", "")) = "" & Replace(PropertyName.ToString(), " ", "") & ""
                ' Spaces are removed from both the parameter name and the DirtyFields key. "Season
                ' Description" gives "@param_SeasonDescription" and DirtyFields "SeasonDescription".
                AssignmentParams.Item("@param_" + Replace(PropertyName.ToString(), " ", "")) = PropertyTable(PropertyName)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each key in the table is filled with the current value of the property whose name is the key
    ''' with spaces removed. The table is passed ByRef and updated in place.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Try
            Dim PropertyName As String
            Dim TableObjectType As Type = Me.GetType()
            Dim PropertyObject As PropertyInfo
            ' The keys are copied first because writing PropertyTable(PropertyName) while looping
            ' over PropertyTable.Keys would change the Hashtable during its own enumeration.
            Dim CopyOfPropertyTable As New Hashtable
            For Each PropertyName In PropertyTable.Keys
                CopyOfPropertyTable.Add(PropertyName, PropertyTable(PropertyName))
            Next
            For Each PropertyName In CopyOfPropertyTable.Keys
                ' The lookup is by exact, case-sensitive property name. "Season Description"
                ' resolves to SeasonDescription, but "seasondescription" finds nothing.
                PropertyObject = TableObjectType.GetProperty(Replace(PropertyName, " ", ""))
                If Not PropertyObject Is Nothing Then
                    ' The call goes through the property getter, so it throws if IsAffected is
                    ' true. PropertyInfo.GetValue wraps that exception in a
                    ' TargetInvocationException.
                    PropertyTable(PropertyName) = PropertyObject.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop. Entries handled before it keep their new
                    ' values. Hashtable order is not specified, so which entries were already
                    ' filled cannot be predicted.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(PropertyName, " ", "") + " in type " + "Season", Replace(PropertyName, " ", ""), "Season")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
