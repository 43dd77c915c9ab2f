''' <summary>
''' Base for TransferTrans rows. Every property throws NoCurrentTransferTransException while
''' IsAffected is true, whether read or written.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericTransferTrans
    Inherits GenericWrapper
#Region "Properties"
    ''' <summary>
    ''' Backing members for the eleven TransferTrans columns. Both the setters and
    ''' SetFieldValuesToFieldMembers write them, but only the setters record the change in
    ''' DirtyFields and AssignmentParams.
    ''' </summary>
    Private m_ID As Integer
    Private m_Outletcode As String
    Private m_TransferType As Integer
    ''' <summary>
    ''' TransferDate and TransferTime are separate Date members. Each is set and loaded on its own,
    ''' and neither is derived from the other.
    ''' </summary>
    Private m_TransferDate As Date
    Private m_TransferTime As Date
    Private m_FileType As Integer
    Private m_FileName As String
    Private m_FileSize As Integer
    Private m_Sentto As String
    Private m_Receivedfrom As String
    Private m_Remarks As String
#End Region
#Region "Property Access Methods"
    ''' <summary>
    ''' Every property below has the same shape. The getter returns the member. The setter rejects a
    ''' value when an expression is bound to that column, and otherwise updates the member,
    ''' DirtyFields and AssignmentParams together.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ' Reads are gated by the same IsAffected flag as writes, so a read fails in the same
            ' way a write does.
            If Not IsAffected Then
                Return m_ID
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' An expression already bound to ID blocks a plain value. This check comes
                ' first, so a rejected call stores nothing.
                If ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                End If
                m_ID = value
                ' The field name is both key and value, so repeated sets keep a single dirty
                ' entry. For example, setting ID to 100 and then to 250 leaves one DirtyFields
                ' entry, and "@param_ID" holds 250.
                DirtyFields("ID") = "ID"
                ' This key repeats the one tested against ExpressionParams: "@param_" plus the
                ' field name. Renaming a property means changing both keys, the DirtyFields name
                ' and the ExpressionFoundException argument together, or the expression check and
                ' the assignment will refer to different entries.
                AssignmentParams("@param_ID") = value
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any string is accepted, including Nothing or an empty string. It is stored and queued as the
    ''' pending parameter value exactly as given.
    ''' </summary>
    Public Property Outletcode() As String
        Get
            If Not IsAffected Then
                Return m_Outletcode
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' Because the key tested here differs for each property, an expression bound to
                ' another column does not block this setter.
                If ExpressionParams.ContainsKey("@param_Outletcode") Then
                    Throw New ExpressionFoundException("Outletcode")
                End If
                m_Outletcode = value
                DirtyFields("Outletcode") = "Outletcode"
                AssignmentParams("@param_Outletcode") = value
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is accepted. No set or range of allowed transfer type codes is enforced at this
    ''' level.
    ''' </summary>
    Public Property TransferType() As Integer
        Get
            If Not IsAffected Then
                Return m_TransferType
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransferType") Then
                    Throw New ExpressionFoundException("TransferType")
                End If
                m_TransferType = value
                DirtyFields("TransferType") = "TransferType"
                AssignmentParams("@param_TransferType") = value
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    Public Property TransferDate() As Date
        Get
            If Not IsAffected Then
                Return m_TransferDate
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransferDate") Then
                    Throw New ExpressionFoundException("TransferDate")
                End If
                ' The member and the pending parameter always receive the same value, so the
                ' getter reflects an assignment before it is saved.
                m_TransferDate = value
                DirtyFields("TransferDate") = "TransferDate"
                ' Once this entry is queued, a later assignment replaces it. For example, setting
                ' TransferDate twice leaves the second Date in both m_TransferDate and
                ' "@param_TransferDate".
                AssignmentParams("@param_TransferDate") = value
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The whole Date is stored, as with TransferDate. The setter does not remove the date part, so
    ''' whatever Date the caller passes is kept and queued unchanged.
    ''' </summary>
    Public Property TransferTime() As Date
        Get
            If Not IsAffected Then
                Return m_TransferTime
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransferTime") Then
                    Throw New ExpressionFoundException("TransferTime")
                End If
                m_TransferTime = value
                DirtyFields("TransferTime") = "TransferTime"
                AssignmentParams("@param_TransferTime") = value
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' As with TransferType, the setter checks nothing about the value itself, only IsAffected and
    ''' the expression binding.
    ''' </summary>
    Public Property FileType() As Integer
        Get
            If Not IsAffected Then
                Return m_FileType
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FileType") Then
                    Throw New ExpressionFoundException("FileType")
                End If
                m_FileType = value
                DirtyFields("FileType") = "FileType"
                AssignmentParams("@param_FileType") = value
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No check is made on path, extension or length. The file name string is queued as given.
    ''' </summary>
    Public Property FileName() As String
        Get
            If Not IsAffected Then
                Return m_FileName
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FileName") Then
                    Throw New ExpressionFoundException("FileName")
                End If
                m_FileName = value
                DirtyFields("FileName") = "FileName"
                AssignmentParams("@param_FileName") = value
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts zero and negative values. Only loading through CInt can raise an overflow
    ''' for this column.
    ''' </summary>
    Public Property FileSize() As Integer
        Get
            If Not IsAffected Then
                Return m_FileSize
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FileSize") Then
                    Throw New ExpressionFoundException("FileSize")
                End If
                m_FileSize = value
                DirtyFields("FileSize") = "FileSize"
                AssignmentParams("@param_FileSize") = value
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sentto and Receivedfrom are independent strings. Setting one neither clears nor checks the
    ''' other.
    ''' </summary>
    Public Property Sentto() As String
        Get
            If Not IsAffected Then
                Return m_Sentto
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Sentto") Then
                    Throw New ExpressionFoundException("Sentto")
                End If
                m_Sentto = value
                DirtyFields("Sentto") = "Sentto"
                AssignmentParams("@param_Sentto") = value
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    Public Property Receivedfrom() As String
        Get
            If Not IsAffected Then
                Return m_Receivedfrom
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Receivedfrom") Then
                    Throw New ExpressionFoundException("Receivedfrom")
                End If
                m_Receivedfrom = value
                DirtyFields("Receivedfrom") = "Receivedfrom"
                AssignmentParams("@param_Receivedfrom") = value
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Remarks follows the same pattern. Assigning Nothing still marks the field dirty and queues
    ''' Nothing as the parameter value.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                End If
                m_Remarks = value
                DirtyFields("Remarks") = "Remarks"
                AssignmentParams("@param_Remarks") = value
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Binds the object to the TransferTrans table without a condition.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The base constructor gets the connection and the optional transaction first. Table is
        ' assigned only after it returns.
        MyBase.New(Connection, Transaction)
        ' Both constructors set this same table name, so every instance of a derived class targets
        ' TransferTrans unless something assigns Table again later.
        Table = "TransferTrans"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired pass to the base unchanged. The table name is
    ''' set once the base constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' This is the same name as in the other constructor, so an instance created with or
        ' without a condition refers to the same table.
        Table = "TransferTrans"
    End Sub

    ''' <summary>
    ''' Columns are read in declared order, and all eleven must be present in the result set. If
    ''' one is missing or fails to convert, the fields read before it are already overwritten,
    ''' so the object is left partly loaded.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Reader must already be positioned on a row, because nothing here calls Read. Values go
        ' straight into the members and bypass the setters. As a result, loading ignores
        ' IsAffected and adds no DirtyFields or AssignmentParams entries.
        Try
            ' A NULL column keeps the previous value. On a fresh instance that is 0 for
            ' numbers, Nothing for strings and Date.MinValue for dates.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                ' GetOrdinal runs twice for each column, once for the NULL test and once for the
                ' value. A missing column therefore fails at the NULL test, before any conversion.
                m_ID = CInt(Reader.GetValue(Reader.GetOrdinal("ID")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Outletcode")) Then
                ' CStr also converts non-string column types. For example, a numeric column value
                ' 42 loads as "42".
                m_Outletcode = CStr(Reader.GetValue(Reader.GetOrdinal("Outletcode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransferType")) Then
                ' CInt also accepts numeric text. For example, a column value "7" loads as 7,
                ' while text such as "abc" raises InvalidCastException, and the members after this
                ' one keep their earlier values.
                m_TransferType = CInt(Reader.GetValue(Reader.GetOrdinal("TransferType")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransferDate")) Then
                ' TransferDate and TransferTime are both full Date values. Whatever date and
                ' time parts the column holds are kept as read, with nothing trimmed here.
                m_TransferDate = CDate(Reader.GetValue(Reader.GetOrdinal("TransferDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransferTime")) Then
                ' This is converted with CDate on its own. It does not depend on TransferDate
                ' having loaded, so a NULL TransferDate still lets TransferTime load.
                m_TransferTime = CDate(Reader.GetValue(Reader.GetOrdinal("TransferTime")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FileType")) Then
                ' This uses the same conversion rules as TransferType. A fractional numeric value
                ' is rounded with CInt's banker's rounding.
                m_FileType = CInt(Reader.GetValue(Reader.GetOrdinal("FileType")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FileName")) Then
                ' A NULL FileName keeps the current member. On a reused instance, that means the
                ' previous row's file name stays in place.
                m_FileName = CStr(Reader.GetValue(Reader.GetOrdinal("FileName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FileSize")) Then
                ' CInt throws OverflowException above Integer.MaxValue (2,147,483,647). It
                ' rounds a fractional value to even, so 2.5 becomes 2 and 3.5 becomes 4.
                m_FileSize = CInt(Reader.GetValue(Reader.GetOrdinal("FileSize")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Sentto")) Then
                ' An empty string from the database is not NULL, so it replaces the member. Only a
                ' DBNull value leaves the previous value.
                m_Sentto = CStr(Reader.GetValue(Reader.GetOrdinal("Sentto")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Receivedfrom")) Then
                m_Receivedfrom = CStr(Reader.GetValue(Reader.GetOrdinal("Receivedfrom")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                ' Remarks is the last column read. Reaching this point means every earlier column
                ' was found and converted without error.
                m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
            End If
        Catch ex As Exception
            ' Every failure from GetOrdinal, IsDBNull or a conversion reaches the caller. No
            ' member assigned earlier in this method is restored first.
            Throw ex
        End Try
    End Sub
End Class
