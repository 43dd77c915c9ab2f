<Serializable()>
Public MustInherit Class GenericChangedOptionDetail
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' These fields keep the last value loaded or assigned. A column read as DBNull leaves its
    ''' field unchanged, so a fresh object reports 0, Nothing, Date.MinValue or False for it.
    ''' </summary>
    Private m_OptionGroupId As Integer
    Private m_ParameterId As Integer
    Private m_UserName As String
    Private m_ChangedDate As Date
    Private m_ChangedDateTime As Date
    Private m_ChangedOptionType As Boolean


    Public Property OptionGroupId() As Integer
        Get
            ' Reading is blocked in the same IsAffected state as writing. The getter ignores
            ' ExpressionParams, so it still returns the stored field while an expression is
            ' registered for the column.
            If Not IsAffected Then
                Return m_OptionGroupId
            Else
                Throw (New NoCurrentChangedOptionDetailException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The ExpressionParams check comes before any write, so a refused assignment
                ' leaves the field, DirtyFields and AssignmentParams as they were.
                If ExpressionParams.ContainsKey("@param_OptionGroupId") Then
                    Throw (New Fennoren.ExpressionFoundException("OptionGroupId"))
                Else
                    m_OptionGroupId = Value
                    ' The DirtyFields key and value are both the column name, and the
                    ' AssignmentParams key adds the "@param_" prefix. For example, setting 7
                    ' records "OptionGroupId" in DirtyFields and 7 under "@param_OptionGroupId".
                    DirtyFields("OptionGroupId") = "OptionGroupId"
                    AssignmentParams("@param_OptionGroupId") = Value
                End If
            Else
                Throw (New NoCurrentChangedOptionDetailException())
            End If
        End Set
    End Property

    Public Property ParameterId() As Integer
        Get
            If Not IsAffected Then
                Return m_ParameterId
            Else
                Throw (New NoCurrentChangedOptionDetailException())
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ParameterId") Then
                    Throw (New Fennoren.ExpressionFoundException("ParameterId"))
                Else
                    m_ParameterId = Value
                    DirtyFields("ParameterId") = "ParameterId"
                    AssignmentParams("@param_ParameterId") = Value
                End If
            Else
                Throw (New NoCurrentChangedOptionDetailException())
            End If
        End Set
    End Property

    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw (New NoCurrentChangedOptionDetailException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw (New Fennoren.ExpressionFoundException("UserName"))
                Else
                    m_UserName = Value
                    DirtyFields("UserName") = "UserName"
                    AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw (New NoCurrentChangedOptionDetailException())
            End If
        End Set
    End Property

    Public Property ChangedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ChangedDate
            Else
                Throw (New NoCurrentChangedOptionDetailException())
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChangedDate") Then
                    Throw (New Fennoren.ExpressionFoundException("ChangedDate"))
                Else
                    m_ChangedDate = Value
                    DirtyFields("ChangedDate") = "ChangedDate"
                    AssignmentParams("@param_ChangedDate") = Value
                End If
            Else
                Throw (New NoCurrentChangedOptionDetailException())
            End If
        End Set
    End Property

    Public Property ChangedDateTime() As Date
        Get
            If Not IsAffected Then
                Return m_ChangedDateTime
            Else
                Throw (New NoCurrentChangedOptionDetailException())
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChangedDateTime") Then
                    Throw (New Fennoren.ExpressionFoundException("ChangedDateTime"))
                Else
                    m_ChangedDateTime = Value
                    DirtyFields("ChangedDateTime") = "ChangedDateTime"
                    AssignmentParams("@param_ChangedDateTime") = Value
                End If
            Else
                Throw (New NoCurrentChangedOptionDetailException())
            End If
        End Set
    End Property

    Public Property ChangedOptionType() As Boolean
        Get
            If Not IsAffected Then
                Return m_ChangedOptionType
            Else
                Throw (New NoCurrentChangedOptionDetailException())
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChangedOptionType") Then
                    Throw (New Fennoren.ExpressionFoundException("ChangedOptionType"))
                Else
                    m_ChangedOptionType = Value
                    DirtyFields("ChangedOptionType") = "ChangedOptionType"
                    AssignmentParams("@param_ChangedOptionType") = Value
                End If
            Else
                Throw (New NoCurrentChangedOptionDetailException())
            End If
        End Set
    End Property


    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so anything done inside the base
    ''' constructor runs before this class names its table.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "ChangedOptionDetails"

    End Sub

    ''' <summary>
    ''' Passes Condition, the transaction and IsLockRequired (False unless given) unchanged to the
    ''' base constructor, then sets the same table name as the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ChangedOptionDetails"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the fields without touching DirtyFields or
    ''' AssignmentParams, so loaded values are not marked as changed. The reader must already be on
    ''' a row, and columns are found by name, so their order in the result set does not matter.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' Each column is tested with IsDBNull before CType converts it. A DBNull value is
            ' skipped and the field keeps what it held.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OptionGroupId")) Then
                m_OptionGroupId = CType(Reader.GetValue(Reader.GetOrdinal("OptionGroupId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterId")) Then
                m_ParameterId = CType(Reader.GetValue(Reader.GetOrdinal("ParameterId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChangedDate")) Then
                m_ChangedDate = CType(Reader.GetValue(Reader.GetOrdinal("ChangedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChangedDateTime")) Then
                m_ChangedDateTime = CType(Reader.GetValue(Reader.GetOrdinal("ChangedDateTime")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChangedOptionType")) Then
                m_ChangedOptionType = CType(Reader.GetValue(Reader.GetOrdinal("ChangedOptionType")), Boolean)
            End If
        Catch e As System.IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for a column name missing from the result
            ' set. The reader is closed, and the error is rethrown as an ApplicationException
            ' whose message joins the exception text with Table.
            Reader.Close()
            Throw (New System.ApplicationException("The Field " & e.Message & " does not exist in table " & Table))
        Catch e As System.Exception
            ' Any other failure, such as a value CType cannot convert, also closes the reader
            ' before the exception is thrown again, so both error paths leave the caller with a
            ' closed reader.
            Reader.Close()
            Throw (e)
        End Try
    End Sub
End Class
