' Wraps one row of the SalesCreditDebitinfo table as an abstract base for concrete record classes,
' holding ten column values in private fields. Each property getter throws once the base class's
' IsAffected flag is set, so values cannot be read from an instance in that state. Each setter
' stores the value and records the change in the base class's DirtyFields and AssignmentParams
' collections, keyed by column name and "@param_" name. A setter refuses the assignment when
' ExpressionParams already holds that parameter. The constructors hand the connection,
' transaction, condition and lock flag to Fennoren.GenericWrapper and then fix Table, and
' SetFieldValuesToFieldMembers fills the fields from a data reader row.
#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region

#Region " Imports "

Imports System.Data

#End Region

''' <summary>
''' MustInherit, so only derived classes can be created; the Serializable attribute lets the private
''' field values travel with a serialized instance.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSalesCreditDebitinfo

    Inherits Fennoren.GenericWrapper

#Region " Field Members "

    ''' <summary>
    ''' Each m_ field mirrors the column of the same name; when a column is DBNull on load the field
    ''' keeps whatever it held before, which is the type's default on a fresh instance.
    ''' </summary>
    Private m_BillNumber As Integer

    Private m_BillDate As Date

    Private m_BillSeries As String

    Private m_BNumber As String

    Private m_CreditDebitId As Integer

    Private m_TransactionType As String

    Private m_Amount As Double

    Private m_BillTime As Date

    Private m_TransactionValidity As Boolean

    ''' <summary>
    ''' Being a Byte, this field only holds 0 to 255, and a larger database value makes CByte fail
    ''' during loading.
    ''' </summary>
    Private m_SeriesTransID As Byte

#End Region

#Region " Public Properties "

    Public Property BillNumber() As Integer
        Get
            ' Reading is blocked while IsAffected is true, so the field value cannot be read in
            ' that state even though it still exists.
            If IsAffected Then Throw New NoCurrentSalesCreditDebitInfoException

            Return m_BillNumber
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A column already bound to an expression parameter cannot also take a plain
                ' value, so the setter throws ExpressionFoundException naming the column instead
                ' of storing it.
                If ExpressionParams.ContainsKey("@param_BillNumber") Then
                    Throw New ExpressionFoundException("BillNumber")
                Else
                    m_BillNumber = Value
                    ' Both collections are written by key, so repeated sets keep a single entry:
                    ' setting BillNumber to 5 and then 7 leaves one "BillNumber" dirty entry and
                    ' AssignmentParams("@param_BillNumber") holding 7.
                    DirtyFields("BillNumber") = "BillNumber"
                    AssignmentParams("@param_BillNumber") = Value
                End If
            Else
                ' Writes are refused in the same state that blocks reads, so IsAffected locks the
                ' property both ways.
                Throw New NoCurrentSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property BillDate() As Date
        Get
            If IsAffected Then Throw New NoCurrentSalesCreditDebitInfoException

            Return m_BillDate
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                ' Same guard as BillNumber; every property in this class follows this check,
                ' store, mark dirty and record parameter order.
                If ExpressionParams.ContainsKey("@param_BillDate") Then
                    Throw New ExpressionFoundException("BillDate")
                Else
                    m_BillDate = Value
                    DirtyFields("BillDate") = "BillDate"
                    AssignmentParams("@param_BillDate") = Value
                End If
            Else
                Throw New NoCurrentSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property BillSeries() As String
        Get
            If IsAffected Then Throw New NoCurrentSalesCreditDebitInfoException

            Return m_BillSeries
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillSeries") Then
                    Throw New ExpressionFoundException("BillSeries")
                Else
                    ' A string setter accepts Nothing without checking and passes it unchanged
                    ' into AssignmentParams.
                    m_BillSeries = Value
                    DirtyFields("BillSeries") = "BillSeries"
                    AssignmentParams("@param_BillSeries") = Value
                End If
            Else
                Throw New NoCurrentSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property BNumber() As String
        Get
            If IsAffected Then Throw New NoCurrentSalesCreditDebitInfoException

            Return m_BNumber
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BNumber") Then
                    Throw New ExpressionFoundException("BNumber")
                Else
                    m_BNumber = Value
                    DirtyFields("BNumber") = "BNumber"
                    AssignmentParams("@param_BNumber") = Value
                End If
            Else
                Throw New NoCurrentSalesCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreditDebitId is an ordinary settable property here, so it is marked dirty and parameterised
    ''' like any other column when assigned.
    ''' </summary>
    Public Property CreditDebitId() As Integer
        Get
            If IsAffected Then Throw New NoCurrentSalesCreditDebitInfoException

            Return m_CreditDebitId
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreditDebitId") Then
                    Throw New ExpressionFoundException("CreditDebitId")
                Else
                    m_CreditDebitId = Value
                    DirtyFields("CreditDebitId") = "CreditDebitId"
                    AssignmentParams("@param_CreditDebitId") = Value
                End If
            Else
                Throw New NoCurrentSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property TransactionType() As String
        Get
            If IsAffected Then Throw New NoCurrentSalesCreditDebitInfoException

            Return m_TransactionType
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionType") Then
                    Throw New ExpressionFoundException("TransactionType")
                Else
                    m_TransactionType = Value
                    DirtyFields("TransactionType") = "TransactionType"
                    AssignmentParams("@param_TransactionType") = Value
                End If
            Else
                Throw New NoCurrentSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property Amount() As Double
        Get
            If IsAffected Then Throw New NoCurrentSalesCreditDebitInfoException

            Return m_Amount
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Amount") Then
                    Throw New ExpressionFoundException("Amount")
                Else
                    ' Amount is kept as a Double both in the field and in the recorded assignment
                    ' parameter.
                    m_Amount = Value
                    DirtyFields("Amount") = "Amount"
                    AssignmentParams("@param_Amount") = Value
                End If
            Else
                Throw New NoCurrentSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property BillTime() As Date
        Get
            If IsAffected Then Throw New NoCurrentSalesCreditDebitInfoException

            Return m_BillTime
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillTime") Then
                    Throw New ExpressionFoundException("BillTime")
                Else
                    ' BillTime is a separate Date column from BillDate, and each setter stores the
                    ' full Date value it is given.
                    m_BillTime = Value
                    DirtyFields("BillTime") = "BillTime"
                    AssignmentParams("@param_BillTime") = Value
                End If
            Else
                Throw New NoCurrentSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property TransactionValidity() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentSalesCreditDebitInfoException

            Return m_TransactionValidity
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    ' A Boolean column, loaded through CBool, so the stored database value must
                    ' convert to True or False.
                    m_TransactionValidity = Value
                    DirtyFields("TransactionValidity") = "TransactionValidity"
                    AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentSalesCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property SeriesTransID() As Byte
        Get
            If IsAffected Then Throw New NoCurrentSalesCreditDebitInfoException

            Return m_SeriesTransID
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = Value
                    DirtyFields("SeriesTransID") = "SeriesTransID"
                    AssignmentParams("@param_SeriesTransID") = Value
                End If
            Else
                Throw New NoCurrentSalesCreditDebitInfoException
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Table is set after MyBase.New returns, so anything the base constructor itself does runs
    ''' before the table name is assigned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "SalesCreditDebitinfo"
    End Sub

    ''' <summary>
    ''' Forwards the row condition and lock request to the base class; IsLockRequired defaults to
    ''' False and Transaction to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, _
                      ByVal Connection As IDbConnection, _
                      Optional ByVal Transaction As IDbTransaction = Nothing, _
                      Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Both constructors assign the same table name, so every derived instance is tied to
        ' SalesCreditDebitinfo.
        Table = "SalesCreditDebitinfo"
    End Sub

#End Region

#Region " Protected Methods "

    ''' <summary>
    ''' The caller must have the reader positioned on a row; each column is found by name with
    ''' GetOrdinal, tested for DBNull and then converted, so column order in the result set does not
    ''' matter.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A column name missing from the result set makes GetOrdinal throw
            ' IndexOutOfRangeException, which the first Catch turns into a message naming the
            ' table.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then
                m_BillNumber = CInt(Reader.GetValue(Reader.GetOrdinal("BillNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then
                m_BillDate = CDate(Reader.GetValue(Reader.GetOrdinal("BillDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillSeries")) Then
                m_BillSeries = CStr(Reader.GetValue(Reader.GetOrdinal("BillSeries")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then
                m_BNumber = CStr(Reader.GetValue(Reader.GetOrdinal("BNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditDebitId")) Then
                m_CreditDebitId = CInt(Reader.GetValue(Reader.GetOrdinal("CreditDebitId")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionType")) Then
                m_TransactionType = CStr(Reader.GetValue(Reader.GetOrdinal("TransactionType")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then
                m_Amount = CDbl(Reader.GetValue(Reader.GetOrdinal("Amount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillTime")) Then
                m_BillTime = CDate(Reader.GetValue(Reader.GetOrdinal("BillTime")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                ' Fields are filled in order, so on any failure the fields before the failing
                ' column already hold new values while later fields keep their old ones.
                m_SeriesTransID = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
            End If
        Catch ex As System.IndexOutOfRangeException
            ' The reader is closed before rethrowing, so after either failure the caller gets back
            ' a closed reader and cannot read further rows.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a conversion error from CInt, CDate or CByte, also closes
            ' the reader before the exception is passed on.
            Reader.Close()
            Throw ex
        End Try

    End Sub

#End Region

End Class
