' Maps one row of the Gender table onto private fields and properties whose setters feed the
' DirtyFields and AssignmentParams collections inherited from GenericWrapper. A row enters through
' SetFieldValuesToFieldMembers, which reads columns by name from an IDataReader and bypasses the
' setters. Changes leave either through the individual setters or through SetProperties, which
' takes a Hashtable of names with spaces allowed; GetProperties goes the other way and fills a
' Hashtable by reflection over the properties. Reading or writing a property while IsAffected is
' True raises NoCurrentGenderException.
Imports Fennoren
Imports System.Reflection

<Serializable()> _
Public MustInherit Class GenericGender
    Inherits GenericWrapper
#Region "FieldMembers"

    ''' <summary>
    ''' Field types decide the empty state: GenderCode starts at 0, the String fields at Nothing and
    ''' m_isActive at False until a row or a setter supplies a value.
    ''' </summary>
    Private m_GenderCode As Integer
    Private m_GenderName As String
    Private m_Abbreviation As String
    ''' <summary>
    ''' The DateTime fields stay at DateTime.MinValue when their columns are NULL on a fresh object,
    ''' so MinValue, not Nothing, marks a missing date.
    ''' </summary>
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean
#End Region

#Region "Fields"

    Public Property GenderCode() As Integer
        Get
            ' IsAffected True blocks the read outright; no fallback value is returned.
            If Not Me.IsAffected Then
                Return m_GenderCode
            Else
                Throw New NoCurrentGenderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' Rejecting the set before any assignment keeps the field and both tracking
                ' collections consistent when a "@param_GenderCode" expression is already present.
                If Me.ExpressionParams.ContainsKey("@param_GenderCode") Then
                    Throw New ExpressionFoundException("GenderCode")
                Else
                    m_GenderCode = Value
                    Me.DirtyFields.Item("GenderCode") = "GenderCode"
                    ' The key format "@param_" plus the column name matches the one SetProperties
                    ' builds, so both routes overwrite the same entry and the last write wins.
                    Me.AssignmentParams.Item("@param_GenderCode") = Value
                End If
            Else
                Throw New NoCurrentGenderException
            End If

        End Set
    End Property

    Public Property GenderName() As String
        Get
            If Not Me.IsAffected Then
                Return m_GenderName
            Else
                Throw New NoCurrentGenderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GenderName") Then
                    Throw New ExpressionFoundException("GenderName")
                Else
                    m_GenderName = Value
                    Me.DirtyFields.Item("GenderName") = "GenderName"
                    Me.AssignmentParams.Item("@param_GenderName") = Value
                End If
            Else
                Throw New NoCurrentGenderException
            End If

        End Set
    End Property

    Public Property Abbreviation() As String
        Get
            If Not Me.IsAffected Then
                Return m_Abbreviation
            Else
                Throw New NoCurrentGenderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New ExpressionFoundException("Abbreviation")
                Else
                    m_Abbreviation = Value
                    Me.DirtyFields.Item("Abbreviation") = "Abbreviation"
                    Me.AssignmentParams.Item("@param_Abbreviation") = Value
                End If
            Else
                Throw New NoCurrentGenderException
            End If

        End Set
    End Property

    Public Property CreationDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentGenderException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    Me.DirtyFields.Item("CreationDate") = "CreationDate"
                    Me.AssignmentParams.Item("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentGenderException
            End If

        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentGenderException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    Me.DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    Me.AssignmentParams.Item("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentGenderException
            End If

        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentGenderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    Me.DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                    Me.AssignmentParams.Item("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentGenderException
            End If

        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentGenderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    Me.DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                    Me.AssignmentParams.Item("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentGenderException
            End If

        End Set
    End Property

    ''' <summary>
    ''' The name begins with a lower-case i, and the reflection lookup in GetProperties is
    ''' case-sensitive, so "isActive" or "is Active" works as a key but "IsActive" does not.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentGenderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    Me.DirtyFields.Item("isActive") = "isActive"
                    Me.AssignmentParams.Item("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentGenderException
            End If

        End Set
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Table is set to "Gender" after the base constructor has finished, so it carries this value
    ''' only from here on.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "Gender"

    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Gender"
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' The reader must already be on a row. Only the m_ fields change, so nothing loaded here
    ''' counts as dirty. Any exception closes the reader before propagating; a normal return leaves
    ''' it open.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is looked up by name twice, once for the NULL test and once for the
            ' value; a NULL leaves the earlier field value in place.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GenderCode")) Then
                m_GenderCode = CInt(Reader.GetValue(Reader.GetOrdinal("GenderCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GenderName")) Then
                m_GenderName = CStr(Reader.GetValue(Reader.GetOrdinal("GenderName")))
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
                ' CBool takes a Boolean as is and turns a number into True when it is nonzero, so
                ' 1 gives True and 0 gives False.
                m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
            End If
        Catch ex As System.IndexOutOfRangeException
            ' A column name absent from the result set surfaces here as IndexOutOfRangeException
            ' from GetOrdinal; the rethrown ApplicationException names the missing field and the
            ' Table value.
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As System.Exception
            ' Conversion failures, such as an overflowing CInt, also close the reader and
            ' propagate as the same exception.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Accepts names with spaces and records each one as changed with its value, bypassing the
    ''' setters' IsAffected and ExpressionParams checks and not verifying that such a property
    ''' exists.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)

        '   Sets the Hashtable of Property Values to the Corresponding DirtyFields.
        '   Sets the Hashtable of Property Values to the Corresponding AssignmentParams.

        Dim strProperty As String
        Try
            For Each strProperty In PropertyTable.Keys
                Me.DirtyFields.Item(Replace(strProperty.ToString(), " ", "")) = Replace(strProperty.ToString(), " ", "")
                ' The DirtyFields key and the parameter name both have their spaces removed. "Gender
                ' Name" gives DirtyFields("GenderName") and AssignmentParams("@param_GenderName").
                Me.AssignmentParams.Item("@param_" + CType(Replace(strProperty.ToString(), " ", ""), String)) = PropertyTable.Item(strProperty)
            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' Treats each key as a property name with spaces removed and replaces its value with that
    ''' property's current value; keys that match no property abort the call.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim Obj As String
        Dim Prop As PropertyInfo
        Dim typeObj As Type
        Dim PropertyTable2 As New Hashtable

        Try
            ' GetType returns the runtime type even when called through MyBase, so properties a
            ' derived class adds are found too.
            typeObj = MyBase.GetType()

            ' The copy exists because replacing values in PropertyTable while enumerating its Keys
            ' would invalidate that enumerator.
            For Each Obj In PropertyTable.Keys
                PropertyTable2.Add(Obj, PropertyTable.Item(Obj))
            Next

            For Each Obj In PropertyTable2.Keys
                ' GetProperty finds public properties by exact, case-sensitive name; "gender name"
                ' returns Nothing here.
                Prop = typeObj.GetProperty(Replace(Obj, " ", ""))
                If Not Prop Is Nothing Then
                    ' The value is read through the getter, so the IsAffected check applies and
                    ' its exception reaches the caller wrapped in TargetInvocationException.
                    PropertyTable.Item(Obj) = Prop.GetValue(Me, Nothing)
                Else
                    ' The exception carries the cleaned name and the type name "Gender"; entries
                    ' set before it keep their new values.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(Obj, " ", "") + " in type Gender", Replace(Obj, " ", ""), "Gender")
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
End Class
