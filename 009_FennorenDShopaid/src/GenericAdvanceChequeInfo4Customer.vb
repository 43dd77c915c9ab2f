' Wraps one row of the AdvanceChequeInfo4Customer table as a base class over GenericWrapper,
' keeping each column in a private field behind a guarded property. Every getter and setter first
' tests the inherited IsAffected flag and throws NoCurrentAdvanceChequeInfo4CustomerException when
' it is True, so values can only be reached while that flag is False. A setter stores the value,
' records the column name in DirtyFields and puts the value into AssignmentParams under "@param_"
' plus the column name. If ExpressionParams already holds that key, the setter throws
' ExpressionFoundException instead. SetFieldValuesToFieldMembers fills the fields straight from a
' data reader without touching those collections, so loaded values are not marked dirty.
Option Explicit On
Imports System.Data
<Serializable()> _
Public MustInherit Class GenericAdvanceChequeInfo4Customer
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing fields are written either by the property setters or by
    ''' SetFieldValuesToFieldMembers, which bypasses all tracking. A column that is NULL in the
    ''' reader leaves its field at its previous value, which on a fresh object is 0, False, Nothing
    ''' or the default Date.
    ''' </summary>
    Private m_Id As Integer
    Private m_CustomerCode As Integer
    Private m_SalesmanCode As Integer
    Private m_CustomerBankCode As Integer
    Private m_AreaCode As Integer
    Private m_ReceivedDate As Date
    Private m_DueDate As Date
    Private m_ChequeNo As String
    Private m_ChequeDate As Date
    Private m_ChequeAmount As Double
    ''' <summary>
    ''' Station, PaymentMode and Status are Byte, so only 0 to 255 fits, and a database value
    ''' outside that range fails on conversion when loaded.
    ''' </summary>
    Private m_Station As Byte
    Private m_PaymentMode As Byte
    Private m_LastModifiedDate As Date
    Private m_LastModifiedUser As String
    Private m_TransactionValidity As Boolean
    Private m_Status As Byte

    ''' <summary>
    ''' Every property below repeats this getter and setter pattern, and both sides refuse to work
    ''' while IsAffected is True. The order in the setter matters: the ExpressionParams check comes
    ''' first, so a column already bound to an expression is never also given a plain value. Only
    ''' after that check passes does the setter change the field, mark the column dirty and queue
    ''' the parameter. Setting a column twice overwrites the same keyed entries, so each column
    ''' appears once.
    ''' </summary>
    Public Property Id() As Integer
        Get
            ' When IsAffected is True even a read throws, so callers must check or catch before
            ' reading any column.
            If Not IsAffected Then
                Return m_Id
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The key format "@param_" plus the column name, e.g. "@param_Id", is shared by
                ' ExpressionParams and AssignmentParams. Renaming a column therefore means
                ' changing both literals and the DirtyFields key together.
                If ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New ExpressionFoundException("Id")
                Else
                    m_Id = Value
                    ' The value stored in DirtyFields equals its key, so the collection acts as a
                    ' set of changed column names.
                    DirtyFields("Id") = "Id"
                    AssignmentParams("@param_Id") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Set
    End Property
    Public Property CustomerCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    m_CustomerCode = Value
                    DirtyFields("CustomerCode") = "CustomerCode"
                    AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Set
    End Property
    Public Property SalesmanCode() As Integer
        Get
            If Not IsAffected Then
                Return m_SalesmanCode
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesmanCode") Then
                    Throw New ExpressionFoundException("SalesmanCode")
                Else
                    m_SalesmanCode = Value
                    DirtyFields("SalesmanCode") = "SalesmanCode"
                    AssignmentParams("@param_SalesmanCode") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Set
    End Property
    Public Property CustomerBankCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CustomerBankCode
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerBankCode") Then
                    Throw New ExpressionFoundException("CustomerBankCode")
                Else
                    m_CustomerBankCode = Value
                    DirtyFields("CustomerBankCode") = "CustomerBankCode"
                    AssignmentParams("@param_CustomerBankCode") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Set
    End Property
    Public Property AreaCode() As Integer
        Get
            If Not IsAffected Then
                Return m_AreaCode
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AreaCode") Then
                    Throw New ExpressionFoundException("AreaCode")
                Else
                    m_AreaCode = Value
                    DirtyFields("AreaCode") = "AreaCode"
                    AssignmentParams("@param_AreaCode") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReceivedDate, DueDate and ChequeDate are Date values, and one that was never set or was NULL
    ''' when loaded reads as the default Date.
    ''' </summary>
    Public Property ReceivedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ReceivedDate
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReceivedDate") Then
                    Throw New ExpressionFoundException("ReceivedDate")
                Else
                    m_ReceivedDate = Value
                    DirtyFields("ReceivedDate") = "ReceivedDate"
                    AssignmentParams("@param_ReceivedDate") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Set
    End Property
    Public Property DueDate() As Date
        Get
            If Not IsAffected Then
                Return m_DueDate
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DueDate") Then
                    Throw New ExpressionFoundException("DueDate")
                Else
                    m_DueDate = Value
                    DirtyFields("DueDate") = "DueDate"
                    AssignmentParams("@param_DueDate") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Nothing value is accepted and passed into AssignmentParams unchanged, and loading leaves
    ''' the field Nothing when the column is NULL.
    ''' </summary>
    Public Property ChequeNo() As String
        Get
            If Not IsAffected Then
                Return m_ChequeNo
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeNo") Then
                    Throw New ExpressionFoundException("ChequeNo")
                Else
                    m_ChequeNo = Value
                    DirtyFields("ChequeNo") = "ChequeNo"
                    AssignmentParams("@param_ChequeNo") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Set
    End Property
    Public Property ChequeDate() As Date
        Get
            If Not IsAffected Then
                Return m_ChequeDate
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeDate") Then
                    Throw New ExpressionFoundException("ChequeDate")
                Else
                    m_ChequeDate = Value
                    DirtyFields("ChequeDate") = "ChequeDate"
                    AssignmentParams("@param_ChequeDate") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ChequeAmount is a Double, so an amount like 1500.10 is held in binary floating point rather
    ''' than as an exact decimal.
    ''' </summary>
    Public Property ChequeAmount() As Double
        Get
            If Not IsAffected Then
                Return m_ChequeAmount
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeAmount") Then
                    Throw New ExpressionFoundException("ChequeAmount")
                Else
                    m_ChequeAmount = Value
                    DirtyFields("ChequeAmount") = "ChequeAmount"
                    AssignmentParams("@param_ChequeAmount") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Set
    End Property
    Public Property Station() As Byte
        Get
            If Not IsAffected Then
                Return m_Station
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Station") Then
                    Throw New ExpressionFoundException("Station")
                Else
                    m_Station = Value
                    DirtyFields("Station") = "Station"
                    AssignmentParams("@param_Station") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Set
    End Property
    Public Property PaymentMode() As Byte
        Get
            If Not IsAffected Then
                Return m_PaymentMode
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaymentMode") Then
                    Throw New ExpressionFoundException("PaymentMode")
                Else
                    m_PaymentMode = Value
                    DirtyFields("PaymentMode") = "PaymentMode"
                    AssignmentParams("@param_PaymentMode") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LastModifiedDate and LastModifiedUser are handled like any other column: nothing in this
    ''' class fills them automatically, and they change only when assigned or loaded.
    ''' </summary>
    Public Property LastModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return m_LastModifiedDate
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastModifiedDate") Then
                    Throw New ExpressionFoundException("LastModifiedDate")
                Else
                    m_LastModifiedDate = Value
                    DirtyFields("LastModifiedDate") = "LastModifiedDate"
                    AssignmentParams("@param_LastModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Set
    End Property
    Public Property LastModifiedUser() As String
        Get
            If Not IsAffected Then
                Return m_LastModifiedUser
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastModifiedUser") Then
                    Throw New ExpressionFoundException("LastModifiedUser")
                Else
                    m_LastModifiedUser = Value
                    DirtyFields("LastModifiedUser") = "LastModifiedUser"
                    AssignmentParams("@param_LastModifiedUser") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Set
    End Property
    ''' <summary>
    ''' On load the column value is converted to Boolean, so for example a numeric 1 becomes True
    ''' and 0 becomes False.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    DirtyFields("TransactionValidity") = "TransactionValidity"
                    AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Set
    End Property
    Public Property Status() As Byte
        Get
            If Not IsAffected Then
                Return m_Status
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Status") Then
                    Throw New ExpressionFoundException("Status")
                Else
                    m_Status = Value
                    DirtyFields("Status") = "Status"
                    AssignmentParams("@param_Status") = Value
                End If
            Else
                Throw New NoCurrentAdvanceChequeInfo4CustomerException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Both constructors pass their arguments to GenericWrapper unchanged and then set Table to the
    ''' same name, so either construction path ends with Table equal to
    ''' "AdvanceChequeInfo4Customer". This overload takes no condition.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "AdvanceChequeInfo4Customer"
    End Sub
    ''' <summary>
    ''' This overload also passes a Condition string and an IsLockRequired flag, False by default,
    ''' to the base constructor, which decides what they do.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "AdvanceChequeInfo4Customer"
    End Sub

    ''' <summary>
    ''' Copies one row from an already positioned reader into the backing fields. It writes the
    ''' fields directly, so DirtyFields and AssignmentParams stay untouched and IsAffected is not
    ''' consulted. Each column is looked up by name with GetOrdinal, so the reader must expose all
    ''' sixteen columns under these exact names, in any order, and a missing column raises an error
    ''' from the reader. Being Overridable, it can be extended by a subclass that reads more
    ''' columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' The same pattern applies to every column: a NULL is skipped and the field keeps its
            ' prior value, otherwise the Object from GetValue is converted to the field's type on
            ' assignment. For example, a Status column holding 3 becomes Byte 3, while 300 fails
            ' conversion and surfaces through the Catch below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then m_Id = Reader.GetValue(Reader.GetOrdinal("Id"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then m_CustomerCode = Reader.GetValue(Reader.GetOrdinal("CustomerCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesmanCode")) Then m_SalesmanCode = Reader.GetValue(Reader.GetOrdinal("SalesmanCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerBankCode")) Then m_CustomerBankCode = Reader.GetValue(Reader.GetOrdinal("CustomerBankCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) Then m_AreaCode = Reader.GetValue(Reader.GetOrdinal("AreaCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReceivedDate")) Then m_ReceivedDate = Reader.GetValue(Reader.GetOrdinal("ReceivedDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DueDate")) Then m_DueDate = Reader.GetValue(Reader.GetOrdinal("DueDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) Then m_ChequeNo = Reader.GetValue(Reader.GetOrdinal("ChequeNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) Then m_ChequeDate = Reader.GetValue(Reader.GetOrdinal("ChequeDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeAmount")) Then m_ChequeAmount = Reader.GetValue(Reader.GetOrdinal("ChequeAmount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Station")) Then m_Station = Reader.GetValue(Reader.GetOrdinal("Station"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then m_PaymentMode = Reader.GetValue(Reader.GetOrdinal("PaymentMode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate")) Then m_LastModifiedDate = Reader.GetValue(Reader.GetOrdinal("LastModifiedDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) Then m_LastModifiedUser = Reader.GetValue(Reader.GetOrdinal("LastModifiedUser"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = Reader.GetValue(Reader.GetOrdinal("TransactionValidity"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then m_Status = Reader.GetValue(Reader.GetOrdinal("Status"))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


End Class
