<Serializable()> _
Public MustInherit Class GenericTransferTrans
    Inherits GenericWrapper
    ''' <summary>
    ''' These backing members change only through the setters or through
    ''' SetFieldValuesToFieldMembers. A member set neither way keeps its type default, so reading an
    ''' Integer property before any load or write returns 0.
    ''' </summary>
    Private m_ID As Integer
    Private m_Outletcode As String
    Private m_TransferType As Integer
    Private m_TransferDate As Date
    Private m_TransferTime As Date
    Private m_FileType As Integer
    Private m_FileName As String
    Private m_FileSize As Integer
    Private m_Sentto As String
    Private m_Receivedfrom As String
    Private m_Remarks As String

    Public Property ID() As Integer
        Get
            ' Reads are gated by the same IsAffected test as writes. While it is True, a getter
            ' returns nothing and throws NoCurrentTransferTransException, so no member value can
            ' be read.
            If IsAffected = False Then
                Return m_ID
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' The check runs before any state changes, so a refused write leaves the member
                ' and both tables as they were.
                If ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                Else
                    m_ID = Value
                    ' Writing ID marks it dirty like any other field, so its value goes into
                    ' AssignmentParams with the rest.
                    DirtyFields("ID") = "ID"
                    ' DirtyFields is keyed by the bare name "ID", while AssignmentParams and
                    ' ExpressionParams both use "@param_ID". Because of the check above, this
                    ' setter never queues a value for a field that already has an expression
                    ' entry.
                    AssignmentParams("@param_ID") = Value
                End If
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    Public Property Outletcode() As String
        Get
            If IsAffected = False Then
                Return m_Outletcode
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Outletcode") Then
                    Throw New ExpressionFoundException("Outletcode")
                Else
                    m_Outletcode = Value
                    ' The entry is written by key rather than appended. Setting Outletcode to "A"
                    ' and then to "B" therefore leaves the member holding "B", and both writes
                    ' target the same keys.
                    DirtyFields("Outletcode") = "Outletcode"
                    ' A Nothing value is stored and queued like any other string, because the
                    ' setter checks neither null nor length.
                    AssignmentParams("@param_Outletcode") = Value
                End If
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    Public Property TransferType() As Integer
        Get
            If IsAffected = False Then
                Return m_TransferType
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransferType") Then
                    Throw New ExpressionFoundException("TransferType")
                Else
                    ' TransferType accepts any Integer, including 0 and negative numbers, because
                    ' the setter checks no range.
                    m_TransferType = Value
                    DirtyFields("TransferType") = "TransferType"
                    AssignmentParams("@param_TransferType") = Value
                End If
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransferDate and TransferTime are separate Date fields. Each is loaded and queued as its own
    ''' column, and neither is derived from the other.
    ''' </summary>
    Public Property TransferDate() As Date
        Get
            If IsAffected = False Then
                Return m_TransferDate
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransferDate") Then
                    Throw New ExpressionFoundException("TransferDate")
                Else
                    ' The whole Date value is stored, time-of-day part included. Only this
                    ' property's member and queued parameter change, and TransferTime is left
                    ' alone.
                    m_TransferDate = Value
                    DirtyFields("TransferDate") = "TransferDate"
                    AssignmentParams("@param_TransferDate") = Value
                End If
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    Public Property TransferTime() As Date
        Get
            If IsAffected = False Then
                Return m_TransferTime
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransferTime") Then
                    Throw New ExpressionFoundException("TransferTime")
                Else
                    ' TransferTime is stored exactly as given. Its date part is kept too and is
                    ' not replaced from TransferDate.
                    m_TransferTime = Value
                    DirtyFields("TransferTime") = "TransferTime"
                    AssignmentParams("@param_TransferTime") = Value
                End If
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    Public Property FileType() As Integer
        Get
            If IsAffected = False Then
                Return m_FileType
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FileType") Then
                    Throw New ExpressionFoundException("FileType")
                Else
                    ' FileType, like TransferType, is a plain Integer with no range or lookup
                    ' check in the setter.
                    m_FileType = Value
                    DirtyFields("FileType") = "FileType"
                    AssignmentParams("@param_FileType") = Value
                End If
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    Public Property FileName() As String
        Get
            If IsAffected = False Then
                Return m_FileName
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FileName") Then
                    Throw New ExpressionFoundException("FileName")
                Else
                    ' FileName is stored as given, with no trimming, path check or length limit.
                    m_FileName = Value
                    DirtyFields("FileName") = "FileName"
                    AssignmentParams("@param_FileName") = Value
                End If
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FileSize is an Integer, so it holds at most 2,147,483,647.
    ''' </summary>
    Public Property FileSize() As Integer
        Get
            If IsAffected = False Then
                Return m_FileSize
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FileSize") Then
                    Throw New ExpressionFoundException("FileSize")
                Else
                    ' No sign check is made, so a negative size such as -1 is stored and queued
                    ' like any other value.
                    m_FileSize = Value
                    DirtyFields("FileSize") = "FileSize"
                    AssignmentParams("@param_FileSize") = Value
                End If
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    Public Property Sentto() As String
        Get
            If IsAffected = False Then
                Return m_Sentto
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Sentto") Then
                    Throw New ExpressionFoundException("Sentto")
                Else
                    ' Sentto and Receivedfrom follow the same pattern as the other string fields,
                    ' and neither setter looks at the other.
                    m_Sentto = Value
                    DirtyFields("Sentto") = "Sentto"
                    AssignmentParams("@param_Sentto") = Value
                End If
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    Public Property Receivedfrom() As String
        Get
            If IsAffected = False Then
                Return m_Receivedfrom
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Receivedfrom") Then
                    Throw New ExpressionFoundException("Receivedfrom")
                Else
                    m_Receivedfrom = Value
                    DirtyFields("Receivedfrom") = "Receivedfrom"
                    AssignmentParams("@param_Receivedfrom") = Value
                End If
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property

    Public Property Remarks() As String
        Get
            If IsAffected = False Then
                Return m_Remarks
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    ' Remarks is the last column the class maps. Its setter finishes the same
                    ' guard, store and queue sequence used by every other property.
                    m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentTransferTransException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Builds a wrapper with no condition string, and Transaction defaults to Nothing. The table
    ''' name is fixed to "TransferTrans" for every subclass.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is set only after MyBase.New returns, so the base constructor sees Table before
        ' this assignment.
        Me.Table = "TransferTrans"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to GenericWrapper unchanged, and IsLockRequired
    ''' defaults to False. Table is assigned afterwards here too, in the same order as the other
    ''' constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "TransferTrans"
    End Sub

    ''' <summary>
    ''' Copies the current row into the members without marking anything dirty. A DBNull column is
    ''' skipped and its member keeps its previous value: 0 for the Integer fields, Nothing for the
    ''' strings and the default Date for TransferDate and TransferTime.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' The reader must already be positioned on a row. This method reads whichever row is
        ' current and does not advance or close the reader on success.
        Try
            ' Each column is looked up by name. A column missing from the query result makes
            ' GetOrdinal throw IndexOutOfRangeException, which is reported as an
            ' ApplicationException naming TransferTrans.
            If Reader.IsDBNull(Reader.GetOrdinal("ID")) = False Then
                ' GetOrdinal runs twice per column, once for the null test and once for the read.
                ' Each column is handled on its own, so a null ID does not stop Outletcode or the
                ' later columns from loading.
                m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Outletcode")) = False Then
                ' CType converts from the boxed value rather than only casting it, so a numeric
                ' Outletcode column would still arrive as its text form.
                m_Outletcode = CType(Reader.GetValue(Reader.GetOrdinal("Outletcode")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransferType")) = False Then
                m_TransferType = CType(Reader.GetValue(Reader.GetOrdinal("TransferType")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransferDate")) = False Then
                ' A non-null TransferDate overwrites the member in full. A DBNull leaves the
                ' previous value, so reusing the object across rows can carry over a date from an
                ' earlier row.
                m_TransferDate = CType(Reader.GetValue(Reader.GetOrdinal("TransferDate")), Date)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransferTime")) = False Then
                m_TransferTime = CType(Reader.GetValue(Reader.GetOrdinal("TransferTime")), Date)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("FileType")) = False Then
                ' FileType goes through the same range-checked CType as FileSize. A stored value
                ' outside the Integer range throws OverflowException, which is passed on by the
                ' general handler.
                m_FileType = CType(Reader.GetValue(Reader.GetOrdinal("FileType")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("FileName")) = False Then
                m_FileName = CType(Reader.GetValue(Reader.GetOrdinal("FileName")), String)
            End If
            ' CType checks the range, so a stored size above the Integer maximum throws
            ' OverflowException. The second handler passes that on after closing the reader.
            If Reader.IsDBNull(Reader.GetOrdinal("FileSize")) = False Then
                m_FileSize = CType(Reader.GetValue(Reader.GetOrdinal("FileSize")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Sentto")) = False Then
                m_Sentto = CType(Reader.GetValue(Reader.GetOrdinal("Sentto")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Receivedfrom")) = False Then
                m_Receivedfrom = CType(Reader.GetValue(Reader.GetOrdinal("Receivedfrom")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Remarks")) = False Then
                ' Remarks is read last. An exception on any earlier column leaves the members that
                ' were already read with their new values and the rest with their old ones.
                m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If

        Catch IndexEx As System.IndexOutOfRangeException
            ' Closing here means a failed load never leaves the reader open. A successful load
            ' leaves it open for the caller.
            Reader.Close()
            ' IndexEx.Message is whatever text the data provider gives for the missing column, so
            ' the exact wording of this message depends on the provider.
            Throw New ApplicationException("The Field " & IndexEx.Message & " does not exist in table " & Me.Table)
        Catch Ex As Exception
            ' The IndexOutOfRangeException handler has to come first. Catch clauses are tried in
            ' order, and this Exception handler would otherwise catch every failure first, so a
            ' missing column would never get the ApplicationException wrapping.
            Reader.Close()
            ' The original exception object is thrown again after the reader is closed. A caller
            ' therefore sees its real type, for example OverflowException from FileSize or
            ' InvalidCastException from a column whose value cannot convert.
            Throw Ex
        End Try
    End Sub
End Class
