' Maps one row of the L_City table onto typed fields and records edits made to it. The
' constructors forward a connection, an optional transaction, and optionally a condition and lock
' flag to GenericWrapper, then set the base Table to "L_City". SetFieldValuesToFieldMembers fills
' the fields from a data reader. Each property setter stores its value, marks the name in
' DirtyFields and puts the value into AssignmentParams under "@param_" plus the name.
' SetProperties and GetProperties do the same in bulk through a Hashtable, reading values by
' reflection, and every property throws NoCurrentL_CityException while IsAffected is true.
Imports Fennoren
Imports Fennoren.Win.ShopaidExceptions
Imports System.Data.SqlClient
Imports System.Reflection
<Serializable()> _
Public MustInherit Class GenericL_City
    Inherits GenericWrapper

#Region "Member variables"
    ''' <summary>
    ''' Backing fields are set only by SetFieldValuesToFieldMembers or by the property setters.
    ''' SetProperties writes only to DirtyFields and AssignmentParams, so it leaves these fields
    ''' unchanged.
    ''' </summary>
    Private m_CityCode As Integer
    Private m_CityName As String
    Private m_Abbreviation As String
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean
    Private m_OldCode As String
    Private m_StateCode As Integer
    Private m_OrgCode As Integer


#End Region

#Region "Public properties"
    Public Property CityCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CityCode
            Else
                Throw New NoCurrentL_CityException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' The expression check runs before anything is written, so a rejected set leaves
                ' the field, DirtyFields and AssignmentParams as they were.
                If Me.ExpressionParams.ContainsKey("@param_CityCode") Then
                    Throw New Fennoren.ExpressionFoundException("CityCode")
                Else
                    m_CityCode = Value
                    ' The key and value are the same name, and both collections are written by
                    ' key. Setting CityCode twice, to 3 and then 5, leaves one dirty entry and a
                    ' parameter of 5.
                    DirtyFields.Item("CityCode") = "CityCode"
                    AssignmentParams.Item("@param_CityCode") = Value
                End If
            Else
                Throw New NoCurrentL_CityException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same guards as CityCode. A Nothing value is stored as is and still marks CityName dirty.
    ''' </summary>
    Public Property CityName() As String
        Get
            If Not Me.IsAffected Then
                Return m_CityName
            Else
                Throw New NoCurrentL_CityException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CityName") Then
                    Throw New Fennoren.ExpressionFoundException("CityName")
                Else
                    m_CityName = Value
                    DirtyFields.Item("CityName") = "CityName"
                    AssignmentParams.Item("@param_CityName") = Value
                End If
            Else
                Throw New NoCurrentL_CityException
            End If
        End Set
    End Property
    Public Property Abbreviation() As String
        Get
            If Not Me.IsAffected Then
                Return m_Abbreviation
            Else
                Throw New NoCurrentL_CityException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New Fennoren.ExpressionFoundException("Abbreviation")
                Else
                    m_Abbreviation = Value
                    DirtyFields.Item("Abbreviation") = "Abbreviation"
                    AssignmentParams.Item("@param_Abbreviation") = Value
                End If
            Else
                Throw New NoCurrentL_CityException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same pattern. If no value is set and none is loaded, the field stays at DateTime's default,
    ''' DateTime.MinValue.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentL_CityException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New Fennoren.ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields.Item("CreationDate") = "CreationDate"
                    AssignmentParams.Item("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentL_CityException
            End If
        End Set
    End Property
    Public Property ModifiedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentL_CityException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    AssignmentParams.Item("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentL_CityException
            End If
        End Set
    End Property
    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentL_CityException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams.Item("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentL_CityException
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentL_CityException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams.Item("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentL_CityException
            End If
        End Set
    End Property
    Public Property isActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentL_CityException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New Fennoren.ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    DirtyFields.Item("isActive") = "isActive"
                    AssignmentParams.Item("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentL_CityException
            End If
        End Set
    End Property
    Public Property OldCode() As String
        Get
            If Not Me.IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentL_CityException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New Fennoren.ExpressionFoundException("OldCode")
                Else
                    m_OldCode = Value
                    DirtyFields.Item("OldCode") = "OldCode"
                    AssignmentParams.Item("@param_OldCode") = Value
                End If
            Else
                Throw New NoCurrentL_CityException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as the other integer codes. The value is stored unchecked, so zero or a
    ''' negative number is accepted.
    ''' </summary>
    Public Property StateCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_StateCode
            Else
                Throw New NoCurrentL_CityException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_StateCode") Then
                    Throw New Fennoren.ExpressionFoundException("StateCode")
                Else
                    m_StateCode = Value
                    DirtyFields.Item("StateCode") = "StateCode"
                    AssignmentParams.Item("@param_StateCode") = Value
                End If
            Else
                Throw New NoCurrentL_CityException
            End If
        End Set
    End Property
    Public Property OrgCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_OrgCode
            Else
                Throw New NoCurrentL_CityException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OrgCode") Then
                    Throw New Fennoren.ExpressionFoundException("OrgCode")
                Else
                    m_OrgCode = Value
                    DirtyFields.Item("OrgCode") = "OrgCode"
                    AssignmentParams.Item("@param_OrgCode") = Value
                End If
            Else
                Throw New NoCurrentL_CityException
            End If
        End Set
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Connection-only constructor. The transaction defaults to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ' Table is assigned after MyBase.New returns, so any work done inside the base constructor
        ' runs before Table holds "L_City".
        MyBase.Table = "L_City"

    End Sub
    ''' <summary>
    ''' Passes the condition string and lock flag on to the base constructor along with the
    ''' connection. IsLockRequired defaults to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, Table is set only after the base constructor, including its
        ' handling of Condition, has finished.
        MyBase.Table = "L_City"
    End Sub

#End Region 'New

#Region "Set Field Values to Field Members"
    ''' <summary>
    ''' Copies one reader row into the backing fields without touching DirtyFields or
    ''' AssignmentParams, so loaded values are not marked as changed. The reader must already be on
    ''' a row. GetOrdinal throws if a column is missing from the result set. CInt, CStr, CDate and
    ''' CBool throw if a value cannot be converted.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A DBNull column is skipped, leaving its field at its previous value. For example, a
            ' row with CityName NULL and StateCode 7 keeps the old m_CityName and sets m_StateCode
            ' to 7.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CityCode")) Then
                m_CityCode = CInt(Reader.GetValue(Reader.GetOrdinal("CityCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CityName")) Then
                m_CityName = CStr(Reader.GetValue(Reader.GetOrdinal("CityName")))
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
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgCode")) Then
                m_OrgCode = CInt(Reader.GetValue(Reader.GetOrdinal("OrgCode")))
            End If
        Catch Exp As Exception
            ' Any error from the reader or a conversion reaches the caller with its type
            ' unchanged. Fields assigned before the failing column keep their new values.
            Throw Exp
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Marks each key of PropertyTable as dirty and stores its value as an assignment parameter,
    ''' with spaces removed from the key. It bypasses the property setters. It therefore writes no
    ''' backing field, skips the IsAffected and ExpressionParams checks, and accepts names that are
    ''' not properties of this class. An empty table changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim prop_name As String
        Dim prop_value As Object

        Try
            For Each prop_name In PropertyTable.Keys
                ' The dirty entry's key and value are both the space-free name. Concatenating
                ' empty strings around it leaves the text unchanged.
                DirtyFields.Item(Replace(prop_name.ToString, " ", "")) = ("" & Replace(prop_name.ToString, " ", "") & "")
                ' The parameter name has its spaces removed, as does the DirtyFields key above. For
                ' example, "City Name" becomes dirty field "CityName" with parameter
                ' "@param_CityName".
                AssignmentParams.Item("@param_" & Replace(prop_name.ToString, " ", "")) = PropertyTable.Item(prop_name)
            Next
        Catch Exp As Exception
            ' If a key fails part way, entries for earlier keys stay recorded.
            Throw Exp
        End Try
    End Sub

    ''' <summary>
    ''' Fills PropertyTable in place. For each key, it finds the public property whose name is the
    ''' key without spaces and replaces the entry's value with that property's current value. For
    ''' example, a key "City Name" receives the value of m_CityName through the CityName getter.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropTable As New Hashtable
        Dim prop_name As String
        Dim Prop As PropertyInfo
        Dim GenericType As Type
        Try
            ' GetType returns the runtime subclass, so properties added by a derived class can be
            ' read as well.
            GenericType = Me.GetType
            ' The keys are copied to PropTable first. Assigning PropertyTable.Item while
            ' enumerating PropertyTable.Keys changes the Hashtable's version and would make the
            ' enumerator throw.
            For Each prop_name In PropertyTable.Keys
                PropTable.Add(prop_name, PropertyTable.Item(prop_name))
            Next
            For Each prop_name In PropTable.Keys
                ' GetProperty matches case-sensitively, so a key "IsActive" finds nothing and
                ' "isActive" is required.
                Prop = GenericType.GetProperty(Replace(prop_name, " ", ""))
                If Not Prop Is Nothing Then
                    ' While IsAffected is true, the getter throws NoCurrentL_CityException.
                    ' GetValue then raises it wrapped in a TargetInvocationException.
                    PropertyTable.Item(prop_name) = Prop.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop. Entries updated before it keep their new
                    ' values, and later ones keep the caller's originals. The message names
                    ' "L_City" even when Me is a subclass.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(prop_name, " ", "") & " in type L_City", Replace(prop_name, " ", ""), "L_City")
                End If
            Next
        Catch Exp As Exception
            Throw Exp
        End Try
    End Sub
End Class
