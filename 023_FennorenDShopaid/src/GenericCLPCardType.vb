' Maps one row of the CLPCardTypes table onto typed properties, on top of Fennoren.GenericWrapper,
' which holds the connection and the IsAffected, ExpressionParams, DirtyFields and
' AssignmentParams members that every member here relies on. A derived class passes in a reader,
' and SetFieldValuesToFieldMembers copies each non-null column into the private fields that the
' getters return. Each setter updates its field, records the column name in DirtyFields and
' records the value under an "@param_" key in AssignmentParams. SetProperties and GetProperties do
' the same work by name through a Hashtable. The first writes only to the base-class collections,
' and the second reads through the property getters by reflection.
Imports System

<Serializable()> _
Public MustInherit Class GenericCLPCardType
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Each field holds the value last loaded from a reader or last assigned through a setter. A
    ''' column that is NULL, or was never loaded, leaves its field at the type default: 0, Nothing,
    ''' False or DateTime.MinValue.
    ''' </summary>
    Private m_CLPTypeCode As Int32
    Private m_CLPTypeDesc As String
    Private m_LoyaltyType As Int32
    Private m_PointsAccumulationType As Int32
    Private m_IsActive As Boolean
    Private m_CreatedOn As DateTime
    Private m_CreatedBy As String
    Private m_ModifiedOn As DateTime
    Private m_ModifiedBy As String
    Private m_DefaultDiscountPercentage As Double


    ''' <summary>
    ''' Every property in this class uses the same guard. Reading or writing throws
    ''' NoCurrentCLPCardTypeException while MyBase.IsAffected is True, so the fields are reachable
    ''' only when that flag is False.
    ''' </summary>
    Public Property CLPTypeCode() As Int32
        Get
            ' The getter returns only the cached field and does not touch the database, so it can
            ' be stale after the row changes elsewhere.
            If MyBase.IsAffected = False Then
                Return m_CLPTypeCode
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Get
        Set(ByVal Value As Int32)
            ' IsAffected is checked before ExpressionParams. A set on an affected object therefore
            ' raises NoCurrentCLPCardTypeException even when an expression is also registered.
            If MyBase.IsAffected = False Then
                ' A column that already has an entry in ExpressionParams cannot also take a plain
                ' value. The setter throws ExpressionFoundException naming the property and leaves
                ' the field, DirtyFields and AssignmentParams unchanged.
                If MyBase.ExpressionParams.ContainsKey("@param_CLPTypeCode") Then
                    Throw New ExpressionFoundException("CLPTypeCode")
                Else
                    ' Setting CLPTypeCode to 5 stores 5 in m_CLPTypeCode, marks "CLPTypeCode" in
                    ' DirtyFields and puts 5 under "@param_CLPTypeCode" in AssignmentParams. The
                    ' keys are fixed, so setting it again writes to the same entries.
                    m_CLPTypeCode = Value
                    ' The DirtyFields key is the same string as the column name that
                    ' SetFieldValuesToFieldMembers reads.
                    MyBase.DirtyFields("CLPTypeCode") = "CLPTypeCode"
                    MyBase.AssignmentParams("@param_CLPTypeCode") = Value

                End If
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Set
    End Property

    Public Property CLPTypeDesc() As String
        Get
            If MyBase.IsAffected = False Then
                Return m_CLPTypeDesc
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Get
        Set(ByVal Value As String)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_CLPTypeDesc") Then
                    Throw New ExpressionFoundException("CLPTypeDesc")
                Else
                    m_CLPTypeDesc = Value
                    MyBase.DirtyFields("CLPTypeDesc") = "CLPTypeDesc"
                    MyBase.AssignmentParams("@param_CLPTypeDesc") = Value

                End If
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Set
    End Property

    Public Property LoyaltyType() As Int32
        Get
            If MyBase.IsAffected = False Then
                Return m_LoyaltyType
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Get
        Set(ByVal Value As Int32)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_LoyaltyType") Then
                    Throw New ExpressionFoundException("LoyaltyType")
                Else
                    m_LoyaltyType = Value
                    MyBase.DirtyFields("LoyaltyType") = "LoyaltyType"
                    MyBase.AssignmentParams("@param_LoyaltyType") = Value

                End If
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Set
    End Property

    Public Property PointsAccumulationType() As Int32
        Get
            If MyBase.IsAffected = False Then
                Return m_PointsAccumulationType
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Get
        Set(ByVal Value As Int32)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_PointsAccumulationType") Then
                    Throw New ExpressionFoundException("PointsAccumulationType")
                Else
                    m_PointsAccumulationType = Value
                    MyBase.DirtyFields("PointsAccumulationType") = "PointsAccumulationType"
                    MyBase.AssignmentParams("@param_PointsAccumulationType") = Value

                End If
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsActive is loaded by converting the reader value implicitly to Boolean, so the column must
    ''' hold something that converts to True or False.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If MyBase.IsAffected = False Then
                Return m_IsActive
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    m_IsActive = Value
                    MyBase.DirtyFields("IsActive") = "IsActive"
                    MyBase.AssignmentParams("@param_IsActive") = Value

                End If
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' If CreatedOn is NULL in the row and was never set, the getter returns DateTime.MinValue
    ''' rather than signalling a missing date.
    ''' </summary>
    Public Property CreatedOn() As DateTime
        Get
            If MyBase.IsAffected = False Then
                Return m_CreatedOn
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_CreatedOn") Then
                    Throw New ExpressionFoundException("CreatedOn")
                Else
                    m_CreatedOn = Value
                    MyBase.DirtyFields("CreatedOn") = "CreatedOn"
                    MyBase.AssignmentParams("@param_CreatedOn") = Value

                End If
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Set
    End Property

    Public Property CreatedBy() As String
        Get
            If MyBase.IsAffected = False Then
                Return m_CreatedBy
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Get
        Set(ByVal Value As String)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_CreatedBy") Then
                    Throw New ExpressionFoundException("CreatedBy")
                Else
                    m_CreatedBy = Value
                    MyBase.DirtyFields("CreatedBy") = "CreatedBy"
                    MyBase.AssignmentParams("@param_CreatedBy") = Value

                End If
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Set
    End Property

    Public Property ModifiedOn() As DateTime
        Get
            If MyBase.IsAffected = False Then
                Return m_ModifiedOn
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_ModifiedOn") Then
                    Throw New ExpressionFoundException("ModifiedOn")
                Else
                    m_ModifiedOn = Value
                    MyBase.DirtyFields("ModifiedOn") = "ModifiedOn"
                    MyBase.AssignmentParams("@param_ModifiedOn") = Value

                End If
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Set
    End Property

    Public Property ModifiedBy() As String
        Get
            If MyBase.IsAffected = False Then
                Return m_ModifiedBy
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Get
        Set(ByVal Value As String)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_ModifiedBy") Then
                    Throw New ExpressionFoundException("ModifiedBy")
                Else
                    m_ModifiedBy = Value
                    MyBase.DirtyFields("ModifiedBy") = "ModifiedBy"
                    MyBase.AssignmentParams("@param_ModifiedBy") = Value

                End If
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The percentage is stored as a Double with no range check, so any value, including a negative
    ''' one, is recorded exactly as given.
    ''' </summary>
    Public Property DefaultDiscountPercentage() As Double
        Get
            If MyBase.IsAffected = False Then
                Return m_DefaultDiscountPercentage
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Get
        Set(ByVal Value As Double)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_DefaultDiscountPercentage") Then
                    Throw New ExpressionFoundException("DefaultDiscountPercentage")
                Else
                    m_DefaultDiscountPercentage = Value
                    MyBase.DirtyFields("DefaultDiscountPercentage") = "DefaultDiscountPercentage"
                    MyBase.AssignmentParams("@param_DefaultDiscountPercentage") = Value

                End If
            Else
                Throw New NoCurrentCLPCardTypeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This constructor takes no row condition. It sets Table to "CLPCardTypes" only after the base
    ''' constructor returns, so anything the base constructor does runs before the table name is
    ''' assigned.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "CLPCardTypes"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go straight to the base constructor, which decides
    ''' what they mean. The table name is then set exactly as in the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "CLPCardTypes"
    End Sub


    ''' <summary>
    ''' Copies the current row of Reader into the fields through the private members, bypassing the
    ''' setters, so nothing is marked dirty. Columns are found by name with GetOrdinal, so their
    ''' order in the result does not matter, but a missing column makes GetOrdinal throw. Being
    ''' Overridable, it can be replaced in a derived class.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' A NULL column is skipped rather than assigned, so its field keeps whatever it
            ' already held. For example, loading a row with LoyaltyType 2 and then a row with NULL
            ' LoyaltyType leaves m_LoyaltyType at 2.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CLPTypeCode")) Then
                ' GetValue returns an Object that is converted implicitly to the field's type at
                ' run time. A column whose value cannot convert raises InvalidCastException.
                m_CLPTypeCode = Reader.GetValue(Reader.GetOrdinal("CLPTypeCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CLPTypeDesc")) Then
                m_CLPTypeDesc = Reader.GetValue(Reader.GetOrdinal("CLPTypeDesc"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LoyaltyType")) Then
                m_LoyaltyType = Reader.GetValue(Reader.GetOrdinal("LoyaltyType"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PointsAccumulationType")) Then
                m_PointsAccumulationType = Reader.GetValue(Reader.GetOrdinal("PointsAccumulationType"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedOn")) Then
                m_CreatedOn = Reader.GetValue(Reader.GetOrdinal("CreatedOn"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedBy")) Then
                m_CreatedBy = Reader.GetValue(Reader.GetOrdinal("CreatedBy"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedOn")) Then
                m_ModifiedOn = Reader.GetValue(Reader.GetOrdinal("ModifiedOn"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedBy")) Then
                m_ModifiedBy = Reader.GetValue(Reader.GetOrdinal("ModifiedBy"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultDiscountPercentage")) Then
                m_DefaultDiscountPercentage = Reader.GetValue(Reader.GetOrdinal("DefaultDiscountPercentage"))
            End If

        Catch ex As Exception
            ' Any failure, including a missing column, goes to the caller, and the reader is not
            ' closed here.
            Throw ex

        End Try
    End Sub

    ''' <summary>
    ''' Assigns column values by name from PropertyTable directly into DirtyFields and
    ''' AssignmentParams. Because the property setters are skipped, the private fields are not
    ''' updated, the getters keep returning the old values, and neither the IsAffected nor the
    ''' ExpressionParams check is applied. An empty table changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim key As String
        Try
            For Each key In PropertyTable.Keys
                ' The dirty-field entry and the parameter name both have the key's spaces removed.
                ' For example, the key "Loyalty Type" gives the dirty field "LoyaltyType" and the
                ' parameter "@param_LoyaltyType".
                DirtyFields(Replace(key.ToString(), " ", "")) = "" & Replace(key.ToString(), " ", "") & ""
                ' The value is stored as the Object held in the table, with no conversion to the
                ' matching property's type.
                AssignmentParams("@param_" & Replace(key.ToString(), " ", "")) = PropertyTable(key)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Replaces each value in PropertyTable with the current value of the property its key names.
    ''' Keys lose their spaces before the lookup. For example, the key "Default Discount Percentage"
    ''' reads DefaultDiscountPercentage, and the result is written back under the original spaced
    ''' key.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim key As String
        Dim CurrentProp As Reflection.PropertyInfo
        Dim dirtytable As Hashtable = New Hashtable()
        Dim t As Type = Me.GetType()
        Try
            ' The keys are copied first because a Hashtable cannot be changed while its Keys
            ' collection is being enumerated. Writing PropertyTable(key) inside a loop over
            ' PropertyTable.Keys would throw InvalidOperationException.
            For Each key In PropertyTable.Keys
                dirtytable.Add(key, PropertyTable(key))
            Next

            For Each key In dirtytable.Keys
                ' t is the runtime type, so properties added by a derived class are found too. The
                ' lookup is case-sensitive, so the key "loyaltytype" does not match LoyaltyType.
                CurrentProp = t.GetProperty(Replace(key, " ", ""))
                If Not CurrentProp Is Nothing Then
                    ' GetValue runs the property getter, so while IsAffected is True this throws
                    ' NoCurrentCLPCardTypeException.
                    PropertyTable(key) = CurrentProp.GetValue(Me, Nothing)
                Else
                    ' Hashtable order is not defined, so entries handled before an unknown key may
                    ' already be overwritten when this is thrown. The table can be left partly
                    ' filled.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type CLPCardType", Replace(key, " ", ""), "CLPCardType")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
