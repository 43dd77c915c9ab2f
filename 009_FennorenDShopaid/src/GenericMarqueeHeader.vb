<Serializable()> Public MustInherit Class GenericMarqueeHeader
Inherits GenericWrapper

    ''' <summary>
    ''' Id holds 0 until a row or an assignment sets it, so a value of 0 alone can't tell an
    ''' unloaded object from a row whose Id is 0.
    ''' </summary>
    Private m_Id As Integer
    Private m_MarqueeName As String
    Private m_SPName As String
    Private m_SPParameter As String
    Private m_ParamMode As String

    Public Property [Id]() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Id
            End If
            Throw New NoCurrentMarqueeHeaderException
        End Get
        Set(ByVal Value As Integer)
            ' Assigning Id goes through the same checks as the other columns, so Id is marked
            ' dirty and stored as "@param_Id" like any other value.
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New ExpressionFoundException("Id")
                End If
                m_Id = Value
                MyBase.DirtyFields("Id") = "Id"
                MyBase.AssignmentParams.Item("@param_Id") = Value
            Else
                Throw New NoCurrentMarqueeHeaderException
            End If
        End Set
    End Property
    Public Property [MarqueeName]() As String
        Get
            If Not Me.IsAffected Then
                Return m_MarqueeName
            End If
            Throw New NoCurrentMarqueeHeaderException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MarqueeName") Then
                    Throw New ExpressionFoundException("MarqueeName")
                End If
                m_MarqueeName = Value
                MyBase.DirtyFields("MarqueeName") = "MarqueeName"
                MyBase.AssignmentParams.Item("@param_MarqueeName") = Value
            Else
                Throw New NoCurrentMarqueeHeaderException
            End If
        End Set
    End Property
    Public Property [SPName]() As String
        Get
            If Not Me.IsAffected Then
                Return m_SPName
            End If
            Throw New NoCurrentMarqueeHeaderException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                ' SPName and SPParameter are stored as plain strings; this class does not check or
                ' interpret their contents.
                If Me.ExpressionParams.ContainsKey("@param_SPName") Then
                    Throw New ExpressionFoundException("SPName")
                End If
                m_SPName = Value
                MyBase.DirtyFields("SPName") = "SPName"
                MyBase.AssignmentParams.Item("@param_SPName") = Value
            Else
                Throw New NoCurrentMarqueeHeaderException
            End If
        End Set
    End Property
    Public Property [SPParameter]() As String
        Get
            If Not Me.IsAffected Then
                Return m_SPParameter
            End If
            Throw New NoCurrentMarqueeHeaderException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SPParameter") Then
                    Throw New ExpressionFoundException("SPParameter")
                End If
                m_SPParameter = Value
                MyBase.DirtyFields("SPParameter") = "SPParameter"
                MyBase.AssignmentParams.Item("@param_SPParameter") = Value
            Else
                Throw New NoCurrentMarqueeHeaderException
            End If
        End Set
    End Property
    Public Property [ParamMode]() As String
        Get
            If Not Me.IsAffected Then
                Return m_ParamMode
            End If
            Throw New NoCurrentMarqueeHeaderException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ParamMode") Then
                    Throw New ExpressionFoundException("ParamMode")
                End If
                m_ParamMode = Value
                MyBase.DirtyFields("ParamMode") = "ParamMode"
                MyBase.AssignmentParams.Item("@param_ParamMode") = Value
            Else
                Throw New NoCurrentMarqueeHeaderException
            End If
        End Set
    End Property


#Region " Constructor Methods "
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is set once the base constructor has finished.
        MyBase.Table = "MarqueeHeader"
    End Sub

    ''' <summary>
    ''' Passes Condition, Transaction and IsLockRequired to GenericWrapper unchanged before naming
    ''' the table.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "MarqueeHeader"
    End Sub
#End Region

#Region "GenericMarqueeHeader Methods"
    ''' <summary>
    ''' Reads the five columns of the current row into the fields, skipping NULLs so those fields
    ''' keep their earlier values. Nothing is marked dirty.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                ' An Id column of another integer type converts, e.g. a Short 7 becomes 7. A value
                ' beyond Integer's range raises OverflowException.
                Me.m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarqueeName")) Then
                Me.m_MarqueeName = CType(Reader.GetValue(Reader.GetOrdinal("MarqueeName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SPName")) Then
                Me.m_SPName = CType(Reader.GetValue(Reader.GetOrdinal("SPName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SPParameter")) Then
                Me.m_SPParameter = CType(Reader.GetValue(Reader.GetOrdinal("SPParameter")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParamMode")) Then
                Me.m_ParamMode = CType(Reader.GetValue(Reader.GetOrdinal("ParamMode")), String)
            End If
        Catch Excep As Exception
            ' Errors from GetOrdinal or CType reach the caller after any earlier columns have
            ' already been stored.
            Throw Excep
        End Try
    End Sub
#End Region

End Class
