' Holds one row of the FileTypes table as nine typed fields and tracks which of them the caller
' has changed. Each property is readable and writable only while IsAffected is false; otherwise
' both get and set throw NoCurrentFileTypeException. A set stores the value, marks the column in
' DirtyFields and puts the value in AssignmentParams under "@param_" plus the column name.
' SetFieldValuesToFieldMembers fills the fields straight from an IDataReader row and bypasses that
' tracking, so loaded values are not marked dirty.
Imports Fennoren.DBAid

''' <summary><para>The generic for class <see cref="FileType"/>.
'''  </para></summary>
<Serializable()> _
Public MustInherit Class GenericFileType : Inherits GenericWrapper

  ''' <summary>
  ''' Backing fields, one per FileTypes column. They are written only by the property setters and by
  ''' SetFieldValuesToFieldMembers, and keep their default (0 or Nothing) until one of those runs.
  ''' </summary>
  Private m_FileType As Int32
  Private m_FileName As String
  Private m_SourceApplication As String
  Private m_SourcePathKey As String
  Private m_SourceFolder As String
  Private m_DestinationApplication As String
  Private m_DestinationPathKey As String
  Private m_DestinationFolder As String
  Private m_FTPFolderName As String

  ''' <summary>
  ''' Every property below repeats this pattern with its own column name, so a new column needs a
  ''' field, a property of the same shape and a line in SetFieldValuesToFieldMembers.
  ''' </summary>
  Public Property FileType() As Int32
    Get
      ' The IsAffected check comes first, so even a read fails with NoCurrentFileTypeException
      ' when the base flag is set.
      If Not IsAffected Then
        Return m_FileType
      Else
        Throw New NoCurrentFileTypeException
      End If
    End Get
    Set(ByVal Value As Int32)
      If Not IsAffected Then
        ' A column can have either an expression parameter or a plain assignment, not both. If
        ' "@param_FileType" is already in ExpressionParams, the set throws before any state
        ' changes, so the field, DirtyFields and AssignmentParams stay as they were.
        If ExpressionParams.ContainsKey("@param_FileType") Then Throw New ExpressionFoundException("FileType")
        m_FileType = Value
        ' DirtyFields is keyed by column name with the name as value, so setting the same property
        ' twice leaves one entry rather than two.
        DirtyFields("FileType") = "FileType"
        ' The value is stored under the parameter name, so a later set overwrites it. For example,
        ' setting FileType to 3 and then 5 leaves AssignmentParams("@param_FileType") = 5 with a
        ' single DirtyFields entry.
        AssignmentParams("@param_FileType") = Value
      Else
        Throw New NoCurrentFileTypeException
      End If
    End Set
  End Property

  Public Property FileName() As String
    Get
      If Not IsAffected Then
        Return m_FileName
      Else
        Throw New NoCurrentFileTypeException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_FileName") Then Throw New ExpressionFoundException("FileName")
        m_FileName = Value
        DirtyFields("FileName") = "FileName"
        ' Nothing is stored as given. There is no check for empty or null strings here or in the
        ' other string setters.
        AssignmentParams("@param_FileName") = Value
      Else
        Throw New NoCurrentFileTypeException
      End If
    End Set
  End Property

  Public Property SourceApplication() As String
    Get
      If Not IsAffected Then
        Return m_SourceApplication
      Else
        Throw New NoCurrentFileTypeException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_SourceApplication") Then Throw New ExpressionFoundException("SourceApplication")
        m_SourceApplication = Value
        DirtyFields("SourceApplication") = "SourceApplication"
        AssignmentParams("@param_SourceApplication") = Value
      Else
        Throw New NoCurrentFileTypeException
      End If
    End Set
  End Property

  Public Property SourcePathKey() As String
    Get
      If Not IsAffected Then
        Return m_SourcePathKey
      Else
        Throw New NoCurrentFileTypeException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_SourcePathKey") Then Throw New ExpressionFoundException("SourcePathKey")
        m_SourcePathKey = Value
        DirtyFields("SourcePathKey") = "SourcePathKey"
        AssignmentParams("@param_SourcePathKey") = Value
      Else
        Throw New NoCurrentFileTypeException
      End If
    End Set
  End Property

  Public Property SourceFolder() As String
    Get
      If Not IsAffected Then
        Return m_SourceFolder
      Else
        Throw New NoCurrentFileTypeException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_SourceFolder") Then Throw New ExpressionFoundException("SourceFolder")
        m_SourceFolder = Value
        DirtyFields("SourceFolder") = "SourceFolder"
        AssignmentParams("@param_SourceFolder") = Value
      Else
        Throw New NoCurrentFileTypeException
      End If
    End Set
  End Property

  Public Property DestinationApplication() As String
    Get
      If Not IsAffected Then
        Return m_DestinationApplication
      Else
        Throw New NoCurrentFileTypeException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_DestinationApplication") Then Throw New ExpressionFoundException("DestinationApplication")
        m_DestinationApplication = Value
        DirtyFields("DestinationApplication") = "DestinationApplication"
        AssignmentParams("@param_DestinationApplication") = Value
      Else
        Throw New NoCurrentFileTypeException
      End If
    End Set
  End Property

  Public Property DestinationPathKey() As String
    Get
      If Not IsAffected Then
        Return m_DestinationPathKey
      Else
        Throw New NoCurrentFileTypeException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_DestinationPathKey") Then Throw New ExpressionFoundException("DestinationPathKey")
        m_DestinationPathKey = Value
        DirtyFields("DestinationPathKey") = "DestinationPathKey"
        AssignmentParams("@param_DestinationPathKey") = Value
      Else
        Throw New NoCurrentFileTypeException
      End If
    End Set
  End Property

  Public Property DestinationFolder() As String
    Get
      If Not IsAffected Then
        Return m_DestinationFolder
      Else
        Throw New NoCurrentFileTypeException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_DestinationFolder") Then Throw New ExpressionFoundException("DestinationFolder")
        m_DestinationFolder = Value
        DirtyFields("DestinationFolder") = "DestinationFolder"
        AssignmentParams("@param_DestinationFolder") = Value
      Else
        Throw New NoCurrentFileTypeException
      End If
    End Set
  End Property

  Public Property FTPFolderName() As String
    Get
      If Not IsAffected Then
        Return m_FTPFolderName
      Else
        Throw New NoCurrentFileTypeException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_FTPFolderName") Then Throw New ExpressionFoundException("FTPFolderName")
        m_FTPFolderName = Value
        DirtyFields("FTPFolderName") = "FTPFolderName"
        AssignmentParams("@param_FTPFolderName") = Value
      Else
        Throw New NoCurrentFileTypeException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Table is assigned after the base constructor returns and names FileTypes as the table the base
  ''' class works on.
  ''' </summary>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    Table = "FileTypes"
  End Sub

  ''' <summary>
  ''' Condition, Transaction and IsLockRequired go unchanged to the base constructor, which decides
  ''' how they are used. This class only adds the table name.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Table = "FileTypes"
  End Sub

  ''' <summary>
  ''' Reads columns by name through GetOrdinal, so the reader must return every one of these nine
  ''' columns. A missing column makes GetOrdinal throw and stops the load partway, leaving the
  ''' earlier fields already set.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    Try
      ' A NULL column is skipped, so the field keeps whatever it held before. On a fresh object a
      ' NULL FileType stays 0 and a NULL string column stays Nothing. CType then requires the
      ' stored value to convert to Int32.
      If Not Reader.IsDBNull(Reader.GetOrdinal("FileType")) Then m_FileType = CType(Reader.GetValue(Reader.GetOrdinal("FileType")), Int32)
      If Not Reader.IsDBNull(Reader.GetOrdinal("FileName")) Then m_FileName = CType(Reader.GetValue(Reader.GetOrdinal("FileName")), String)
      If Not Reader.IsDBNull(Reader.GetOrdinal("SourceApplication")) Then m_SourceApplication = CType(Reader.GetValue(Reader.GetOrdinal("SourceApplication")), String)
      If Not Reader.IsDBNull(Reader.GetOrdinal("SourcePathKey")) Then m_SourcePathKey = CType(Reader.GetValue(Reader.GetOrdinal("SourcePathKey")), String)
      If Not Reader.IsDBNull(Reader.GetOrdinal("SourceFolder")) Then m_SourceFolder = CType(Reader.GetValue(Reader.GetOrdinal("SourceFolder")), String)
      If Not Reader.IsDBNull(Reader.GetOrdinal("DestinationApplication")) Then m_DestinationApplication = CType(Reader.GetValue(Reader.GetOrdinal("DestinationApplication")), String)
      If Not Reader.IsDBNull(Reader.GetOrdinal("DestinationPathKey")) Then m_DestinationPathKey = CType(Reader.GetValue(Reader.GetOrdinal("DestinationPathKey")), String)
      If Not Reader.IsDBNull(Reader.GetOrdinal("DestinationFolder")) Then m_DestinationFolder = CType(Reader.GetValue(Reader.GetOrdinal("DestinationFolder")), String)
      ' None of these assignments touch DirtyFields or AssignmentParams, so a freshly loaded
      ' object reports no pending changes.
      If Not Reader.IsDBNull(Reader.GetOrdinal("FTPFolderName")) Then m_FTPFolderName = CType(Reader.GetValue(Reader.GetOrdinal("FTPFolderName")), String)
    Catch ex As Exception
      ' Any failure from the reader or a conversion goes back to the caller. Nothing is logged or
      ' cleaned up here.
      Throw ex
    End Try
  End Sub

End Class
