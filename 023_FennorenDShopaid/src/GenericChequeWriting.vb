' Maps one row of the ChequeWriting table onto typed fields and tracks which of them a caller
' changes. Each public property reads or writes its private field only while the inherited
' IsAffected flag is False; otherwise both directions throw NoCurrentChequeWritingException. A
' successful set also records the column name in DirtyFields and the value in AssignmentParams
' under "@param_" plus the name, unless ExpressionParams already holds that parameter.
' SetFieldValuesToFieldMembers fills the fields straight from a data reader, so loaded values are
' never marked dirty. Option Strict Off is what lets the date columns be assigned from the reader
' without an explicit conversion.
Option Strict Off
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.ApplicationException
''' <summary>
''' Declared MustInherit with only Protected constructors, so instances exist only through a derived
''' class; DirtyFields, AssignmentParams, ExpressionParams, IsAffected and Table all come from
''' GenericWrapper.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericChequeWriting
   Inherits GenericWrapper
#Region "Field declarations"
#Region "m_Id declaration"
#End Region 'm_Id declaration
#Region "m_BankCode declaration"
#End Region 'm_BankCode declaration
#Region "m_ChequeBookID declaration"
#End Region 'm_ChequeBookID declaration
#Region "m_ChequeNo declaration"
#End Region 'm_ChequeNo declaration
#Region "m_ChequeDate declaration"
#End Region 'm_ChequeDate declaration
#Region "m_ChequeAmount declaration"
#End Region 'm_ChequeAmount declaration
#Region "m_ChequeType declaration"
#End Region 'm_ChequeType declaration
#Region "m_PartyType declaration"
#End Region 'm_PartyType declaration
#Region "m_PartyCode declaration"
#End Region 'm_PartyCode declaration
#Region "m_PartyName declaration"
#End Region 'm_PartyName declaration
#Region "m_TransNo declaration"
#End Region 'm_TransNo declaration
#Region "m_TransDate declaration"
#End Region 'm_TransDate declaration
#Region "m_SeriesTransId declaration"
#End Region 'm_SeriesTransId declaration
#Region "m_Status declaration"
#End Region 'm_Status declaration
#Region "m_CancelledDate declaration"
#End Region 'm_CancelledDate declaration
#Region "m_CancelledUser declaration"
#End Region 'm_CancelledUser declaration
#Region "m_ChequeMode declaration"
#End Region 'm_ChequeMode declaration
#Region "m_Remarks declaration"
#End Region 'm_Remarks declaration
#Region "m_PrintCount declaration"
#End Region 'm_PrintCount declaration
#End Region 'Field declarations
#Region "Public Properties"
#Region "Id "
   ''' <summary>
   ''' Holds the value loaded from the "Id" column or the last value set through the property; it
   ''' stays 0 until either happens, and a null column leaves it unchanged.
   ''' </summary>
   Private m_Id As Int32
   Public Property Id() As Int32
       Get
           ' Reading is allowed only while IsAffected is False; in the other state the getter
           ' throws instead of returning whatever the field last held.
           If Not Me.IsAffected Then
               Return m_Id
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As Int32)
           If Not Me.IsAffected Then
               ' A parameter already present in ExpressionParams for this column blocks a literal
               ' value. The check runs before any write, so a rejected set leaves the field,
               ' DirtyFields and AssignmentParams exactly as they were.
               If Me.ExpressionParams.ContainsKey("@param_Id") Then
                   Throw New ExpressionFoundException("Id")
               End If
               ' The field, DirtyFields and AssignmentParams are updated together. DirtyFields is
               ' keyed by the property name, so setting Id twice still leaves one entry;
               ' AssignmentParams keeps the last value, so Id = 5 followed by Id = 7 leaves 7
               ' under "@param_Id".
               m_Id = Value
               Me.DirtyFields("Id") = "Id"
               Me.AssignmentParams("@param_Id") = Value
           Else
               ' When IsAffected is True the setter throws the same exception as the getter and
               ' records nothing.
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'Id 
#Region "BankCode "
   Private m_BankCode As Int32
   Public Property BankCode() As Int32
       Get
           If Not Me.IsAffected Then
               Return m_BankCode
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As Int32)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_BankCode") Then
                   Throw New ExpressionFoundException("BankCode")
               End If
               m_BankCode = Value
               Me.DirtyFields("BankCode") = "BankCode"
               Me.AssignmentParams("@param_BankCode") = Value
           Else
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'BankCode 
#Region "ChequeBookID "
   ''' <summary>
   ''' Read from the "ChequeBookID" column; the property name, the DirtyFields key and the column
   ''' name all share this exact casing.
   ''' </summary>
   Private m_ChequeBookID As Int32
   Public Property ChequeBookID() As Int32
       Get
           If Not Me.IsAffected Then
               Return m_ChequeBookID
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As Int32)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_ChequeBookID") Then
                   Throw New ExpressionFoundException("ChequeBookID")
               End If
               m_ChequeBookID = Value
               Me.DirtyFields("ChequeBookID") = "ChequeBookID"
               Me.AssignmentParams("@param_ChequeBookID") = Value
           Else
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'ChequeBookID 
#Region "ChequeNo "
   ''' <summary>
   ''' An Int32 cheque number, so any leading zeros in the printed form are not kept here.
   ''' </summary>
   Private m_ChequeNo As Int32
   Public Property ChequeNo() As Int32
       Get
           If Not Me.IsAffected Then
               Return m_ChequeNo
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As Int32)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_ChequeNo") Then
                   Throw New ExpressionFoundException("ChequeNo")
               End If
               m_ChequeNo = Value
               Me.DirtyFields("ChequeNo") = "ChequeNo"
               Me.AssignmentParams("@param_ChequeNo") = Value
           Else
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'ChequeNo 
#Region "ChequeDate "
   ''' <summary>
   ''' DateTime is a value type, so before a load, or when the column is null, this holds
   ''' DateTime.MinValue rather than Nothing.
   ''' </summary>
   Private m_ChequeDate As DateTime
   Public Property ChequeDate() As DateTime
       Get
           If Not Me.IsAffected Then
               Return m_ChequeDate
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As DateTime)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_ChequeDate") Then
                   Throw New ExpressionFoundException("ChequeDate")
               End If
               m_ChequeDate = Value
               Me.DirtyFields("ChequeDate") = "ChequeDate"
               Me.AssignmentParams("@param_ChequeDate") = Value
           Else
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'ChequeDate 
#Region "ChequeAmount "
   ''' <summary>
   ''' Stored as a Double, so a decimal amount such as 0.1 is held as the nearest binary value;
   ''' AssignmentParams receives exactly what the caller passed.
   ''' </summary>
   Private m_ChequeAmount As Double
   Public Property ChequeAmount() As Double
       Get
           If Not Me.IsAffected Then
               Return m_ChequeAmount
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As Double)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_ChequeAmount") Then
                   Throw New ExpressionFoundException("ChequeAmount")
               End If
               m_ChequeAmount = Value
               Me.DirtyFields("ChequeAmount") = "ChequeAmount"
               Me.AssignmentParams("@param_ChequeAmount") = Value
           Else
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'ChequeAmount 
#Region "ChequeType "
   ''' <summary>
   ''' Int32 codes with no range check here; any integer is accepted and queued for the ChequeType
   ''' column.
   ''' </summary>
   Private m_ChequeType As Int32
   Public Property ChequeType() As Int32
       Get
           If Not Me.IsAffected Then
               Return m_ChequeType
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As Int32)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_ChequeType") Then
                   Throw New ExpressionFoundException("ChequeType")
               End If
               m_ChequeType = Value
               Me.DirtyFields("ChequeType") = "ChequeType"
               Me.AssignmentParams("@param_ChequeType") = Value
           Else
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'ChequeType 
#Region "PartyType "
   ''' <summary>
   ''' Like ChequeType, the PartyType code is a plain integer with no range check in this class.
   ''' </summary>
   Private m_PartyType As Int32
   Public Property PartyType() As Int32
       Get
           If Not Me.IsAffected Then
               Return m_PartyType
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As Int32)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_PartyType") Then
                   Throw New ExpressionFoundException("PartyType")
               End If
               m_PartyType = Value
               Me.DirtyFields("PartyType") = "PartyType"
               Me.AssignmentParams("@param_PartyType") = Value
           Else
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'PartyType 
#Region "PartyCode "
   ''' <summary>
   ''' Strings start as Nothing, and a null PartyCode column leaves them Nothing; an empty string is
   ''' stored as given.
   ''' </summary>
   Private m_PartyCode As String
   Public Property PartyCode() As String
       Get
           If Not Me.IsAffected Then
               Return m_PartyCode
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As String)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_PartyCode") Then
                   Throw New ExpressionFoundException("PartyCode")
               End If
               m_PartyCode = Value
               Me.DirtyFields("PartyCode") = "PartyCode"
               Me.AssignmentParams("@param_PartyCode") = Value
           Else
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'PartyCode 
#Region "PartyName "
   Private m_PartyName As String
   Public Property PartyName() As String
       Get
           If Not Me.IsAffected Then
               Return m_PartyName
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As String)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_PartyName") Then
                   Throw New ExpressionFoundException("PartyName")
               End If
               m_PartyName = Value
               Me.DirtyFields("PartyName") = "PartyName"
               Me.AssignmentParams("@param_PartyName") = Value
           Else
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'PartyName 
#Region "TransNo "
   ''' <summary>
   ''' The transaction number is kept as a String even though SeriesTransId below is an integer.
   ''' </summary>
   Private m_TransNo As String
   Public Property TransNo() As String
       Get
           If Not Me.IsAffected Then
               Return m_TransNo
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As String)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_TransNo") Then
                   Throw New ExpressionFoundException("TransNo")
               End If
               m_TransNo = Value
               Me.DirtyFields("TransNo") = "TransNo"
               Me.AssignmentParams("@param_TransNo") = Value
           Else
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'TransNo 
#Region "TransDate "
   ''' <summary>
   ''' Same DateTime default rule as ChequeDate: MinValue until a non-null value is loaded or set.
   ''' </summary>
   Private m_TransDate As DateTime
   Public Property TransDate() As DateTime
       Get
           If Not Me.IsAffected Then
               Return m_TransDate
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As DateTime)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_TransDate") Then
                   Throw New ExpressionFoundException("TransDate")
               End If
               m_TransDate = Value
               Me.DirtyFields("TransDate") = "TransDate"
               Me.AssignmentParams("@param_TransDate") = Value
           Else
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'TransDate 
#Region "SeriesTransId "
   Private m_SeriesTransId As Int32
   Public Property SeriesTransId() As Int32
       Get
           If Not Me.IsAffected Then
               Return m_SeriesTransId
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As Int32)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                   Throw New ExpressionFoundException("SeriesTransId")
               End If
               m_SeriesTransId = Value
               Me.DirtyFields("SeriesTransId") = "SeriesTransId"
               Me.AssignmentParams("@param_SeriesTransId") = Value
           Else
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'SeriesTransId 
#Region "Status "
   ''' <summary>
   ''' Typed as Byte, so only 0 to 255 fit; with Option Strict Off a caller assigning an Integer
   ''' such as 300 gets an OverflowException at the call, before the setter runs.
   ''' </summary>
   Private m_Status As Byte
   Public Property Status() As Byte
       Get
           If Not Me.IsAffected Then
               Return m_Status
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As Byte)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_Status") Then
                   Throw New ExpressionFoundException("Status")
               End If
               m_Status = Value
               Me.DirtyFields("Status") = "Status"
               Me.AssignmentParams("@param_Status") = Value
           Else
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'Status 
#Region "CancelledDate "
   ''' <summary>
   ''' Stays DateTime.MinValue while the column is null, so a cheque that was never cancelled reads
   ''' back as MinValue, not as a missing value.
   ''' </summary>
   Private m_CancelledDate As DateTime
   Public Property CancelledDate() As DateTime
       Get
           If Not Me.IsAffected Then
               Return m_CancelledDate
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As DateTime)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_CancelledDate") Then
                   Throw New ExpressionFoundException("CancelledDate")
               End If
               m_CancelledDate = Value
               Me.DirtyFields("CancelledDate") = "CancelledDate"
               Me.AssignmentParams("@param_CancelledDate") = Value
           Else
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'CancelledDate 
#Region "CancelledUser "
   ''' <summary>
   ''' Nothing when the CancelledUser column is null, following the same rule as the other string
   ''' fields.
   ''' </summary>
   Private m_CancelledUser As String
   Public Property CancelledUser() As String
       Get
           If Not Me.IsAffected Then
               Return m_CancelledUser
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As String)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_CancelledUser") Then
                   Throw New ExpressionFoundException("CancelledUser")
               End If
               m_CancelledUser = Value
               Me.DirtyFields("CancelledUser") = "CancelledUser"
               Me.AssignmentParams("@param_CancelledUser") = Value
           Else
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'CancelledUser 
#Region "ChequeMode "
   Private m_ChequeMode As Int32
   Public Property ChequeMode() As Int32
       Get
           If Not Me.IsAffected Then
               Return m_ChequeMode
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As Int32)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_ChequeMode") Then
                   Throw New ExpressionFoundException("ChequeMode")
               End If
               m_ChequeMode = Value
               Me.DirtyFields("ChequeMode") = "ChequeMode"
               Me.AssignmentParams("@param_ChequeMode") = Value
           Else
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'ChequeMode 
#Region "Remarks "
   ''' <summary>
   ''' Free-text remarks; no length is enforced here, so any limit comes only from the table column.
   ''' </summary>
   Private m_Remarks As String
   Public Property Remarks() As String
       Get
           If Not Me.IsAffected Then
               Return m_Remarks
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As String)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_Remarks") Then
                   Throw New ExpressionFoundException("Remarks")
               End If
               m_Remarks = Value
               Me.DirtyFields("Remarks") = "Remarks"
               Me.AssignmentParams("@param_Remarks") = Value
           Else
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'Remarks 
#Region "PrintCount "
   ''' <summary>
   ''' An Int32 counter that this class only stores; nothing here increments it, so a new count must
   ''' be assigned explicitly to be written back.
   ''' </summary>
   Private m_PrintCount As Int32
   Public Property PrintCount() As Int32
       Get
           If Not Me.IsAffected Then
               Return m_PrintCount
           End If
           Throw New NoCurrentChequeWritingException
       End Get
       Set(ByVal Value As Int32)
           If Not Me.IsAffected Then
               If Me.ExpressionParams.ContainsKey("@param_PrintCount") Then
                   Throw New ExpressionFoundException("PrintCount")
               End If
               m_PrintCount = Value
               Me.DirtyFields("PrintCount") = "PrintCount"
               Me.AssignmentParams("@param_PrintCount") = Value
           Else
               Throw New NoCurrentChequeWritingException
           End If
       End Set
   End Property
#End Region 'PrintCount 
#End Region 'Public Properties
#Region "Constructors"
#Region "Public Constructors"
#Region "Overloaded Constructor with Connection and Transaction"
   ''' <summary>
   ''' Table is assigned only after the base constructor returns, so whatever that constructor does
   ''' runs before Table holds "ChequeWriting".
   ''' </summary>
   Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
       MyBase.New(Connection, Transaction)
       Table = "ChequeWriting"
   End Sub
#End Region 'Overloaded Constructor with Connection and Transaction
#Region "Overloaded Constructor with Condition, Connection and Transaction"
   ''' <summary>
   ''' Condition, Transaction and IsLockRequired are passed through unchanged; IsLockRequired
   ''' defaults to False and Transaction to Nothing.
   ''' </summary>
   Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
       MyBase.New(Condition, Connection, Transaction, IsLockRequired)
       Table = "ChequeWriting"
   End Sub
#End Region 'Overloaded Constructor with Condition, Connection and Transaction
#End Region 'Public Constructors
#End Region 'Constructors
   ''' <summary>
   ''' Copies the reader's current row into the private fields, bypassing the properties: IsAffected
   ''' is not checked and nothing is added to DirtyFields or AssignmentParams. The reader must
   ''' already be positioned on a row. Being Overridable, a derived class can replace this mapping.
   ''' </summary>
   Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
       Try
           'Set the fields to the field members 
#Region "Id "
           ' Each column is looked up by name, so column order in the query does not matter; a
           ' DBNull value skips the assignment and the field keeps its previous value.
           If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then m_Id = CInt(Reader.GetValue(Reader.GetOrdinal("Id")))
#End Region 'Id 
#Region "BankCode "
           ' CInt rounds a fractional value to the nearest even integer, so 2.5 becomes 2 and 3.5
           ' becomes 4; a value outside the Int32 range raises OverflowException, handled by the
           ' general Catch.
           If Not Reader.IsDBNull(Reader.GetOrdinal("BankCode")) Then m_BankCode = CInt(Reader.GetValue(Reader.GetOrdinal("BankCode")))
#End Region 'BankCode 
#Region "ChequeBookID "
           If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeBookID")) Then m_ChequeBookID = CInt(Reader.GetValue(Reader.GetOrdinal("ChequeBookID")))
#End Region 'ChequeBookID 
#Region "ChequeNo "
           If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) Then m_ChequeNo = CInt(Reader.GetValue(Reader.GetOrdinal("ChequeNo")))
#End Region 'ChequeNo 
#Region "ChequeDate "
           ' No explicit conversion here: the Object from GetValue is converted to DateTime
           ' implicitly under Option Strict Off, and a value that is not a date throws
           ' InvalidCastException.
           If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) Then m_ChequeDate = Reader.GetValue(Reader.GetOrdinal("ChequeDate"))
#End Region 'ChequeDate 
#Region "ChequeAmount "
           ' CDbl converts whatever numeric type the reader returns into the Double field.
           If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeAmount")) Then m_ChequeAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("ChequeAmount")))
#End Region 'ChequeAmount 
#Region "ChequeType "
           If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeType")) Then m_ChequeType = CInt(Reader.GetValue(Reader.GetOrdinal("ChequeType")))
#End Region 'ChequeType 
#Region "PartyType "
           If Not Reader.IsDBNull(Reader.GetOrdinal("PartyType")) Then m_PartyType = CInt(Reader.GetValue(Reader.GetOrdinal("PartyType")))
#End Region 'PartyType 
#Region "PartyCode "
           If Not Reader.IsDBNull(Reader.GetOrdinal("PartyCode")) Then m_PartyCode = CStr(Reader.GetValue(Reader.GetOrdinal("PartyCode")))
#End Region 'PartyCode 
#Region "PartyName "
           If Not Reader.IsDBNull(Reader.GetOrdinal("PartyName")) Then m_PartyName = CStr(Reader.GetValue(Reader.GetOrdinal("PartyName")))
#End Region 'PartyName 
#Region "TransNo "
           If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
#End Region 'TransNo 
#Region "TransDate "
           If Not Reader.IsDBNull(Reader.GetOrdinal("TransDate")) Then m_TransDate = Reader.GetValue(Reader.GetOrdinal("TransDate"))
#End Region 'TransDate 
#Region "SeriesTransId "
           If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then m_SeriesTransId = CInt(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")))
#End Region 'SeriesTransId 
#Region "Status "
           ' CByte throws OverflowException for a value outside 0 to 255, so the field is not
           ' changed in that case.
           If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then m_Status = CByte(Reader.GetValue(Reader.GetOrdinal("Status")))
#End Region 'Status 
#Region "CancelledDate "
           If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then m_CancelledDate = Reader.GetValue(Reader.GetOrdinal("CancelledDate"))
#End Region 'CancelledDate 
#Region "CancelledUser "
           If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then m_CancelledUser = CStr(Reader.GetValue(Reader.GetOrdinal("CancelledUser")))
#End Region 'CancelledUser 
#Region "ChequeMode "
           If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeMode")) Then m_ChequeMode = CInt(Reader.GetValue(Reader.GetOrdinal("ChequeMode")))
#End Region 'ChequeMode 
#Region "Remarks "
           If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
#End Region 'Remarks 
#Region "PrintCount "
           ' Fields are filled in this order, so if a later column fails, the earlier fields
           ' already hold the new row's values.
           If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then m_PrintCount = CInt(Reader.GetValue(Reader.GetOrdinal("PrintCount")))
#End Region 'PrintCount 
       Catch Ex As IndexOutOfRangeException
           ' A missing column name makes GetOrdinal throw IndexOutOfRangeException; the reader is
           ' closed before the new exception is raised, so the caller cannot keep reading from it.
           Reader.Close()
           ' The message joins the caught exception's text with Table, ending in "does not exist
           ' in table ChequeWriting".
           Throw New System.ApplicationException("The Field " & Ex.Message & " does not exist in table " & Me.Table)
       Catch Ex As Exception
           ' Any other failure, such as a conversion error, also closes the reader before the same
           ' exception object is thrown again.
           Reader.Close()
           Throw Ex
       End Try
   End Sub

End Class
