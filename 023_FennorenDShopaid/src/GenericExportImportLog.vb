''' <summary>
''' Represents one ExportImportLog row as six typed members behind public properties, for subclasses
''' to extend. SetFieldValuesToFieldMembers fills the members straight from an IDataReader, with one
''' guarded block per column. Each setter also records the column in the inherited DirtyFields and
''' AssignmentParams collections. Reads and writes both depend on the inherited IsAffected flag, and
''' writes also depend on the inherited ExpressionParams, so those members must be in the expected
''' state before any property is used. The constructors hand their arguments to the base class and
''' then set Table to "ExportImportLog".
''' </summary>
<Serializable()> Public MustInherit Class GenericExportImportLog
    Inherits Fennoren.GenericWrapper

    Private m_TransactionFileName As String
    Public Property TransactionFileName() As String
        Get
            ' While IsAffected is True, gets and sets both throw NoCurrentExportImportLogException
            ' instead of returning the held value.
            If Me.IsAffected = False Then
                Return m_TransactionFileName
            Else
                ' The exception takes no argument here, so it carries no property name, unlike
                ' ExpressionFoundException below.
                Throw New NoCurrentExportImportLogException()
            End If
        End Get
        Set(ByVal Value As String)
            ' The IsAffected test runs first, so while it is True the setter throws
            ' NoCurrentExportImportLogException whether or not an expression exists for the
            ' column.
            If Me.IsAffected = False Then
                ' A plain value is refused once this column has an entry in ExpressionParams.
                ' Nothing is changed before the throw.
                If ExpressionParams.ContainsKey("@param_TransactionFileName") = True Then
                    ' The column is named without its "@param_" prefix, for example
                    ' "TransactionFileName", while the key tested above includes it.
                    Throw New ExpressionFoundException("TransactionFileName")
                Else
                    Me.m_TransactionFileName = Value
                    ' Recording under the column name keeps repeated sets to one DirtyFields
                    ' entry, and AssignmentParams carries only the last value.
                    DirtyFields("TransactionFileName") = "TransactionFileName"
                    ' This key matches the form tested in ExpressionParams,
                    ' "@param_TransactionFileName", so both collections are consulted under the
                    ' same parameter name.
                    AssignmentParams("@param_TransactionFileName") = Value
                End If
            Else
                Throw New NoCurrentExportImportLogException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' As a Date, m_TransactionDate cannot hold Nothing; until it is set or loaded it reads as
    ''' Date.MinValue.
    ''' </summary>
    Private m_TransactionDate As Date
    Public Property TransactionDate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_TransactionDate
            Else
                Throw New NoCurrentExportImportLogException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransactionDate") = True Then
                    Throw New ExpressionFoundException("TransactionDate")
                Else
                    Me.m_TransactionDate = Value
                    DirtyFields("TransactionDate") = "TransactionDate"
                    AssignmentParams("@param_TransactionDate") = Value
                End If
            Else
                Throw New NoCurrentExportImportLogException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransactionMode, FileId and Status accept any Integer, including zero and negatives; the
    ''' setters check no range.
    ''' </summary>
    Private m_TransactionMode As Integer
    Public Property TransactionMode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_TransactionMode
            Else
                Throw New NoCurrentExportImportLogException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransactionMode") = True Then
                    Throw New ExpressionFoundException("TransactionMode")
                Else
                    Me.m_TransactionMode = Value
                    DirtyFields("TransactionMode") = "TransactionMode"
                    AssignmentParams("@param_TransactionMode") = Value
                End If
            Else
                Throw New NoCurrentExportImportLogException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' FileId is set and queued like any other column; nothing here relates it to
    ''' TransactionFileName.
    ''' </summary>
    Private m_FileId As Integer
    Public Property FileId() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_FileId
            Else
                Throw New NoCurrentExportImportLogException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FileId") = True Then
                    Throw New ExpressionFoundException("FileId")
                Else
                    Me.m_FileId = Value
                    DirtyFields("FileId") = "FileId"
                    AssignmentParams("@param_FileId") = Value
                End If
            Else
                Throw New NoCurrentExportImportLogException()
            End If
        End Set
    End Property

    Private m_Status As Integer
    Public Property Status() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Status
            Else
                Throw New NoCurrentExportImportLogException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Status") = True Then
                    Throw New ExpressionFoundException("Status")
                Else
                    Me.m_Status = Value
                    DirtyFields("Status") = "Status"
                    AssignmentParams("@param_Status") = Value
                End If
            Else
                Throw New NoCurrentExportImportLogException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Remarks is a String with no length or null check, so Nothing is stored and queued as given.
    ''' </summary>
    Private m_Remarks As String
    Public Property Remarks() As String
        Get
            If Me.IsAffected = False Then
                Return m_Remarks
            Else
                Throw New NoCurrentExportImportLogException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Remarks") = True Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    Me.m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentExportImportLogException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Protected constructors on a MustInherit class mean only subclasses construct this wrapper.
    ''' Transaction is Nothing unless passed.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned once the base constructor has run. In this class it feeds only the
        ' error message in SetFieldValuesToFieldMembers.
        Table = "ExportImportLog"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition and IsLockRequired are passed through untouched, and this class does not read
        ' them. Any use of Table inside the base constructor happens before the assignment below.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ExportImportLog"
    End Sub

    ''' <summary>
    ''' Writes the m_ members directly, so a freshly loaded row has no dirty fields. Overrides must
    ''' call MyBase to keep these six columns filled.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Six separate Try blocks mean a failure in one column stops the load there, while members
        ' read before it already hold the new row's values.
        Try
            ' NULL leaves the member as it was. A NULL Remarks reads back as Nothing on a new
            ' object, but as the old text on a reused one.
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionFileName")) = False Then
                m_TransactionFileName = CType(Reader.GetValue(Reader.GetOrdinal("TransactionFileName")), String)
            End If
        Catch ex As IndexOutOfRangeException
            ' Because VB picks the first matching Catch, the IndexOutOfRangeException handler must
            ' precede the general Exception one. The reader is closed before throwing, so the
            ' caller gets it back closed.
            Reader.Close()
            ' For example, if the reader has no TransactionDate column, the text becomes "The
            ' Field " followed by the exception's Message and " does not exist in table
            ' ExportImportLog".
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            Reader.Close()
            ' Other failures, for instance a value that CType cannot convert, are rethrown after
            ' the reader is closed.
            Throw ex
        End Try
        Try
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) = False Then
                ' CType takes a DateTime column directly. A value it cannot turn into a Date
                ' raises InvalidCastException, which the general Catch handles.
                m_TransactionDate = CType(Reader.GetValue(Reader.GetOrdinal("TransactionDate")), Date)
            End If
        Catch ex As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
        Try
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionMode")) = False Then
                ' TransactionMode, FileId and Status go through CType to Integer. A stored 1.5
                ' becomes 2 and 2.5 becomes 2. A value outside the Integer range throws
                ' OverflowException.
                m_TransactionMode = CType(Reader.GetValue(Reader.GetOrdinal("TransactionMode")), Integer)
            End If
        Catch ex As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
        Try
            If Reader.IsDBNull(Reader.GetOrdinal("FileId")) = False Then
                m_FileId = CType(Reader.GetValue(Reader.GetOrdinal("FileId")), Integer)
            End If
        Catch ex As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
        Try
            If Reader.IsDBNull(Reader.GetOrdinal("Status")) = False Then
                m_Status = CType(Reader.GetValue(Reader.GetOrdinal("Status")), Integer)
            End If
        Catch ex As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
        Try
            If Reader.IsDBNull(Reader.GetOrdinal("Remarks")) = False Then
                ' On success the method returns with the reader still open. Only the failure paths
                ' close it, so after a good load the caller is still responsible for closing it.
                m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If
        Catch ex As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
