''' <summary>
''' Base wrapper for one row of the STrans table, which has four text columns. It follows the same
''' rules as GenericStoreTrans: while IsAffected is true every read and write throws
''' NoCurrentSTransException, and a setter is refused when that column already has an expression
''' parameter.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSTrans
    INHERITS Fennoren.GenericWrapper

    ''' <summary>
    ''' A NULL column leaves its member unchanged, so a column never loaded reads as Nothing.
    ''' </summary>
    Private m_Column1 As String
    Private m_Column2 As String
    Private m_Column3 As String
    Private m_Column4 As String

#Region "Property Definitions"

#Region "Field Properties"
    Public Property Column1() As String
        Get
            If Not Me.IsAffected Then
                Return m_Column1
            Else
                Throw New NoCurrentSTransException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                ' ExpressionParams is checked under the same parameter name, so a column that
                ' holds an expression cannot also get a plain value, and the setter throws before
                ' anything changes.
                If Me.ExpressionParams.ContainsKey("@param_Column1") Then
                    Throw New ExpressionFoundException("Column1")
                Else
                    m_Column1 = value
                    ' DirtyFields is keyed by column name, so setting Column1 twice leaves one
                    ' entry, and AssignmentParams keeps only the last value.
                    Me.DirtyFields("Column1") = "Column1"
                    AssignmentParams("@param_Column1") = value
                End If
            Else
                Throw New NoCurrentSTransException()
            End If
        End Set
    End Property

    Public Property Column2() As String
        Get
            If Not Me.IsAffected Then
                Return m_Column2
            Else
                Throw New NoCurrentSTransException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Column2") Then
                    Throw New ExpressionFoundException("Column2")
                Else
                    m_Column2 = value
                    Me.DirtyFields("Column2") = "Column2"
                    AssignmentParams("@param_Column2") = value
                End If
            Else
                Throw New NoCurrentSTransException()
            End If
        End Set
    End Property

    Public Property Column3() As String
        Get
            If Not Me.IsAffected Then
                Return m_Column3
            Else
                Throw New NoCurrentSTransException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Column3") Then
                    Throw New ExpressionFoundException("Column3")
                Else
                    m_Column3 = value
                    Me.DirtyFields("Column3") = "Column3"
                    AssignmentParams("@param_Column3") = value
                End If
            Else
                Throw New NoCurrentSTransException()
            End If
        End Set
    End Property

    Public Property Column4() As String
        Get
            If Not Me.IsAffected Then
                Return m_Column4
            Else
                Throw New NoCurrentSTransException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Column4") Then
                    Throw New ExpressionFoundException("Column4")
                Else
                    m_Column4 = value
                    Me.DirtyFields("Column4") = "Column4"
                    AssignmentParams("@param_Column4") = value
                End If
            Else
                Throw New NoCurrentSTransException()
            End If
        End Set
    End Property

#End Region 'Field Properties

#End Region 'Property Definitions

#Region "Constructors"

    ''' <summary>
    ''' Both constructors set Table to "STrans" only after the base constructor has returned.
    ''' </summary>
    Protected Sub New(Connection As IDbConnection _
                      , Optional Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "STrans"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired pass to the base constructor unchanged.
    ''' </summary>
    Protected Sub New(Condition As String _
                      , Connection As IDbConnection _
                      , Optional Transaction As IDbTransaction = Nothing _
                      , Optional IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "STrans"
    End Sub

#End Region 'Constructors

#Region "Private Methods"

    ''' <summary>
    ''' Column1 to Column4 must all be in the result set, because GetOrdinal throws for a missing
    ''' name. A non-string value goes through CType, so the number 7 comes back as "7".
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("Column1")) Then
                m_Column1 = CType(Reader.GetValue(Reader.GetOrdinal("Column1")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Column2")) Then
                m_Column2 = CType(Reader.GetValue(Reader.GetOrdinal("Column2")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Column3")) Then
                m_Column3 = CType(Reader.GetValue(Reader.GetOrdinal("Column3")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Column4")) Then
                m_Column4 = CType(Reader.GetValue(Reader.GetOrdinal("Column4")), String)
            End If


        Catch ex As Exception
            ' Any exception is rethrown to the caller, including the GetOrdinal failure for a
            ' missing column. Members assigned before the failure keep their new values, so if
            ' Column3 is absent, Column1 and Column2 are already updated.
            Throw ex
        End Try
    End Sub

#End Region 'Private Methods

#Region "Friend Methods"
    ''' <summary>
    ''' Keys are matched with spaces removed, so "Column 2" sets Column2. A key that matches no
    ''' column runs no setter but still gets a DirtyFields entry and an AssignmentParams entry
    ''' below.
    ''' </summary>
    Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim sKey As String
        Try
            For Each sKey In PropertyTable.Keys
                Select Case Replace(sKey.ToString, " ", "")
                    ' Going through the property keeps the IsAffected and expression checks. A
                    ' refused column throws and ends the loop, and keys handled earlier stay
                    ' applied.
                    Case "Column1" : Me.Column1 = ToColumnValue(PropertyTable(sKey))
                    Case "Column2" : Me.Column2 = ToColumnValue(PropertyTable(sKey))
                    Case "Column3" : Me.Column3 = ToColumnValue(PropertyTable(sKey))
                    Case "Column4" : Me.Column4 = ToColumnValue(PropertyTable(sKey))
                End Select

                ' Here the key is used as written, spaces included. A key of "Column 2" therefore
                ' leaves both "Column2", from the setter, and "Column 2" in DirtyFields.
                Me.DirtyFields.Item(sKey) = sKey & ""

                ' This overwrites what the setter stored with the raw table value. A DBNull entry
                ' ends up as DBNull in AssignmentParams while the member holds Nothing.
                Me.AssignmentParams.Item("@param_" & Replace(sKey.ToString, " ", "")) = PropertyTable(sKey)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Shared Function ToColumnValue(ByVal value As Object) As String
        ' Nothing and DBNull both map to Nothing, so a NULL can be assigned to a column. Other
        ' values go through CType, so True becomes "True", and a value with no string conversion
        ' raises InvalidCastException.
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return Nothing
        Return CType(value, String)
    End Function

    ''' <summary>
    ''' Fills each key of the caller's table with the current value of the property whose name is
    ''' that key without spaces. The table object itself is not replaced.
    ''' </summary>
    Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim xHash As New Hashtable()
        Dim sKey As String
        Dim Prop As System.Reflection.PropertyInfo

        ' Me.GetType() gives the runtime type, so public properties declared by a derived class
        ' are found as well as the four columns.
        Dim tp As Type = Me.GetType()

        Try
            ' The keys are copied first because assigning into PropertyTable while enumerating its
            ' own Keys would make the enumerator throw.
            For Each sKey In PropertyTable.Keys
                xHash.Add(sKey, PropertyTable(sKey))
            Next

            For Each sKey In xHash.Keys
                Prop = tp.GetProperty(Replace(sKey, " ", ""))
                ' PropertyInfo.GetValue wraps an exception thrown by a getter in
                ' TargetInvocationException. Reading a column while IsAffected is true therefore
                ' surfaces that wrapper rather than NoCurrentSTransException itself.
                If Not Prop Is Nothing Then
                    ' When PropertyNotFoundException is thrown for an unknown name, values already
                    ' filled stay written in the caller's table.
                    PropertyTable(sKey) = Prop.GetValue(Me, Nothing)
                Else
                    ' The message names the key with spaces removed and gives the type as STrans,
                    ' even when Me is a derived class.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(sKey, " ", "") & " in type STrans", Replace(sKey, " ", ""), "STrans")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
