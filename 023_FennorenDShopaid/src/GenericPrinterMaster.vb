' Maps one row of the PrinterMaster table onto typed members for a concrete subclass of
' GenericWrapper. The constructors pass the connection, optional transaction, condition and lock
' flag to the base class and then fix the table name. SetFieldValuesToFieldMembers copies a data
' reader row into the private members, and the public properties read and write those members.
' Each setter also records its column in the base class collections DirtyFields and
' AssignmentParams, under an "@param_" key. Every property access, read or write, throws
' NoCurrentPrinterMasterException while IsAffected is True.
Option Explicit On
Option Strict On

Imports System
Imports System.Exception
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.Win.ShopaidExceptions

''' <summary>
''' MustInherit, so only a derived class can be created; beyond the table name, the column list and
''' the row-to-member copy, all behaviour comes from GenericWrapper or the subclass.
''' </summary>
<Serializable()> Public MustInherit Class GenericPrinterMaster
  Inherits GenericWrapper

  ''' <summary>
  ''' MyBase.New runs first, so Table does not yet hold "PrinterMaster" while the base constructor
  ''' executes; it is assigned only once that call returns.
  ''' </summary>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    'Set TableName for the child  table
      Table = "PrinterMaster"
  End Sub

  ''' <summary>
  ''' Condition, Transaction and IsLockRequired go to the base class unchanged; as with the other
  ''' constructor, Table is set only after MyBase.New has finished.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired )
    'Set TableName for the child table
    Table = "PrinterMaster"
  End Sub

#Region " Fields "

  ''' <summary>
  ''' Every property in this region follows the same pattern. The getter returns the member as last
  ''' loaded or set, without touching the database. Both accessors throw when IsAffected is True.
  ''' </summary>
  Public Property DocumentId() As Int32
    Get
      If Not (IsAffected) Then
        Return m_DocumentId
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Get

    Set(ByVal Value As Int32)
      ' The IsAffected guard comes first, so an affected object rejects writes before the
      ' expression check is reached.
      If Not (IsAffected) Then
        ' A column that already has an expression parameter cannot also take a plain value; the
        ' check runs before the member changes, so a rejected set leaves the object as it was.
        If ExpressionParams.ContainsKey("@param_DocumentId") Then
          Throw New ExpressionFoundException("DocumentId")
        End If
        m_DocumentId = Value
        ' Both keys are fixed strings. Setting DocumentId to 5 and then to 7 leaves one
        ' DirtyFields entry and the value 7 under "@param_DocumentId".
        DirtyFields("DocumentId") = "DocumentId"
        AssignmentParams("@param_DocumentId") = Value
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Set
  End Property

  ''' <summary>
  ''' The string properties accept Nothing or an empty string without any check; the value is stored
  ''' and queued exactly as given.
  ''' </summary>
  Public Property SeriesName() As String
    Get
      If Not (IsAffected) Then
        Return m_SeriesName
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Get

    Set(ByVal Value As String)
      If Not (IsAffected) Then
        If ExpressionParams.ContainsKey("@param_SeriesName") Then
          Throw New ExpressionFoundException("SeriesName")
        End If
        m_SeriesName = Value
        DirtyFields("SeriesName") = "SeriesName"
        AssignmentParams("@param_SeriesName") = Value
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Set
  End Property

  Public Property SystemName() As String
    Get
      If Not (IsAffected) Then
        Return m_SystemName
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Get

    Set(ByVal Value As String)
      If Not (IsAffected) Then
        If ExpressionParams.ContainsKey("@param_SystemName") Then
          Throw New ExpressionFoundException("SystemName")
        End If
        m_SystemName = Value
        DirtyFields("SystemName") = "SystemName"
        AssignmentParams("@param_SystemName") = Value
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Set
  End Property

  Public Property PrinterName() As String
    Get
      If Not (IsAffected) Then
        Return m_PrinterName
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Get

    Set(ByVal Value As String)
      If Not (IsAffected) Then
        If ExpressionParams.ContainsKey("@param_PrinterName") Then
          Throw New ExpressionFoundException("PrinterName")
        End If
        m_PrinterName = Value
        DirtyFields("PrinterName") = "PrinterName"
        AssignmentParams("@param_PrinterName") = Value
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Nothing in this class fills LastModifiedUser or LastModifiedDate on its own; they change only
  ''' through these setters or through a loaded row.
  ''' </summary>
  Public Property LastModifiedUser() As String
    Get
      If Not (IsAffected) Then
        Return m_LastModifiedUser
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Get

    Set(ByVal Value As String)
      If Not (IsAffected) Then
        If ExpressionParams.ContainsKey("@param_LastModifiedUser") Then
          Throw New ExpressionFoundException("LastModifiedUser")
        End If
        m_LastModifiedUser = Value
        DirtyFields("LastModifiedUser") = "LastModifiedUser"
        AssignmentParams("@param_LastModifiedUser") = Value
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Set
  End Property

  ''' <summary>
  ''' On a fresh object that was never loaded, or whose column was NULL, this returns the Date
  ''' default, midnight of 1 January 0001.
  ''' </summary>
  Public Property LastModifiedDate() As Date
    Get
      If Not (IsAffected) Then
        Return m_LastModifiedDate
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Get

    Set(ByVal Value As Date)
      If Not (IsAffected) Then
        If ExpressionParams.ContainsKey("@param_LastModifiedDate") Then
          Throw New ExpressionFoundException("LastModifiedDate")
        End If
        m_LastModifiedDate = Value
        DirtyFields("LastModifiedDate") = "LastModifiedDate"
        AssignmentParams("@param_LastModifiedDate") = Value
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Set
  End Property

  ''' <summary>
  ''' The three Boolean flags default to False when they were never set and no non-NULL value was
  ''' read for them.
  ''' </summary>
  Public Property IsPrintAllowed() As Boolean
    Get
      If Not (IsAffected) Then
        Return m_IsPrintAllowed
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Get

    Set(ByVal Value As Boolean)
      If Not (IsAffected) Then
        If ExpressionParams.ContainsKey("@param_IsPrintAllowed") Then
          Throw New ExpressionFoundException("IsPrintAllowed")
        End If
        m_IsPrintAllowed = Value
        DirtyFields("IsPrintAllowed") = "IsPrintAllowed"
        AssignmentParams("@param_IsPrintAllowed") = Value
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Set
  End Property

  Public Property IsPreviewAllowed() As Boolean
    Get
      If Not (IsAffected) Then
        Return m_IsPreviewAllowed
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Get

    Set(ByVal Value As Boolean)
      If Not (IsAffected) Then
        If ExpressionParams.ContainsKey("@param_IsPreviewAllowed") Then
          Throw New ExpressionFoundException("IsPreviewAllowed")
        End If
        m_IsPreviewAllowed = Value
        DirtyFields("IsPreviewAllowed") = "IsPreviewAllowed"
        AssignmentParams("@param_IsPreviewAllowed") = Value
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Set
  End Property

  Public Property IsPromptAllowed() As Boolean
    Get
      If Not (IsAffected) Then
        Return m_IsPromptAllowed
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Get

    Set(ByVal Value As Boolean)
      If Not (IsAffected) Then
        If ExpressionParams.ContainsKey("@param_IsPromptAllowed") Then
          Throw New ExpressionFoundException("IsPromptAllowed")
        End If
        m_IsPromptAllowed = Value
        DirtyFields("IsPromptAllowed") = "IsPromptAllowed"
        AssignmentParams("@param_IsPromptAllowed") = Value
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Set
  End Property

  ''' <summary>
  ''' The Byte properties hold 0 to 255; the setters do no range or meaning check beyond the type
  ''' itself.
  ''' </summary>
  Public Property PrintOption() As Byte
    Get
      If Not (IsAffected) Then
        Return m_PrintOption
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Get

    Set(ByVal Value As Byte)
      If Not (IsAffected) Then
        If ExpressionParams.ContainsKey("@param_PrintOption") Then
          Throw New ExpressionFoundException("PrintOption")
        End If
        m_PrintOption = Value
        DirtyFields("PrintOption") = "PrintOption"
        AssignmentParams("@param_PrintOption") = Value
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Set
  End Property

  ''' <summary>
  ''' A separate printer name and print option for copies, stored and queued independently of
  ''' PrinterName and PrintOption.
  ''' </summary>
  Public Property CopiesPrinterName() As String
    Get
      If Not (IsAffected) Then
        Return m_CopiesPrinterName
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Get

    Set(ByVal Value As String)
      If Not (IsAffected) Then
        If ExpressionParams.ContainsKey("@param_CopiesPrinterName") Then
          Throw New ExpressionFoundException("CopiesPrinterName")
        End If
        m_CopiesPrinterName = Value
        DirtyFields("CopiesPrinterName") = "CopiesPrinterName"
        AssignmentParams("@param_CopiesPrinterName") = Value
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Set
  End Property

  Public Property CopiesPrintOption() As Byte
    Get
      If Not (IsAffected) Then
        Return m_CopiesPrintOption
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Get

    Set(ByVal Value As Byte)
      If Not (IsAffected) Then
        If ExpressionParams.ContainsKey("@param_CopiesPrintOption") Then
          Throw New ExpressionFoundException("CopiesPrintOption")
        End If
        m_CopiesPrintOption = Value
        DirtyFields("CopiesPrintOption") = "CopiesPrintOption"
        AssignmentParams("@param_CopiesPrintOption") = Value
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Set
  End Property

  Public Property PrintMode() As Byte
    Get
      If Not (IsAffected) Then
        Return m_PrintMode
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Get

    Set(ByVal Value As Byte)
      If Not (IsAffected) Then
        If ExpressionParams.ContainsKey("@param_PrintMode") Then
          Throw New ExpressionFoundException("PrintMode")
        End If
        m_PrintMode = Value
        DirtyFields("PrintMode") = "PrintMode"
        AssignmentParams("@param_PrintMode") = Value
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Set
  End Property

  ''' <summary>
  ''' FormatName and FormatType are set independently; nothing here checks that the two agree.
  ''' </summary>
  Public Property FormatName() As String
    Get
      If Not (IsAffected) Then
        Return m_FormatName
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Get

    Set(ByVal Value As String)
      If Not (IsAffected) Then
        If ExpressionParams.ContainsKey("@param_FormatName") Then
          Throw New ExpressionFoundException("FormatName")
        End If
        m_FormatName = Value
        DirtyFields("FormatName") = "FormatName"
        AssignmentParams("@param_FormatName") = Value
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Set
  End Property

  Public Property FormatType() As Byte
    Get
      If Not (IsAffected) Then
        Return m_FormatType
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Get

    Set(ByVal Value As Byte)
      If Not (IsAffected) Then
        If ExpressionParams.ContainsKey("@param_FormatType") Then
          Throw New ExpressionFoundException("FormatType")
        End If
        m_FormatType = Value
        DirtyFields("FormatType") = "FormatType"
        AssignmentParams("@param_FormatType") = Value
      Else
        Throw (New NoCurrentPrinterMasterException)
      End If
    End Set
  End Property

#End Region

  ''' <summary>
  ''' Copies the reader's current row into the members by column name, so the column order of the
  ''' query does not matter. Every column listed must be present. The reader must already be
  ''' positioned on a row.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    Try
      ' A NULL column skips the assignment, and the member keeps whatever it held before. A reused
      ' object therefore keeps stale values for NULL columns, while a fresh one keeps the type
      ' default. These direct member writes do not touch DirtyFields or AssignmentParams.
      If Not (Reader.IsDBNull(Reader.GetOrdinal("DocumentId"))) Then m_DocumentId = CType(Reader.GetValue(Reader.GetOrdinal("DocumentId")), Int32)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("SeriesName"))) Then m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("SystemName"))) Then m_SystemName = CType(Reader.GetValue(Reader.GetOrdinal("SystemName")), String)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("PrinterName"))) Then m_PrinterName = CType(Reader.GetValue(Reader.GetOrdinal("PrinterName")), String)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser"))) Then m_LastModifiedUser = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedUser")), String)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate"))) Then m_LastModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedDate")), Date)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("IsPrintAllowed"))) Then m_IsPrintAllowed = CType(Reader.GetValue(Reader.GetOrdinal("IsPrintAllowed")), Boolean)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("IsPreviewAllowed"))) Then m_IsPreviewAllowed = CType(Reader.GetValue(Reader.GetOrdinal("IsPreviewAllowed")), Boolean)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("IsPromptAllowed"))) Then m_IsPromptAllowed = CType(Reader.GetValue(Reader.GetOrdinal("IsPromptAllowed")), Boolean)
      ' CType to Byte throws OverflowException when the stored number is outside 0 to 255, for
      ' example 300. That exception falls to the general handler below.
      If Not (Reader.IsDBNull(Reader.GetOrdinal("PrintOption"))) Then m_PrintOption = CType(Reader.GetValue(Reader.GetOrdinal("PrintOption")), Byte)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("CopiesPrinterName"))) Then m_CopiesPrinterName = CType(Reader.GetValue(Reader.GetOrdinal("CopiesPrinterName")), String)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("CopiesPrintOption"))) Then m_CopiesPrintOption = CType(Reader.GetValue(Reader.GetOrdinal("CopiesPrintOption")), Byte)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("PrintMode"))) Then m_PrintMode = CType(Reader.GetValue(Reader.GetOrdinal("PrintMode")), Byte)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("FormatName"))) Then m_FormatName = CType(Reader.GetValue(Reader.GetOrdinal("FormatName")), String)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("FormatType"))) Then m_FormatType = CType(Reader.GetValue(Reader.GetOrdinal("FormatType")), Byte)
    Catch ioore As IndexOutOfRangeException
      ' GetOrdinal raises IndexOutOfRangeException when a named column is missing from the result.
      ' The reader is closed before rethrowing, so the caller must not read further from it.
      Reader.Close()
      ' The exception's own message is placed into the text together with the table name, so the
      ' error names the table whose query lacked the column.
      Throw New ApplicationException("The Field " & ioore.Message & " does not exist in table " & Table)
    Catch e As Exception
      ' Any other failure, such as a cast or overflow, also closes the reader before the exception
      ' is passed on unchanged.
      Reader.Close()
      Throw e
    End Try
  End Sub

#Region " Declarations "

    ''' <summary>
    ''' These members are filled only by SetFieldValuesToFieldMembers and by the property setters;
    ''' the getters return them directly.
    ''' </summary>
    Private m_DocumentId As Int32
    Private m_SeriesName As String
    Private m_SystemName As String
    Private m_PrinterName As String
    Private m_LastModifiedUser As String
    Private m_LastModifiedDate As Date
    Private m_IsPrintAllowed As Boolean
    Private m_IsPreviewAllowed As Boolean
    Private m_IsPromptAllowed As Boolean
    Private m_PrintOption As Byte
    Private m_CopiesPrinterName As String
    Private m_CopiesPrintOption As Byte
    Private m_PrintMode As Byte
    Private m_FormatName As String
    Private m_FormatType As Byte
#End Region


End Class
