
<Serializable()> _
  Public MustInherit Class GenericProductModifierHeader
    Inherits GenericWrapper


#Region " Properties "

    Private m_ModifierId As Int32
    Private m_MainProductCode As Int32
    Private m_LastModifiedUser As String
    Private m_LastModifiedDate As DateTime


    ''' <summary>
    ''' The getter returns the backing field, which holds either the value last loaded by
    ''' SetFieldValuesToFieldMembers or the last value set here; the other three properties follow
    ''' the same pattern.
    ''' </summary>
    Public Property ModifierId() As Int32
        Get
            If Me.IsAffected = False Then
                Return m_ModifierId
            Else
                Throw New NoCurrentProductModifierHeaderException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Me.IsAffected = False Then
                ' A column that already has an entry in ExpressionParams cannot also be given a
                ' plain value, so the setter throws ExpressionFoundException and leaves the field,
                ' DirtyFields and AssignmentParams untouched.
                If Me.ExpressionParams.ContainsKey("@param_ModifierId") Then
                    Throw New ExpressionFoundException("ModifierId")
                End If
                Me.m_ModifierId = Value
                ' DirtyFields and AssignmentParams are keyed by column, so setting the property
                ' twice overwrites the earlier entry instead of adding a second one; the last
                ' value set is the one queued.
                Me.DirtyFields("ModifierId") = "ModifierId"
                Me.AssignmentParams("@param_ModifierId") = Value
            Else
                Throw New NoCurrentProductModifierHeaderException
            End If
        End Set
    End Property

    Public Property MainProductCode() As Int32
        Get
            If Me.IsAffected = False Then
                Return m_MainProductCode
            Else
                Throw New NoCurrentProductModifierHeaderException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_MainProductCode") Then
                    Throw New ExpressionFoundException("MainProductCode")
                End If
                Me.m_MainProductCode = Value
                Me.DirtyFields("MainProductCode") = "MainProductCode"
                Me.AssignmentParams("@param_MainProductCode") = Value
            Else
                Throw New NoCurrentProductModifierHeaderException
            End If
        End Set
    End Property

    Public Property LastModifiedUser() As String
        Get
            If Me.IsAffected = False Then
                Return m_LastModifiedUser
            Else
                Throw New NoCurrentProductModifierHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_LastModifiedUser") Then
                    Throw New ExpressionFoundException("LastModifiedUser")
                End If
                Me.m_LastModifiedUser = Value
                Me.DirtyFields("LastModifiedUser") = "LastModifiedUser"
                Me.AssignmentParams("@param_LastModifiedUser") = Value
            Else
                Throw New NoCurrentProductModifierHeaderException
            End If
        End Set
    End Property

    Public Property LastModifiedDate() As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_LastModifiedDate
            Else
                Throw New NoCurrentProductModifierHeaderException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_LastModifiedDate") Then
                    Throw New ExpressionFoundException("LastModifiedDate")
                End If
                Me.m_LastModifiedDate = Value
                Me.DirtyFields("LastModifiedDate") = "LastModifiedDate"
                Me.AssignmentParams("@param_LastModifiedDate") = Value
            Else
                Throw New NoCurrentProductModifierHeaderException
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ' Table is assigned after the base constructor returns; its value also appears in the
        ' missing-column error built in SetFieldValuesToFieldMembers.
        Me.Table = "ProductModifierHeader"

    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired go to the base constructor unchanged; IsLockRequired is False
    ''' unless the caller passes it.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ProductModifierHeader"

    End Sub

#End Region

#Region " SetFieldValuesToFieldMembers "

    ''' <summary>
    ''' Writes the backing fields directly rather than through the properties, so loading a row
    ''' neither marks columns dirty nor queues assignment parameters.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column is skipped, so its field keeps whatever value it held before: the type
            ' default on a fresh object, or an earlier value on a reused one.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifierId")) Then
                m_ModifierId = CType(Reader.GetValue(Reader.GetOrdinal("ModifierId")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MainProductCode")) Then
                m_MainProductCode = CType(Reader.GetValue(Reader.GetOrdinal("MainProductCode")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) Then
                m_LastModifiedUser = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate")) Then
                m_LastModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedDate")), DateTime)
            End If
        Catch e As System.IndexOutOfRangeException
            ' The reader is closed on every failure path before the exception leaves this method,
            ' so callers do not have to close it after an error.
            Reader.Close()
            ' GetOrdinal on a data reader throws IndexOutOfRangeException for a column name it
            ' does not have; that exception's message is wrapped together with Table.
            Throw New ApplicationException("The Field " + e.Message + " does not exist in table " + Table)
        Catch e As Exception
            Reader.Close()
            Throw e
        End Try

    End Sub
#End Region

End Class
