' Maps one row of the PrinterMaster4users table onto typed members for a concrete subclass of
' GenericWrapper. It carries a UserName column where the PrinterMaster mapping has SystemName. The
' constructors hand connection, optional transaction, condition and lock flag to the base class
' and then set the table name. SetFieldValuesToFieldMembers fills the private members from a data
' reader row, and the properties expose them. Each setter also stores its column in DirtyFields
' and its value in AssignmentParams. Any property access throws
' NoCurrentPrinterMaster4userException while the base class flag IsAffected is True.
Option Explicit On
Option Strict On

Imports System
Imports System.Exception
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.Win.ShopaidExceptions

''' <summary>
''' MustInherit, so it is used only through a derived class; its own work is the column list, the
''' member storage and the copy from a reader.
''' </summary>
<Serializable()> Public MustInherit Class GenericPrinterMaster4user
  Inherits GenericWrapper

  ''' <summary>
  ''' The base constructor runs before Table is assigned, so during MyBase.New the table name is not
  ''' yet "PrinterMaster4users".
  ''' </summary>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    'Set TableName for the child  table
      Table = "PrinterMaster4users"
  End Sub

  ''' <summary>
  ''' The condition string and lock flag pass straight to GenericWrapper; Table is set only after
  ''' the base constructor returns.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired )
    'Set TableName for the child table
    Table = "PrinterMaster4users"
  End Sub

#Region " Fields "

  ''' <summary>
  ''' Each property here uses the same guard. While IsAffected is True, both get and set throw
  ''' NoCurrentPrinterMaster4userException. Otherwise the getter returns the stored member without a
  ''' database call.
  ''' </summary>
  Public Property DocumentId() As Int32
    Get
      If Not (IsAffected) Then
        Return m_DocumentId
      Else
        Throw (New NoCurrentPrinterMaster4userException)
      End If
    End Get

    Set(ByVal Value As Int32)
      ' IsAffected is tested before anything else, so an affected object fails even when no
      ' expression parameter exists.
      If Not (IsAffected) Then
        ' A value cannot be assigned to a column that already has an expression parameter. The
        ' throw happens before the member, DirtyFields or AssignmentParams change.
        If ExpressionParams.ContainsKey("@param_DocumentId") Then
          Throw New ExpressionFoundException("DocumentId")
        End If
        m_DocumentId = Value
        ' Keys are fixed per column, so repeated sets do not pile up. Setting SeriesName to "A"
        ' and then "B" leaves one DirtyFields entry and "B" under "@param_SeriesName".
        DirtyFields("DocumentId") = "DocumentId"
        AssignmentParams("@param_DocumentId") = Value
      Else
        Throw (New NoCurrentPrinterMaster4userException)
      End If
    End Set
  End Property

  Public Property SeriesName() As String
    Get
      If Not (IsAffected) Then
        Return m_SeriesName
      Else
        Throw (New NoCurrentPrinterMaster4userException)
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
        Throw (New NoCurrentPrinterMaster4userException)
      End If
    End Set
  End Property

  ''' <summary>
  ''' UserName takes the place of SystemName in the sibling mapping and follows the same guard,
  ''' expression check and change tracking.
  ''' </summary>
  Public Property UserName() As String
    Get
      If Not (IsAffected) Then
        Return m_UserName
      Else
        Throw (New NoCurrentPrinterMaster4userException)
      End If
    End Get

    Set(ByVal Value As String)
      If Not (IsAffected) Then
        If ExpressionParams.ContainsKey("@param_UserName") Then
          Throw New ExpressionFoundException("UserName")
        End If
        m_UserName = Value
        DirtyFields("UserName") = "UserName"
        AssignmentParams("@param_UserName") = Value
      Else
        Throw (New NoCurrentPrinterMaster4userException)
      End If
    End Set
  End Property

  Public Property PrinterName() As String
    Get
      If Not (IsAffected) Then
        Return m_PrinterName
      Else
        Throw (New NoCurrentPrinterMaster4userException)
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
        Throw (New NoCurrentPrinterMaster4userException)
      End If
    End Set
  End Property

  ''' <summary>
  ''' LastModifiedUser and LastModifiedDate are not filled automatically by this class; only callers
  ''' or a loaded row change them.
  ''' </summary>
  Public Property LastModifiedUser() As String
    Get
      If Not (IsAffected) Then
        Return m_LastModifiedUser
      Else
        Throw (New NoCurrentPrinterMaster4userException)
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
        Throw (New NoCurrentPrinterMaster4userException)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Returns the Date default, midnight of 1 January 0001, if no value was ever set or loaded.
  ''' </summary>
  Public Property LastModifiedDate() As Date
    Get
      If Not (IsAffected) Then
        Return m_LastModifiedDate
      Else
        Throw (New NoCurrentPrinterMaster4userException)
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
        Throw (New NoCurrentPrinterMaster4userException)
      End If
    End Set
  End Property

  ''' <summary>
  ''' The Boolean flags start as False on a fresh object. A NULL column leaves them at whatever they
  ''' held before.
  ''' </summary>
  Public Property IsPrintAllowed() As Boolean
    Get
      If Not (IsAffected) Then
        Return m_IsPrintAllowed
      Else
        Throw (New NoCurrentPrinterMaster4userException)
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
        Throw (New NoCurrentPrinterMaster4userException)
      End If
    End Set
  End Property

  Public Property IsPreviewAllowed() As Boolean
    Get
      If Not (IsAffected) Then
        Return m_IsPreviewAllowed
      Else
        Throw (New NoCurrentPrinterMaster4userException)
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
        Throw (New NoCurrentPrinterMaster4userException)
      End If
    End Set
  End Property

  Public Property IsPromptAllowed() As Boolean
    Get
      If Not (IsAffected) Then
        Return m_IsPromptAllowed
      Else
        Throw (New NoCurrentPrinterMaster4userException)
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
        Throw (New NoCurrentPrinterMaster4userException)
      End If
    End Set
  End Property

  ''' <summary>
  ''' PrintOption, CopiesPrintOption, PrintMode and FormatType are Bytes, so valid values run from 0
  ''' to 255. No further validation is done here.
  ''' </summary>
  Public Property PrintOption() As Byte
    Get
      If Not (IsAffected) Then
        Return m_PrintOption
      Else
        Throw (New NoCurrentPrinterMaster4userException)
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
        Throw (New NoCurrentPrinterMaster4userException)
      End If
    End Set
  End Property

  ''' <summary>
  ''' The copies printer and its option are tracked separately from PrinterName and PrintOption;
  ''' setting one pair does not affect the other.
  ''' </summary>
  Public Property CopiesPrinterName() As String
    Get
      If Not (IsAffected) Then
        Return m_CopiesPrinterName
      Else
        Throw (New NoCurrentPrinterMaster4userException)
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
        Throw (New NoCurrentPrinterMaster4userException)
      End If
    End Set
  End Property

  Public Property CopiesPrintOption() As Byte
    Get
      If Not (IsAffected) Then
        Return m_CopiesPrintOption
      Else
        Throw (New NoCurrentPrinterMaster4userException)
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
        Throw (New NoCurrentPrinterMaster4userException)
      End If
    End Set
  End Property

  Public Property PrintMode() As Byte
    Get
      If Not (IsAffected) Then
        Return m_PrintMode
      Else
        Throw (New NoCurrentPrinterMaster4userException)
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
        Throw (New NoCurrentPrinterMaster4userException)
      End If
    End Set
  End Property

  Public Property FormatName() As String
    Get
      If Not (IsAffected) Then
        Return m_FormatName
      Else
        Throw (New NoCurrentPrinterMaster4userException)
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
        Throw (New NoCurrentPrinterMaster4userException)
      End If
    End Set
  End Property

  Public Property FormatType() As Byte
    Get
      If Not (IsAffected) Then
        Return m_FormatType
      Else
        Throw (New NoCurrentPrinterMaster4userException)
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
        Throw (New NoCurrentPrinterMaster4userException)
      End If
    End Set
  End Property

#End Region

  ''' <summary>
  ''' Fills every member from the reader's current row, looking each column up by name. The query
  ''' must return all fifteen columns, including UserName, and the reader must already be on a row.
  ''' Overridable, so a subclass can extend the copy.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    Try
      ' The NULL test guards each assignment, so a NULL column leaves the member unchanged instead
      ' of failing the cast. These writes bypass the setters, so nothing is added to DirtyFields
      ' or AssignmentParams.
      If Not (Reader.IsDBNull(Reader.GetOrdinal("DocumentId"))) Then m_DocumentId = CType(Reader.GetValue(Reader.GetOrdinal("DocumentId")), Int32)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("SeriesName"))) Then m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("UserName"))) Then m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("PrinterName"))) Then m_PrinterName = CType(Reader.GetValue(Reader.GetOrdinal("PrinterName")), String)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser"))) Then m_LastModifiedUser = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedUser")), String)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate"))) Then m_LastModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedDate")), Date)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("IsPrintAllowed"))) Then m_IsPrintAllowed = CType(Reader.GetValue(Reader.GetOrdinal("IsPrintAllowed")), Boolean)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("IsPreviewAllowed"))) Then m_IsPreviewAllowed = CType(Reader.GetValue(Reader.GetOrdinal("IsPreviewAllowed")), Boolean)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("IsPromptAllowed"))) Then m_IsPromptAllowed = CType(Reader.GetValue(Reader.GetOrdinal("IsPromptAllowed")), Boolean)
      ' A stored value above 255, for example 256, makes CType to Byte throw OverflowException,
      ' which the general handler below catches.
      If Not (Reader.IsDBNull(Reader.GetOrdinal("PrintOption"))) Then m_PrintOption = CType(Reader.GetValue(Reader.GetOrdinal("PrintOption")), Byte)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("CopiesPrinterName"))) Then m_CopiesPrinterName = CType(Reader.GetValue(Reader.GetOrdinal("CopiesPrinterName")), String)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("CopiesPrintOption"))) Then m_CopiesPrintOption = CType(Reader.GetValue(Reader.GetOrdinal("CopiesPrintOption")), Byte)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("PrintMode"))) Then m_PrintMode = CType(Reader.GetValue(Reader.GetOrdinal("PrintMode")), Byte)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("FormatName"))) Then m_FormatName = CType(Reader.GetValue(Reader.GetOrdinal("FormatName")), String)
      If Not (Reader.IsDBNull(Reader.GetOrdinal("FormatType"))) Then m_FormatType = CType(Reader.GetValue(Reader.GetOrdinal("FormatType")), Byte)
    Catch ioore As IndexOutOfRangeException
      ' A missing column makes GetOrdinal throw IndexOutOfRangeException. The reader is closed
      ' here, so callers cannot continue reading after this failure.
      Reader.Close()
      ' The message combines the caught exception's text with the table name PrinterMaster4users.
      Throw New ApplicationException("The Field " & ioore.Message & " does not exist in table " & Table)
    Catch e As Exception
      ' Every other exception also closes the reader before being rethrown to the caller.
      Reader.Close()
      Throw e
    End Try
  End Sub

#Region " Declarations "

    ''' <summary>
    ''' Backing members for the properties above; written by the setters and by
    ''' SetFieldValuesToFieldMembers, and read directly by the getters.
    ''' </summary>
    Private m_DocumentId As Int32
    Private m_SeriesName As String
    Private m_UserName As String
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
