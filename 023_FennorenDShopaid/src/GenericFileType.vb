' Maps one row of the FileTypes table, an Integer FileType and eight string columns, onto an
' abstract wrapper that derived classes build from a connection, an optional transaction and, for
' an existing row, a condition. SetFieldValuesToFieldMembers fills the backing members from a
' reader positioned on a row. The public properties read those members back or, when assigned,
' record the change in DirtyFields and AssignmentParams, keyed by column name and "@param_" name.
' Each accessor throws NoCurrentFileTypeException while IsAffected is True. A setter throws
' ExpressionFoundException when ExpressionParams already holds that column's parameter.
Imports System

''' <summary>
'''   Base class for an abstraction of the FileTypes table.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericFileType
    Inherits Fennoren.GenericWrapper
    
    '''   Backing store for the FileType property.
    Dim m_FileType As Integer
    '''   Backing store for the FileName property.
    Dim m_FileName As String
    '''   Backing store for the SourceApplication property.
    Dim m_SourceApplication As String
    '''   Backing store for the SourcePathKey property.
    Dim m_SourcePathKey As String
    '''   Backing store for the SourceFolder property.
    Dim m_SourceFolder As String
    '''   Backing store for the DestinationApplication property.
    Dim m_DestinationApplication As String
    '''   Backing store for the DestinationPathKey property.
    Dim m_DestinationPathKey As String
    '''   Backing store for the DestinationFolder property.
    Dim m_DestinationFolder As String
    '''   Backing store for the FTPFolderName property.
    Dim m_FTPFolderName As String

    '''   Create a new instance of a GenericFileType with the Connection and Transaction information
    '''   necessary to locate and manipulate a record in the database.
    '''   The FileTypes will be referenced in the FROM clause of the SQL statement
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' The table name is set after MyBase.New returns; it is also the name the missing-column
        ' message below reports.
        MyBase.New(Connection, Transaction)
        Table = "FileTypes"
    End Sub


    '''   Create a new instance of a GenericFileType using a Condition, Connection and Transaction.
    '''   The condition is used to find the existing record which will be the basis for the
    '''   GenericFileType.  The FileTypes will be referenced in the FROM clause of the SQL statement
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' IsLockRequired defaults to False and is handed to the base unchanged; this class reads
        ' no lock state itself.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "FileTypes"
    End Sub


    ''' <summary>
    ''' Looks up all nine columns by name, so the query feeding the reader may order them freely but
    ''' must include each one. Null columns are skipped. A string member then keeps Nothing on a
    ''' fresh instance, or its earlier value when the same instance is loaded again.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' FileType is the only numeric column here. CInt rounds a fractional value such as 2.5
            ' to 2 and throws OverflowException beyond the Int32 range.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FileType")) Then m_FileType = CInt(Reader.GetValue(Reader.GetOrdinal("FileType")))
            ' The string columns use CStr on the raw value, so a column that returns the number 42
            ' arrives as the text "42" instead of failing.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FileName")) Then m_FileName = CStr(Reader.GetValue(Reader.GetOrdinal("FileName")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SourceApplication")) Then m_SourceApplication = CStr(Reader.GetValue(Reader.GetOrdinal("SourceApplication")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SourcePathKey")) Then m_SourcePathKey = CStr(Reader.GetValue(Reader.GetOrdinal("SourcePathKey")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SourceFolder")) Then m_SourceFolder = CStr(Reader.GetValue(Reader.GetOrdinal("SourceFolder")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DestinationApplication")) Then m_DestinationApplication = CStr(Reader.GetValue(Reader.GetOrdinal("DestinationApplication")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DestinationPathKey")) Then m_DestinationPathKey = CStr(Reader.GetValue(Reader.GetOrdinal("DestinationPathKey")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DestinationFolder")) Then m_DestinationFolder = CStr(Reader.GetValue(Reader.GetOrdinal("DestinationFolder")))
            ' This is the last read. A failure here leaves the first eight members already updated
            ' from this row.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FTPFolderName")) Then m_FTPFolderName = CStr(Reader.GetValue(Reader.GetOrdinal("FTPFolderName")))
        Catch ex As System.IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' FileType is the only Integer property; like the others, it throws on read or write while
    ''' IsAffected is True.
    ''' </summary>
    Public Property [FileType]() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_FileType
            Else
                Throw New Fennoren.DShopaid.NoCurrentFileTypeException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' A column already bound to an expression parameter cannot also receive a plain
                ' value, so the setter stops before changing the member or either dictionary.
                If Me.ExpressionParams.ContainsKey("@param_FileType") Then
                    Throw New Fennoren.ExpressionFoundException("FileType")
                End If
                m_FileType = Value
                Me.DirtyFields("FileType") = "FileType"
                Me.AssignmentParams("@param_FileType") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFileTypeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' If the FileName column was null on a fresh instance, this getter returns Nothing.
    ''' </summary>
    Public Property [FileName]() As String
        Get
            If Not Me.IsAffected Then
                Return m_FileName
            Else
                Throw New Fennoren.DShopaid.NoCurrentFileTypeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FileName") Then
                    Throw New Fennoren.ExpressionFoundException("FileName")
                End If
                ' The member and the two tracking entries change together. Assigning FileName
                ' twice reuses the same "FileName" and "@param_FileName" keys, so the last value
                ' is what AssignmentParams holds.
                m_FileName = Value
                Me.DirtyFields("FileName") = "FileName"
                Me.AssignmentParams("@param_FileName") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFileTypeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SourceApplication is stored as free text. Nothing here checks it against
    ''' DestinationApplication or any list of names.
    ''' </summary>
    Public Property [SourceApplication]() As String
        Get
            If Not Me.IsAffected Then
                Return m_SourceApplication
            Else
                Throw New Fennoren.DShopaid.NoCurrentFileTypeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SourceApplication") Then
                    Throw New Fennoren.ExpressionFoundException("SourceApplication")
                End If
                m_SourceApplication = Value
                Me.DirtyFields("SourceApplication") = "SourceApplication"
                Me.AssignmentParams("@param_SourceApplication") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFileTypeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The path-key strings are held as given. This class does not resolve them into paths.
    ''' </summary>
    Public Property [SourcePathKey]() As String
        Get
            If Not Me.IsAffected Then
                Return m_SourcePathKey
            Else
                Throw New Fennoren.DShopaid.NoCurrentFileTypeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SourcePathKey") Then
                    Throw New Fennoren.ExpressionFoundException("SourcePathKey")
                End If
                m_SourcePathKey = Value
                Me.DirtyFields("SourcePathKey") = "SourcePathKey"
                Me.AssignmentParams("@param_SourcePathKey") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFileTypeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Folder strings are stored verbatim: no separator is added, no path is validated, and nothing
    ''' is created on disk.
    ''' </summary>
    Public Property [SourceFolder]() As String
        Get
            If Not Me.IsAffected Then
                Return m_SourceFolder
            Else
                Throw New Fennoren.DShopaid.NoCurrentFileTypeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SourceFolder") Then
                    Throw New Fennoren.ExpressionFoundException("SourceFolder")
                End If
                m_SourceFolder = Value
                Me.DirtyFields("SourceFolder") = "SourceFolder"
                Me.AssignmentParams("@param_SourceFolder") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFileTypeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DestinationApplication mirrors SourceApplication, with its own parameter key and the same
    ''' IsAffected guard.
    ''' </summary>
    Public Property [DestinationApplication]() As String
        Get
            If Not Me.IsAffected Then
                Return m_DestinationApplication
            Else
                Throw New Fennoren.DShopaid.NoCurrentFileTypeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DestinationApplication") Then
                    Throw New Fennoren.ExpressionFoundException("DestinationApplication")
                End If
                m_DestinationApplication = Value
                Me.DirtyFields("DestinationApplication") = "DestinationApplication"
                Me.AssignmentParams("@param_DestinationApplication") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFileTypeException
            End If
        End Set
    End Property

    Public Property [DestinationPathKey]() As String
        Get
            If Not Me.IsAffected Then
                Return m_DestinationPathKey
            Else
                Throw New Fennoren.DShopaid.NoCurrentFileTypeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DestinationPathKey") Then
                    Throw New Fennoren.ExpressionFoundException("DestinationPathKey")
                End If
                m_DestinationPathKey = Value
                Me.DirtyFields("DestinationPathKey") = "DestinationPathKey"
                Me.AssignmentParams("@param_DestinationPathKey") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFileTypeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' As with SourceFolder, the value is kept verbatim and only recorded for the later write.
    ''' </summary>
    Public Property [DestinationFolder]() As String
        Get
            If Not Me.IsAffected Then
                Return m_DestinationFolder
            Else
                Throw New Fennoren.DShopaid.NoCurrentFileTypeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DestinationFolder") Then
                    Throw New Fennoren.ExpressionFoundException("DestinationFolder")
                End If
                m_DestinationFolder = Value
                Me.DirtyFields("DestinationFolder") = "DestinationFolder"
                Me.AssignmentParams("@param_DestinationFolder") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFileTypeException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FTPFolderName is a plain string with no format check. An assignment replaces the loaded
    ''' value and marks the column dirty, even when the new text equals the old.
    ''' </summary>
    Public Property [FTPFolderName]() As String
        Get
            If Not Me.IsAffected Then
                Return m_FTPFolderName
            Else
                Throw New Fennoren.DShopaid.NoCurrentFileTypeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FTPFolderName") Then
                    Throw New Fennoren.ExpressionFoundException("FTPFolderName")
                End If
                m_FTPFolderName = Value
                Me.DirtyFields("FTPFolderName") = "FTPFolderName"
                Me.AssignmentParams("@param_FTPFolderName") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFileTypeException
            End If
        End Set
    End Property

End Class 'GenericFileType
