' Maps one row of the FAVoucherHeader table onto a serializable object built on GenericWrapper,
' holding each column in a private field behind a property of the same name. Each setter first
' checks IsAffected, then checks that no expression parameter exists for that column. Only then
' does it store the value, mark the column in DirtyFields and record the value in AssignmentParams
' under "@param_" plus the column name. Values read from the database go through
' SetFieldValuesToFieldMembers, which writes the fields directly. The two protected constructors
' pass connection details to GenericWrapper and then name the table.
Imports System.Data.Common
Imports Fennoren

''' <summary>
''' MustInherit with only protected constructors, so a derived class must be created to get an
''' instance. It relies on members inherited from GenericWrapper: IsAffected, ExpressionParams,
''' DirtyFields, AssignmentParams and Table.
''' </summary>
<Serializable()>Public MustInherit Class GenericFAVoucherHeader : Inherits GenericWrapper


#Region "    Private Fields"
    ''' <summary>
    ''' Until a value is loaded or assigned, the fields hold their type defaults: Date.MinValue for
    ''' the Date fields, 0 for the Integer and Double fields, and Nothing for the String fields.
    ''' </summary>
    Private m_VoucherDate As Date
    Private m_VoucherID As Integer
    Private m_VoucherNumber As String
    Private m_TransactionNumber As Integer
    ''' <summary>
    ''' VoucherTime is kept in its own Date field and column, separate from VoucherDate, and is read
    ''' and written on its own.
    ''' </summary>
    Private m_VoucherTime As Date
    Private m_VoucherAmount As Double
    Private m_CreatedUser As String
    Private m_ModifiedDate As Date
    Private m_ModifiedTime As Date
    Private m_ModifiedUser As String
    Private m_Narration As String
    Private m_DeletedDate As Date
    Private m_DeletedTime As Date
    Private m_DeletedUser As String
    Private m_TransactionValidity As Integer
#End Region

#Region "    Public Properties"

    ''' <summary>
    ''' The getter returns the field only while IsAffected is False and otherwise throws. The setter
    ''' follows the same order for every property in this class. The IsAffected check comes first,
    ''' then the expression conflict check, and only after both succeed are the field, DirtyFields
    ''' and AssignmentParams changed. A throw at either check leaves all three untouched.
    ''' </summary>
    Public Property VoucherDate As Date
        Get
            If Not IsAffected Then
                Return m_VoucherDate
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                ' A column may be set either by a plain value or by an entry in ExpressionParams,
                ' but not both. If "@param_VoucherDate" was already registered as an expression,
                ' this assignment is refused with ExpressionFoundException.
                If ExpressionParams.ContainsKey("@param_VoucherDate") Then
                    Throw New ExpressionFoundException("VoucherDate")
                End If
                m_VoucherDate = Value
                ' The entry is written by key, so setting the same property several times keeps
                ' one entry per column. For example, setting VoucherAmount to 10 and then to 25
                ' leaves one "VoucherAmount" entry and AssignmentParams("@param_VoucherAmount")
                ' equal to 25.
                DirtyFields("VoucherDate") = "VoucherDate"
                AssignmentParams("@param_VoucherDate") = Value
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Set
    End Property

    Public Property VoucherID As Integer
        Get
            If Not IsAffected Then
                Return m_VoucherID
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VoucherID") Then
                    Throw New ExpressionFoundException("VoucherID")
                End If
                m_VoucherID = Value
                DirtyFields("VoucherID") = "VoucherID"
                AssignmentParams("@param_VoucherID") = Value
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Set
    End Property

    Public Property VoucherNumber As String
        Get
            If Not IsAffected Then
                Return m_VoucherNumber
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VoucherNumber") Then
                    Throw New ExpressionFoundException("VoucherNumber")
                End If
                m_VoucherNumber = Value
                DirtyFields("VoucherNumber") = "VoucherNumber"
                AssignmentParams("@param_VoucherNumber") = Value
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransactionNumber is an Integer both here and when loaded, where the reader value goes
    ''' through CInt.
    ''' </summary>
    Public Property TransactionNumber As Integer
        Get
            If Not IsAffected Then
                Return m_TransactionNumber
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionNumber") Then
                    Throw New ExpressionFoundException("TransactionNumber")
                End If
                m_TransactionNumber = Value
                DirtyFields("TransactionNumber") = "TransactionNumber"
                AssignmentParams("@param_TransactionNumber") = Value
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Set
    End Property

    Public Property VoucherTime As Date
        Get
            If Not IsAffected Then
                Return m_VoucherTime
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VoucherTime") Then
                    Throw New ExpressionFoundException("VoucherTime")
                End If
                m_VoucherTime = Value
                DirtyFields("VoucherTime") = "VoucherTime"
                AssignmentParams("@param_VoucherTime") = Value
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as a Double. The loader converts the column with CDbl, so the stored value is whatever
    ''' that conversion gives for the database type.
    ''' </summary>
    Public Property VoucherAmount As Double
        Get
            If Not IsAffected Then
                Return m_VoucherAmount
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VoucherAmount") Then
                    Throw New ExpressionFoundException("VoucherAmount")
                End If
                m_VoucherAmount = Value
                DirtyFields("VoucherAmount") = "VoucherAmount"
                AssignmentParams("@param_VoucherAmount") = Value
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Set
    End Property

    Public Property CreatedUser As String
        Get
            If Not IsAffected Then
                Return m_CreatedUser
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedUser") Then
                    Throw New ExpressionFoundException("CreatedUser")
                End If
                m_CreatedUser = Value
                DirtyFields("CreatedUser") = "CreatedUser"
                AssignmentParams("@param_CreatedUser") = Value
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Set
    End Property

    Public Property ModifiedDate As Date
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Set
    End Property

    Public Property ModifiedTime As Date
        Get
            If Not IsAffected Then
                Return m_ModifiedTime
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedTime") Then
                    Throw New ExpressionFoundException("ModifiedTime")
                End If
                m_ModifiedTime = Value
                DirtyFields("ModifiedTime") = "ModifiedTime"
                AssignmentParams("@param_ModifiedTime") = Value
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Set
    End Property

    Public Property ModifiedUser As String
        Get
            If Not IsAffected Then
                Return m_ModifiedUser
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedUser") Then
                    Throw New ExpressionFoundException("ModifiedUser")
                End If
                m_ModifiedUser = Value
                DirtyFields("ModifiedUser") = "ModifiedUser"
                AssignmentParams("@param_ModifiedUser") = Value
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Narration is a free-text String. A database NULL never reaches this field through the
    ''' loader, and the field stays Nothing unless a value is assigned.
    ''' </summary>
    Public Property Narration As String
        Get
            If Not IsAffected Then
                Return m_Narration
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Narration") Then
                    Throw New ExpressionFoundException("Narration")
                End If
                m_Narration = Value
                DirtyFields("Narration") = "Narration"
                AssignmentParams("@param_Narration") = Value
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Set
    End Property

    Public Property DeletedDate As Date
        Get
            If Not IsAffected Then
                Return m_DeletedDate
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeletedDate") Then
                    Throw New ExpressionFoundException("DeletedDate")
                End If
                m_DeletedDate = Value
                DirtyFields("DeletedDate") = "DeletedDate"
                AssignmentParams("@param_DeletedDate") = Value
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Set
    End Property

    Public Property DeletedTime As Date
        Get
            If Not IsAffected Then
                Return m_DeletedTime
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeletedTime") Then
                    Throw New ExpressionFoundException("DeletedTime")
                End If
                m_DeletedTime = Value
                DirtyFields("DeletedTime") = "DeletedTime"
                AssignmentParams("@param_DeletedTime") = Value
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Set
    End Property

    Public Property DeletedUser As String
        Get
            If Not IsAffected Then
                Return m_DeletedUser
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeletedUser") Then
                    Throw New ExpressionFoundException("DeletedUser")
                End If
                m_DeletedUser = Value
                DirtyFields("DeletedUser") = "DeletedUser"
                AssignmentParams("@param_DeletedUser") = Value
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Set
    End Property

    Public Property TransactionValidity As Integer
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                End If
                m_TransactionValidity = Value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentFAVoucherHeaderException
            End If
        End Set
    End Property

#End Region

#Region "    Constructors"

    ''' <summary>
    ''' Used for rows that do not yet exist: only the connection and an optional transaction are
    ''' passed on. MyBase.New runs first, so Table holds "FAVoucherHeader" only after the base
    ''' constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        'Constructor used for new rows.
        MyBase.New(Connection, Transaction)
        Table = "FAVoucherHeader"
    End Sub

    ''' <summary>
    ''' Used for existing rows. The Condition text, the connection, the optional transaction and the
    ''' lock flag (default False) are passed unchanged to GenericWrapper. As with the other
    ''' constructor, Table is assigned only after the base constructor finishes.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        'Constructor used for existing rows.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "FAVoucherHeader"
    End Sub

#End Region

#Region "    Methods"

    ''' <summary>
    ''' Copies the current row of Reader into the private fields. The caller must have moved the
    ''' reader onto a row first. The fields are written directly, so IsAffected and ExpressionParams
    ''' are not checked, and DirtyFields and AssignmentParams are not changed: loaded values are not
    ''' treated as pending assignments. The method is Overridable, so a derived class can replace or
    ''' extend the loading.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is found by name through GetOrdinal, so the column order in the query
            ' does not matter. A NULL column is skipped and the field keeps its earlier value, for
            ' example Date.MinValue on a fresh object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherDate")) Then
                ' CDate, and CInt, CDbl and CStr below, convert the raw value. A value that cannot
                ' be converted raises an exception that the general Catch handles.
                m_VoucherDate = CDate(Reader.GetValue(Reader.GetOrdinal("VoucherDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherID")) Then
                m_VoucherID = CInt(Reader.GetValue(Reader.GetOrdinal("VoucherID")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherNumber")) Then
                m_VoucherNumber = CStr(Reader.GetValue(Reader.GetOrdinal("VoucherNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionNumber")) Then
                m_TransactionNumber = CInt(Reader.GetValue(Reader.GetOrdinal("TransactionNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherTime")) Then
                m_VoucherTime = CDate(Reader.GetValue(Reader.GetOrdinal("VoucherTime")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherAmount")) Then
                m_VoucherAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("VoucherAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedUser")) Then
                m_CreatedUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedTime")) Then
                m_ModifiedTime = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedTime")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedUser")) Then
                m_ModifiedUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Narration")) Then
                m_Narration = CStr(Reader.GetValue(Reader.GetOrdinal("Narration")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeletedDate")) Then
                m_DeletedDate = CDate(Reader.GetValue(Reader.GetOrdinal("DeletedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeletedTime")) Then
                m_DeletedTime = CDate(Reader.GetValue(Reader.GetOrdinal("DeletedTime")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeletedUser")) Then
                m_DeletedUser = CStr(Reader.GetValue(Reader.GetOrdinal("DeletedUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                ' Columns are read in the same order as the fields are declared. If any read fails
                ' part-way, the fields already assigned above keep their new values.
                m_TransactionValidity = CInt(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            End If
        Catch ex As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException when the named column is not in the
            ' result set. The reader is closed before the new exception is raised, so it is not
            ' left open. The message joins ex.Message with the Table value, for example ending in
            ' "does not exist in table FAVoucherHeader".
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a conversion error, also closes the reader before the
            ' exception is passed on to the caller.
            Reader.Close()
            Throw ex
        End Try
    End Sub

#End Region

End Class
