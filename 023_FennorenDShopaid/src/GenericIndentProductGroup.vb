''' <summary>
''' Class IndentProductGroup.
''' </summary>
<Serializable()> _
 Public MustInherit Class GenericIndentProductGroup
    Inherits Global.Fennoren.GenericWrapper


#Region "Constructor"
    ''' <summary>
    ''' Initializes a new instance of the <see cref="IndentProductGroup"/> class.
    ''' </summary>
    ''' <param name="Connection">The connection.</param>
    ''' <param name="Transaction">The transaction.</param>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' VB requires MyBase.New to be the first statement, so Table holds this class's table
        ' name only after the base constructor has returned.
        MyBase.new(Connection, Transaction)
        Table = "IndentProductGroup"
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="IndentProductGroup"/> class.
    ''' </summary>
    ''' <param name="Condition">The condition.</param>
    ''' <param name="Connection">The connection.</param>
    ''' <param name="Transaction">The transaction.</param>
    ''' <param name="IsLockRequired">if set to <c>true</c> [is lock required].</param>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        Table = "IndentProductGroup"
    End Sub

#End Region


    ''' <summary>
    ''' Field IndentProductGroup.
    ''' </summary>
    Private m_IndentProductCode As Integer

    ''' <summary>
    ''' Gets or sets field IndentProductCode.
    ''' </summary>
    ''' <exception cref="NoCurrentIndentProductGroupException">If No Current IndentProductGroup is available</exception>
    Public Property IndentProductCode() As Integer
        Get
            ' Every getter in this class throws NoCurrentIndentProductGroupException while
            ' IsAffected is true, so check state before reading any field.
            If Not Me.IsAffected Then
                Return m_IndentProductCode
            Else
                Throw (New NoCurrentIndentProductGroupException)
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The setter writes to three places in this order: the member, DirtyFields and
            ' AssignmentParams. A throw from either check leaves all three unchanged.
            If Not Me.IsAffected Then
                ' A column that already has an entry in ExpressionParams refuses a plain
                ' value, so one column never carries both an expression and a literal.
                If ExpressionParams.ContainsKey("@param_IndentProductCode") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("IndentProductCode"))
                Else
                    m_IndentProductCode = Value
                    ' Item overwrites instead of adding, so setting the field twice queues it
                    ' once and the last value wins.
                    DirtyFields.Item("IndentProductCode") = "IndentProductCode"
                    ' The parameter key is "@param_" plus the exact column name, and it must
                    ' match the key the expression check above looks up.
                    AssignmentParams.Item("@param_IndentProductCode") = Value
                End If
            Else
                Throw (New NoCurrentIndentProductGroupException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Field IndentProductGroup.
    ''' </summary>
    Private m_IndentProductName As String

    ''' <summary>
    ''' Gets or sets field IndentProductName.
    ''' </summary>
    ''' <exception cref="NoCurrentIndentProductGroupException">If No Current IndentProductGroup is available</exception>
    Public Property IndentProductName() As String
        Get
            If Not Me.IsAffected Then
                Return m_IndentProductName
            Else
                Throw (New NoCurrentIndentProductGroupException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_IndentProductName") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("IndentProductName"))
                Else
                    ' Nothing is stored and queued unchanged, because no null check happens
                    ' here.
                    m_IndentProductName = Value
                    DirtyFields.Item("IndentProductName") = "IndentProductName"
                    AssignmentParams.Item("@param_IndentProductName") = Value
                End If
            Else
                Throw (New NoCurrentIndentProductGroupException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Field IndentProductGroup.
    ''' </summary>
    Private m_CreationDate As DateTime

    ''' <summary>
    ''' Gets or sets field CreationDate.
    ''' </summary>
    ''' <exception cref="NoCurrentIndentProductGroupException">If No Current IndentProductGroup is available</exception>
    Public Property CreationDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_CreationDate
            Else
                Throw (New NoCurrentIndentProductGroupException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("CreationDate"))
                Else
                    m_CreationDate = Value
                    DirtyFields.Item("CreationDate") = "CreationDate"
                    AssignmentParams.Item("@param_CreationDate") = Value
                End If
            Else
                Throw (New NoCurrentIndentProductGroupException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Field IndentProductGroup.
    ''' </summary>
    Private m_ModifiedDate As DateTime

    ''' <summary>
    ''' Gets or sets field ModifiedDate.
    ''' </summary>
    ''' <exception cref="NoCurrentIndentProductGroupException">If No Current IndentProductGroup is available</exception>
    Public Property ModifiedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw (New NoCurrentIndentProductGroupException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("ModifiedDate"))
                Else
                    m_ModifiedDate = Value
                    DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    AssignmentParams.Item("@param_ModifiedDate") = Value
                End If
            Else
                Throw (New NoCurrentIndentProductGroupException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Field IndentProductGroup.
    ''' </summary>
    Private m_CreatedbyUser As String

    ''' <summary>
    ''' Gets or sets field CreatedbyUser.
    ''' </summary>
    ''' <exception cref="NoCurrentIndentProductGroupException">If No Current IndentProductGroup is available</exception>
    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw (New NoCurrentIndentProductGroupException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("CreatedbyUser"))
                Else
                    m_CreatedbyUser = Value
                    DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams.Item("@param_CreatedbyUser") = Value
                End If
            Else
                Throw (New NoCurrentIndentProductGroupException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Field IndentProductGroup.
    ''' </summary>
    Private m_ModifiedbyUser As String

    ''' <summary>
    ''' Gets or sets field ModifiedbyUser.
    ''' </summary>
    ''' <exception cref="NoCurrentIndentProductGroupException">If No Current IndentProductGroup is available</exception>
    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw (New NoCurrentIndentProductGroupException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("ModifiedbyUser"))
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams.Item("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw (New NoCurrentIndentProductGroupException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Field IndentProductGroup.
    ''' </summary>
    Private m_IsActive As Boolean

    ''' <summary>
    ''' Gets or sets field IsActive.
    ''' </summary>
    ''' <exception cref="NoCurrentIndentProductGroupException">If No Current IndentProductGroup is available</exception>
    Public Property IsActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsActive
            Else
                Throw (New NoCurrentIndentProductGroupException)
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("IsActive"))
                Else
                    m_IsActive = Value
                    DirtyFields.Item("IsActive") = "IsActive"
                    AssignmentParams.Item("@param_IsActive") = Value
                End If
            Else
                Throw (New NoCurrentIndentProductGroupException)
            End If
        End Set
    End Property


#Region "Private Methods"


    ''' <summary>
    ''' Sets the content of the fields of the current wrapper
    ''' to its respective field members from a datareader.
    ''' </summary>
    ''' <param name="Reader">The reader.</param>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Fills the members from the reader's current row. The reader must already be on a
        ' row. This method does not advance the reader, and it does not close it on success.
        Try
            ' A DBNull column is skipped, so the member keeps what it held before. That is the
            ' type default on a fresh instance, or the previous row's value on a reused one.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IndentProductCode")) Then
                ' CInt rounds half to even, so 2.5 becomes 2 and 3.5 becomes 4. A value
                ' outside the Int32 range throws OverflowException.
                m_IndentProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("IndentProductCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IndentProductName")) Then
                m_IndentProductName = CStr(Reader.GetValue(Reader.GetOrdinal("IndentProductName")))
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
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                ' CBool turns any nonzero number into True, so a stored 2 reads as True.
                m_IsActive = CBool(Reader.GetValue(Reader.GetOrdinal("IsActive")))
            End If
        Catch ex As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for an unknown column name. Its
            ' message is rewrapped together with the table name.
            Reader.Close()
            Throw (New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table))
        Catch ex As Exception
            ' Conversion failures such as OverflowException or InvalidCastException land here.
            ' The reader is closed on every failure path, so the caller cannot keep reading
            ' from it.
            Reader.Close()
            Throw (ex)
        End Try
    End Sub


#End Region 'Private Methods


#Region "Public Methods"


    ''' <summary>
    ''' Sets the values for the property paramaters
    ''' according to the values in the passed hashtable
    ''' </summary>
    ''' <param name="PropertyTable">The property table.</param>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' Queues each entry for saving without touching the members, IsAffected or
        ' ExpressionParams, so the getters keep returning the old values until the row is read
        ' again. An empty table changes nothing.
        Dim PropertyName As String
        Try
            For Each PropertyName In PropertyTable.Keys
                ' The DirtyFields key and the parameter key below both drop the name's spaces.
                DirtyFields.Item(Replace(PropertyName, " ", "")) = Replace(PropertyName, " ", "")
                ' Spaces are removed to form the parameter key, so "Indent Product Name"
                ' becomes "@param_IndentProductName". A key that is not a String throws
                ' InvalidCastException in the loop.
                AssignmentParams.Item("@param_" & Replace(PropertyName, " ", "")) = PropertyTable.Item(PropertyName)
            Next
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gets the respective property values
    ''' for the property paramaters in the hashtable
    ''' </summary>
    ''' <param name="PropertyTable">The property table.</param>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String
        ' The keys are copied first because writing PropertyTable.Item while enumerating
        ' PropertyTable.Keys makes the Hashtable enumerator throw InvalidOperationException.
        Dim ReturnParams As New Hashtable
        Dim objType As Type
        Dim Prop As System.Reflection.PropertyInfo
        Try
            objType = Me.GetType()
            For Each PropertyName In PropertyTable.Keys
                ReturnParams.Add(PropertyName, PropertyTable.Item(PropertyName))
            Next
            For Each PropertyName In ReturnParams.Keys
                ' GetProperty matches case-sensitively. "Indent Product Name" is found, but
                ' "indentproductname" is not.
                Prop = objType.GetProperty(Replace(PropertyName, " ", ""))
                If Not Prop Is Nothing Then
                    ' The getter runs through reflection, so the IsAffected check still
                    ' applies and its exception arrives wrapped in a
                    ' TargetInvocationException.
                    PropertyTable.Item(PropertyName) = Prop.GetValue(Me, Nothing)
                Else
                    ' Entries handled before this throw have already been overwritten.
                    ' Hashtable order is unspecified, so which entries changed cannot be
                    ' predicted.
                    Throw (New Global.Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type IndentProductGroup", Replace(PropertyName, " ", ""), "IndentProductGroup"))
                End If
            Next
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

#End Region 'Public Methods


End Class
