<Serializable()> _
Public MustInherit Class GenericTerminal
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing members for the four columns, written only by the property setters and by
    ''' SetFieldValuesToFieldMembers; until one of those runs they hold their type defaults, 0 for
    ''' the Integers and Nothing for the Strings.
    ''' </summary>
    Dim m_Terminalnumber As Integer
    Dim m_Billtype As String
    Dim m_Lastbill As Integer
    Dim m_Description As String
    Public Property Terminalnumber() As Integer
        Get
            ' Reads are refused while IsAffected is True, the same guard every accessor in this
            ' class uses, so no value can be read through a property in that state.
            If Not IsAffected Then
                Return m_Terminalnumber
            Else
                Throw New NoCurrentTerminalException
            End If
        End Get
        Set(ByVal Value As Integer)
            'check for previous Expression
            If Not IsAffected Then
                ' The key checked here uses the same @param_ name as the AssignmentParams entry
                ' below, so a column that already has an expression registered cannot also take a
                ' plain value; the throw happens before any member or collection changes.
                If ExpressionParams.ContainsKey("@param_Terminalnumber") Then
                    Throw New ExpressionFoundException("Terminalnumber")
                Else
                    m_Terminalnumber = Value
                    ' Only this setter path adds a DirtyFields entry; loading through
                    ' SetFieldValuesToFieldMembers adds none.
                    DirtyFields("Terminalnumber") = "Terminalnumber"
                    ' For example, setting Terminalnumber to 7 leaves m_Terminalnumber = 7,
                    ' DirtyFields("Terminalnumber") = "Terminalnumber" and
                    ' AssignmentParams("@param_Terminalnumber") = 7.
                    AssignmentParams("@param_Terminalnumber") = Value
                End If
            Else
                Throw New NoCurrentTerminalException
            End If
        End Set
    End Property
    Public Property Billtype() As String
        Get
            If Not IsAffected Then
                Return m_Billtype
            Else
                Throw New NoCurrentTerminalException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Billtype") Then
                    Throw New ExpressionFoundException("Billtype")
                Else
                    m_Billtype = Value
                    DirtyFields("Billtype") = "Billtype"
                    AssignmentParams("@param_Billtype") = Value
                End If
            Else
                Throw New NoCurrentTerminalException
            End If
        End Set
    End Property
    Public Property Lastbill() As Integer
        Get
            If Not IsAffected Then
                Return m_Lastbill
            Else
                Throw New NoCurrentTerminalException
            End If
        End Get
        Set(ByVal Value As Integer)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Lastbill") Then
                    Throw New ExpressionFoundException("Lastbill")
                Else
                    m_Lastbill = Value
                    DirtyFields("Lastbill") = "Lastbill"
                    AssignmentParams("@param_Lastbill") = Value
                End If
            Else
                Throw New NoCurrentTerminalException
            End If
        End Set
    End Property
    Public Property Description() As String
        Get
            If Not IsAffected Then
                Return m_Description
            Else
                Throw New NoCurrentTerminalException
            End If
        End Get
        Set(ByVal Value As String)
            'check for previous Expression
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New ExpressionFoundException("Description")
                Else
                    m_Description = Value
                    DirtyFields("Description") = "Description"
                    AssignmentParams("@param_Description") = Value
                End If
            Else
                Throw New NoCurrentTerminalException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Protected, so only derived classes can construct an instance; this overload passes no
    ''' condition, and Table is set to "Terminals" once the base constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "Terminals"
    End Sub
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Always passes False as the base constructor's last argument, the slot GenericThemeMaster
        ' exposes to its callers as IsLockRequired.
        MyBase.New(Condition, Connection, Transaction, False)
        Table = "Terminals"
    End Sub

    ''' <summary>
    ''' Expects Reader to be positioned on a row already; each column is found by name with
    ''' GetOrdinal, which throws when the column is absent, so the result set must contain all four
    ''' columns, in any order.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' A NULL column is skipped and the member keeps its earlier value; GetValue returns an
            ' Object that is converted implicitly to the member's type, and a value that cannot
            ' convert throws.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Terminalnumber")) Then m_Terminalnumber = Reader.GetValue(Reader.GetOrdinal("Terminalnumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billtype")) Then m_Billtype = Reader.GetValue(Reader.GetOrdinal("Billtype"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastbill")) Then m_Lastbill = Reader.GetValue(Reader.GetOrdinal("Lastbill"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then m_Description = Reader.GetValue(Reader.GetOrdinal("Description"))
        Catch Ex As Exception
            ' Any failure, such as a missing column or a failed conversion, propagates to the
            ' caller; members assigned before the failing column keep their new values.
            Throw Ex
        End Try
    End Sub
End Class
