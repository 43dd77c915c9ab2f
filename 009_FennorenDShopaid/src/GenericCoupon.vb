' Holds one row of the "Coupon" table as typed private fields and records each change so the base
' wrapper can write it back. Rows come in through SetFieldValuesToFieldMembers, which copies
' non-null reader columns into the fields. Each setter stores the value, marks the column in
' DirtyFields and stages it in AssignmentParams under "@param_" plus the column name.
' SetProperties and GetProperties do the same staging and reading by name through a Hashtable, the
' latter by reflection. Both constructors set Table to "Coupon" after the base constructor
' returns.
Imports Fennoren
Imports System.Data
Imports System.Reflection

<System.Serializable()> _
Public MustInherit Class GenericCoupon
    Inherits GenericWrapper
    ''' <summary>
    ''' One field per column, holding the last value read or assigned; a column that is null in the
    ''' reader leaves its field unchanged.
    ''' </summary>
    Private m_CouponType As Integer
    Private m_CouponDecription As String
    Private m_Abbrevation As String
    Private m_CompanyCommissionPer As Double
    Private m_Isactive As Boolean
    Private m_CreationDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedDate As Date
    Private m_ModifiedbyUser As String
    ''' <summary>
    ''' All nine properties follow this pattern: both accessors throw NoCurrentCouponException while
    ''' IsAffected is set, so the object can be neither read nor changed in that state.
    ''' </summary>
    Public Property CouponType() As Integer
        Get
            If IsAffected Then Throw New NoCurrentCouponException()
            Return m_CouponType
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then Throw New NoCurrentCouponException()
            ' A column already keyed in ExpressionParams cannot also take a plain value; the key
            ' must be spelled exactly "@param_" plus the property name to be found.
            If ExpressionParams.ContainsKey("@param_CouponType") Then
                Throw New ExpressionFoundException("CouponType")
            End If
            m_CouponType = Value
            ' Setting CouponType = 3 stores 3, sets DirtyFields("CouponType") to "CouponType" and
            ' sets AssignmentParams("@param_CouponType") to 3; setting it again overwrites both
            ' entries rather than adding new ones.
            DirtyFields("CouponType") = "CouponType"
            AssignmentParams("@param_CouponType") = Value
        End Set
    End Property
    Public Property CouponDecription() As String
        Get
            If IsAffected Then Throw New NoCurrentCouponException()
            Return m_CouponDecription
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentCouponException()
            If ExpressionParams.ContainsKey("@param_CouponDecription") Then
                Throw New ExpressionFoundException("CouponDecription")
            End If
            m_CouponDecription = Value
            DirtyFields("CouponDecription") = "CouponDecription"
            AssignmentParams("@param_CouponDecription") = Value
        End Set
    End Property
    Public Property Abbrevation() As String
        Get
            If IsAffected Then Throw New NoCurrentCouponException()
            Return m_Abbrevation
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentCouponException()
            If ExpressionParams.ContainsKey("@param_Abbrevation") Then
                Throw New ExpressionFoundException("Abbrevation")
            End If
            m_Abbrevation = Value
            DirtyFields("Abbrevation") = "Abbrevation"
            AssignmentParams("@param_Abbrevation") = Value
        End Set
    End Property
    Public Property CompanyCommissionPer() As Double
        Get
            If IsAffected Then Throw New NoCurrentCouponException()
            Return m_CompanyCommissionPer
        End Get
        Set(ByVal Value As Double)
            If IsAffected Then Throw New NoCurrentCouponException()
            If ExpressionParams.ContainsKey("@param_CompanyCommissionPer") Then
                Throw New ExpressionFoundException("CompanyCommissionPer")
            End If
            m_CompanyCommissionPer = Value
            DirtyFields("CompanyCommissionPer") = "CompanyCommissionPer"
            AssignmentParams("@param_CompanyCommissionPer") = Value
        End Set
    End Property
    Public Property Isactive() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentCouponException()
            Return m_Isactive
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected Then Throw New NoCurrentCouponException()
            If ExpressionParams.ContainsKey("@param_Isactive") Then
                Throw New ExpressionFoundException("Isactive")
            End If
            m_Isactive = Value
            DirtyFields("Isactive") = "Isactive"
            AssignmentParams("@param_Isactive") = Value
        End Set
    End Property
    Public Property CreationDate() As Date
        Get
            If IsAffected Then Throw New NoCurrentCouponException()
            Return m_CreationDate
        End Get
        Set(ByVal Value As Date)
            If IsAffected Then Throw New NoCurrentCouponException()
            If ExpressionParams.ContainsKey("@param_CreationDate") Then
                Throw New ExpressionFoundException("CreationDate")
            End If
            m_CreationDate = Value
            DirtyFields("CreationDate") = "CreationDate"
            AssignmentParams("@param_CreationDate") = Value
        End Set
    End Property
    Public Property CreatedbyUser() As String
        Get
            If IsAffected Then Throw New NoCurrentCouponException()
            Return m_CreatedbyUser
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentCouponException()
            If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                Throw New ExpressionFoundException("CreatedbyUser")
            End If
            m_CreatedbyUser = Value
            DirtyFields("CreatedbyUser") = "CreatedbyUser"
            AssignmentParams("@param_CreatedbyUser") = Value
        End Set
    End Property
    Public Property ModifiedDate() As Date
        Get
            If IsAffected Then Throw New NoCurrentCouponException()
            Return m_ModifiedDate
        End Get
        Set(ByVal Value As Date)
            If IsAffected Then Throw New NoCurrentCouponException()
            If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                Throw New ExpressionFoundException("ModifiedDate")
            End If
            m_ModifiedDate = Value
            DirtyFields("ModifiedDate") = "ModifiedDate"
            AssignmentParams("@param_ModifiedDate") = Value
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If IsAffected Then Throw New NoCurrentCouponException()
            Return m_ModifiedbyUser
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentCouponException()
            If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                Throw New ExpressionFoundException("ModifiedbyUser")
            End If
            m_ModifiedbyUser = Value
            DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
            AssignmentParams("@param_ModifiedbyUser") = Value
        End Set
    End Property
    ''' <summary>
    ''' Table is assigned only after the base constructor returns, so any value the base gives it is
    ''' replaced with "Coupon".
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "Coupon"
    End Sub
    ''' <summary>
    ''' Passes the row condition and lock flag through to the base; IsLockRequired defaults to
    ''' False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Coupon"
    End Sub
    ''' <summary>
    ''' Each column is found by name through GetOrdinal, so column order in the query does not
    ''' matter, but a column missing from the reader raises an exception. Fields are written
    ''' directly, so loaded values are not added to DirtyFields or AssignmentParams. Being
    ''' Overridable, a subclass can replace or extend the mapping.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A DBNull is skipped rather than converted, so the field keeps its earlier value,
            ' which is the type default on a fresh instance.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CouponType")) Then
                m_CouponType = CType(Reader.GetValue(Reader.GetOrdinal("CouponType")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CouponDecription")) Then
                m_CouponDecription = CType(Reader.GetValue(Reader.GetOrdinal("CouponDecription")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbrevation")) Then
                m_Abbrevation = CType(Reader.GetValue(Reader.GetOrdinal("Abbrevation")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CompanyCommissionPer")) Then
                ' CType converts whatever numeric type the provider returns, for example a Decimal
                ' 12.5, into the Double 12.5.
                m_CompanyCommissionPer = CType(Reader.GetValue(Reader.GetOrdinal("CompanyCommissionPer")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Isactive")) Then
                m_Isactive = CType(Reader.GetValue(Reader.GetOrdinal("Isactive")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If
        Catch ex As Exception
            ' Any failure, including a failed conversion, goes back to the caller unchanged in
            ' type.
            Throw ex
        End Try
    End Sub
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String
        Try
            For Each PropertyName In PropertyTable.Keys
                ' Concatenating with empty strings yields the name itself.
                DirtyFields(PropertyName) = String.Concat("", PropertyName, "")
                AssignmentParams("@param_" + Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Fills each key of PropertyTable, in place, with the current value of the matching property,
    ''' replacing whatever value the caller put there.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String
        Dim TheProperty As PropertyInfo
        Dim myProperties As New Hashtable

        Try
            Dim ClassType As Type = Me.GetType() 'Get the invoked classe's type
            ' Keys are copied to a separate table first because assigning into a Hashtable while
            ' enumerating its Keys makes the enumerator throw.
            For Each PropertyName In PropertyTable.Keys
                myProperties.Add(PropertyName, PropertyTable(PropertyName))
            Next

            For Each PropertyName In myProperties.Keys
                ' Spaces are removed, so "Coupon Type" finds CouponType; the lookup is
                ' case-sensitive, so "coupontype" does not. The value is read through the getter,
                ' so the IsAffected check applies here too.
                TheProperty = ClassType.GetProperty(Replace(PropertyName, " ", ""))
                If Not TheProperty Is Nothing Then
                    PropertyTable(PropertyName) = TheProperty.GetValue(Me, Nothing)
                Else
                    ' Entries handled before the unknown name have already been overwritten when
                    ' this is thrown.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(PropertyName, " ", "") + " in type Coupon", Replace(PropertyName, " ", ""), "Coupon")
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
