Imports System.Collections
Imports Fennoren

<Serializable()> Public MustInherit Class GenericBundleProductHeader
    Inherits Fennoren.GenericWrapper
#Region "Instance Variables"
    ''' <summary>
    ''' The fields change in only two ways: through the property setters, which also record the
    ''' change, or through SetFieldValuesToFieldMembers, which does not.
    ''' </summary>
    Private m_BundleHeaderCode As Integer
    Private m_BundleHeaderName As String
    Private m_CreationDate As Date
    Private m_ModifiedDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean
#End Region
#Region "Class Property Declarations"
    ''' <summary>
    ''' Every property here follows one pattern: while IsAffected is True both getter and setter
    ''' throw NoCurrentBundleProductHeaderException. Otherwise the getter returns the field as it
    ''' was last set or loaded.
    ''' </summary>
    Public Property [BundleHeaderCode]() As Integer
        Get
            If Not IsAffected Then Return m_BundleHeaderCode Else Throw New NoCurrentBundleProductHeaderException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A column already bound to an expression cannot also take a plain value. The
                ' check comes before any write, so a rejected set leaves the field,
                ' DirtyFields and AssignmentParams as they were. Every setter here keeps this
                ' order.
                If ExpressionParams.ContainsKey("@param_BundleHeaderCode") Then Throw New ExpressionFoundException("BundleHeaderCode")
                m_BundleHeaderCode = Value
                ' Setting a property again overwrites the same DirtyFields and AssignmentParams
                ' entries through Item. Repeated sets therefore leave one entry each, holding the
                ' last value.
                DirtyFields.Item("BundleHeaderCode") = "BundleHeaderCode"
                AssignmentParams.Item("@param_BundleHeaderCode") = Value
            Else
                Throw New NoCurrentBundleProductHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any string is taken, including Nothing and the empty string. No length or content check is
    ''' made before it reaches AssignmentParams.
    ''' </summary>
    Public Property [BundleHeaderName]() As String
        Get
            If Not IsAffected Then Return m_BundleHeaderName Else Throw New NoCurrentBundleProductHeaderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BundleHeaderName") Then Throw New ExpressionFoundException("BundleHeaderName")
                m_BundleHeaderName = Value
                DirtyFields.Item("BundleHeaderName") = "BundleHeaderName"
                AssignmentParams.Item("@param_BundleHeaderName") = Value
            Else
                Throw New NoCurrentBundleProductHeaderException
            End If
        End Set
    End Property

    Public Property [CreationDate]() As Date
        Get
            If Not IsAffected Then Return m_CreationDate Else Throw New NoCurrentBundleProductHeaderException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then Throw New ExpressionFoundException("CreationDate")
                m_CreationDate = Value
                DirtyFields.Item("CreationDate") = "CreationDate"
                ' The Date goes into AssignmentParams as given, time of day included.
                AssignmentParams.Item("@param_CreationDate") = Value
            Else
                Throw New NoCurrentBundleProductHeaderException
            End If
        End Set
    End Property

    Public Property [ModifiedDate]() As Date
        Get
            If Not IsAffected Then Return m_ModifiedDate Else Throw New NoCurrentBundleProductHeaderException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw New ExpressionFoundException("ModifiedDate")
                m_ModifiedDate = Value
                DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                AssignmentParams.Item("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentBundleProductHeaderException
            End If
        End Set
    End Property

    Public Property [CreatedbyUser]() As String
        Get
            If Not IsAffected Then Return m_CreatedbyUser Else Throw New NoCurrentBundleProductHeaderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then Throw New ExpressionFoundException("CreatedbyUser")
                m_CreatedbyUser = Value
                DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams.Item("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentBundleProductHeaderException
            End If
        End Set
    End Property

    Public Property [ModifiedbyUser]() As String
        Get
            If Not IsAffected Then Return m_ModifiedbyUser Else Throw New NoCurrentBundleProductHeaderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then Throw New ExpressionFoundException("ModifiedbyUser")
                m_ModifiedbyUser = Value
                DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams.Item("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentBundleProductHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lower-case first letter. GetProperties matches names case-sensitively, so only the key
    ''' "isActive" finds this property.
    ''' </summary>
    Public Property [isActive]() As Boolean
        Get
            If Not IsAffected Then Return m_isActive Else Throw New NoCurrentBundleProductHeaderException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then Throw New ExpressionFoundException("isActive")
                m_isActive = Value
                DirtyFields.Item("isActive") = "isActive"
                AssignmentParams.Item("@param_isActive") = Value
            Else
                Throw New NoCurrentBundleProductHeaderException
            End If
        End Set
    End Property

#End Region
#Region "Constructors"
    ''' <summary>
    ''' Builds an object with no condition. table is set only after the base constructor has
    ''' returned, so the base constructor runs before this class names its table.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        table = "BundleProductHeader"
    End Sub
    ''' <summary>
    ''' Passes Condition and IsLockRequired straight to the base class, which decides what they
    ''' select or lock. table is again set only once MyBase.New is done.
    ''' </summary>
    Protected Sub New(ByVal [Condition] As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New([Condition], Connection, Transaction, IsLockRequired)
        table = "BundleProductHeader"
    End Sub
#End Region
#Region "Class Method Declarations"
    ''' <summary>
    ''' Loads the current reader row straight into the fields without the setters, so nothing is
    ''' marked dirty. A NULL column is skipped and its field keeps its earlier value. On a fresh
    ''' object that is 0, False, Nothing or Date.MinValue.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' GetOrdinal throws IndexOutOfRangeException for a column the reader lacks, and that
            ' is the exception turned into the ApplicationException below. Each name is looked up
            ' twice, once for the NULL test and once for the value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BundleHeaderCode")) Then m_BundleHeaderCode = Reader.GetValue(Reader.GetOrdinal("BundleHeaderCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BundleHeaderName")) Then m_BundleHeaderName = Reader.GetValue(Reader.GetOrdinal("BundleHeaderName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
        Catch oEx As IndexOutOfRangeException
            ' The reader is closed on every failure before the exception leaves, so the caller
            ' cannot keep reading from it.
            Reader.Close()
            ' The message joins the reader's own exception text with the table name set in the
            ' constructor, so its exact wording depends on the data provider.
            Throw New ApplicationException("The Field " + oEx.Message + " does not exist in table " + table)
        Catch Ex As Exception
            Reader.Close()
            Throw Ex
        End Try
    End Sub

    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim strKey As String
        Try
            For Each strKey In PropertyTable.Keys
                ' Keys are not matched against the properties, so a misspelt name is recorded as
                ' dirty without any error here.
                DirtyFields.Item(Replace(strKey.ToString, " ", "")) = "" + Replace(strKey.ToString, " ", "") + ""
                Me.AssignmentParams("@param_" + Replace(strKey.ToString, " ", "")) = PropertyTable.Item(strKey)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the value of each key with the current value of the property of that name, spaces
    ''' removed. The caller's keys, spaces included, stay as they were.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim strKey As String
        Dim objPropertyInfo As System.Reflection.PropertyInfo
        Dim objPropertyInfos As System.Type
        Dim HashProperties As New Hashtable
        Try
            objPropertyInfos = Me.GetType
            ' Keys are copied first because writing into PropertyTable while enumerating its
            ' own Keys would make the Hashtable enumerator throw.
            For Each strKey In PropertyTable.Keys
                HashProperties.Add(strKey, PropertyTable.Item(strKey))
            Next
            For Each strKey In HashProperties.Keys
                ' Type.GetProperty without binding flags matches the name with exact case. So
                ' "bundleheadercode" returns Nothing and raises PropertyNotFoundException, while
                ' "Bundle Header Code" finds BundleHeaderCode once its spaces are gone.
                objPropertyInfo = objPropertyInfos.GetProperty(Replace(strKey, " ", ""))
                If Not objPropertyInfo Is Nothing Then
                    ' While IsAffected is True every getter throws, so the call stops at the first
                    ' key that names a real property.
                    PropertyTable.Item(strKey) = objPropertyInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown key ends the call. Keys already filled keep their new values,
                    ' and Hashtable order decides which those are.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(strKey, " ", "") + " in type BundleProductHeader", Replace(strKey, " ", ""), "BundleProductHeader")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region
End Class
