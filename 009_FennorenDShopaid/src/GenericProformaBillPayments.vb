' Represents one row of the ProformaBillPayments table as an abstract wrapper over GenericWrapper,
' with one private field per column. Every property getter and setter first checks IsAffected and
' throws NoCurrentProformaBillPaymentsException when it is set, so values can be read or written
' only while the object stands for a current row. A setter stores the value, records the column in
' DirtyFields and puts the value into AssignmentParams under an "@param_" key. If ExpressionParams
' already holds that key, the setter throws ExpressionFoundException instead.
' SetFieldValuesToFieldMembers fills the fields from a data reader, and the shared DeleteAll
' overloads remove rows through a caller-supplied command.
Option Explicit On
Imports Fennoren


''' <summary>
''' Serializable lets .NET serialization copy the field values below. MustInherit means instances
''' come only from derived classes, which reach the protected constructors.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericProformaBillPayments
    Inherits GenericWrapper
    
    #Region " Field Members "
    
    '/* 
    '* Declare private variables for each piece of data (field) you
    '* need to hold.
    '*/
    Private m_SeriesTransID As Integer
    ''' <summary>
    ''' Each field keeps its type default (0, Nothing, False or Date.MinValue) until a setter or
    ''' SetFieldValuesToFieldMembers assigns it. A NULL column never overwrites it.
    ''' </summary>
    Private m_SeriesName As String
    Private m_TerminalNumber As Integer
    Private m_BillNumber As Integer
    Private m_BillDate As Date
    Private m_BNumber As String
    Private m_PaymentMode As String
    Private m_ModeType As String
    Private m_ModeValue As String
    Private m_Amount As Double
    Private m_TransactionValidity As Integer
    Private m_ReturnAdjusted As Boolean
    
    #End Region
    
    #Region " Properties "
    ''' <summary>
    ''' Every property below follows this same pattern, so a change to the guard or bookkeeping
    ''' steps has to be repeated in all twelve.
    ''' </summary>
    Public Property SeriesTransID() As Integer
        Get
            ' A getter fails rather than returning a stale field once IsAffected is set.
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                Return m_SeriesTransID
            End If
        End Get
    
        Set(ByVal Value As Integer)
            ' IsAffected is tested before ExpressionParams, so on an affected object the
            ' no-current-row exception wins even if an expression is registered for this column.
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                ' The key must match the "@param_" name used in AssignmentParams below. A column
                ' already bound to an expression cannot also take a plain value.
                If Me.ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = Value
                    ' DirtyFields and AssignmentParams are written by key, so setting
                    ' SeriesTransID twice, say to 3 and then 7, still targets one entry per
                    ' collection, and AssignmentParams ends up holding 7.
                    Me.DirtyFields("SeriesTransID") = "SeriesTransID"
                    ' The boxed value is kept alongside the field, so the parameter and
                    ' m_SeriesTransID agree after each successful set.
                    Me.AssignmentParams("@param_SeriesTransID") = Value
                End If
            End If
        End Set
    End Property
    
    Public Property SeriesName() As String
        Get
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                Return m_SeriesName
            End If
        End Get
    
        Set(ByVal Value As String)
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                If Me.ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    ' The value is stored as given, including Nothing, and is still marked dirty.
                    m_SeriesName = Value
                    Me.DirtyFields("SeriesName") = "SeriesName"
                    Me.AssignmentParams("@param_SeriesName") = Value
                End If
            End If
        End Set
    End Property
    
    Public Property TerminalNumber() As Integer
        Get
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                Return m_TerminalNumber
            End If
        End Get
    
        Set(ByVal Value As Integer)
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                If Me.ExpressionParams.ContainsKey("@param_TerminalNumber") Then
                    Throw New ExpressionFoundException("TerminalNumber")
                Else
                    m_TerminalNumber = Value
                    Me.DirtyFields("TerminalNumber") = "TerminalNumber"
                    Me.AssignmentParams("@param_TerminalNumber") = Value
                End If
            End If
        End Set
    End Property
    
    Public Property BillNumber() As Integer
        Get
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                Return m_BillNumber
            End If
        End Get
    
        Set(ByVal Value As Integer)
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                If Me.ExpressionParams.ContainsKey("@param_BillNumber") Then
                    Throw New ExpressionFoundException("BillNumber")
                Else
                    m_BillNumber = Value
                    Me.DirtyFields("BillNumber") = "BillNumber"
                    Me.AssignmentParams("@param_BillNumber") = Value
                End If
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Date is a value type, so an unloaded BillDate reads as Date.MinValue, not Nothing.
    ''' </summary>
    Public Property BillDate() As Date
        Get
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                Return m_BillDate
            End If
        End Get
    
        Set(ByVal Value As Date)
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                If Me.ExpressionParams.ContainsKey("@param_BillDate") Then
                    Throw New ExpressionFoundException("BillDate")
                Else
                    m_BillDate = Value
                    Me.DirtyFields("BillDate") = "BillDate"
                    Me.AssignmentParams("@param_BillDate") = Value
                End If
            End If
        End Set
    End Property
    
    Public Property BNumber() As String
        Get
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                Return m_BNumber
            End If
        End Get
    
        Set(ByVal Value As String)
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                If Me.ExpressionParams.ContainsKey("@param_BNumber") Then
                    Throw New ExpressionFoundException("BNumber")
                Else
                    m_BNumber = Value
                    Me.DirtyFields("BNumber") = "BNumber"
                    Me.AssignmentParams("@param_BNumber") = Value
                End If
            End If
        End Set
    End Property
    
    Public Property PaymentMode() As String
        Get
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                Return m_PaymentMode
            End If
        End Get
    
        Set(ByVal Value As String)
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                If Me.ExpressionParams.ContainsKey("@param_PaymentMode") Then
                    Throw New ExpressionFoundException("PaymentMode")
                Else
                    m_PaymentMode = Value
                    Me.DirtyFields("PaymentMode") = "PaymentMode"
                    Me.AssignmentParams("@param_PaymentMode") = Value
                End If
            End If
        End Set
    End Property
    
    Public Property ModeType() As String
        Get
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                Return m_ModeType
            End If
        End Get
    
        Set(ByVal Value As String)
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                If Me.ExpressionParams.ContainsKey("@param_ModeType") Then
                    Throw New ExpressionFoundException("ModeType")
                Else
                    m_ModeType = Value
                    Me.DirtyFields("ModeType") = "ModeType"
                    Me.AssignmentParams("@param_ModeType") = Value
                End If
            End If
        End Set
    End Property
    
    Public Property ModeValue() As String
        Get
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                Return m_ModeValue
            End If
        End Get
    
        Set(ByVal Value As String)
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                If Me.ExpressionParams.ContainsKey("@param_ModeValue") Then
                    Throw New ExpressionFoundException("ModeValue")
                Else
                    m_ModeValue = Value
                    Me.DirtyFields("ModeValue") = "ModeValue"
                    Me.AssignmentParams("@param_ModeValue") = Value
                End If
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Amount is held as Double, so a database decimal such as 150.75 becomes the nearest Double
    ''' value.
    ''' </summary>
    Public Property Amount() As Double
        Get
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                Return m_Amount
            End If
        End Get
    
        Set(ByVal Value As Double)
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                If Me.ExpressionParams.ContainsKey("@param_Amount") Then
                    Throw New ExpressionFoundException("Amount")
                Else
                    m_Amount = Value
                    Me.DirtyFields("Amount") = "Amount"
                    Me.AssignmentParams("@param_Amount") = Value
                End If
            End If
        End Set
    End Property
    
    Public Property TransactionValidity() As Integer
        Get
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                Return m_TransactionValidity
            End If
        End Get
    
        Set(ByVal Value As Integer)
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    Me.DirtyFields("TransactionValidity") = "TransactionValidity"
                    Me.AssignmentParams("@param_TransactionValidity") = Value
                End If
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' ReturnAdjusted defaults to False until loaded or set.
    ''' </summary>
    Public Property ReturnAdjusted() As Boolean
        Get
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                Return m_ReturnAdjusted
            End If
        End Get
    
        Set(ByVal Value As Boolean)
            If Me.IsAffected Then
                Throw New NoCurrentProformaBillPaymentsException
            Else
                If Me.ExpressionParams.ContainsKey("@param_ReturnAdjusted") Then
                    Throw New ExpressionFoundException("ReturnAdjusted")
                Else
                    m_ReturnAdjusted = Value
                    Me.DirtyFields("ReturnAdjusted") = "ReturnAdjusted"
                    Me.AssignmentParams("@param_ReturnAdjusted") = Value
                End If
            End If
        End Set
    End Property
    #End Region
    
    #Region " Constructors "
    ''' <summary>
    ''' Table is assigned after the base constructor returns, so any work the base constructor does
    ''' sees Table before it is set to "ProformaBillPayments".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "ProformaBillPayments"
    End Sub
    
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed to the base constructor unchanged; only
    ''' the table name is fixed here.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ProformaBillPayments"
    End Sub
    #End Region
    
    #Region " Methods "
    
    '/// <summary>
    '/// Loads an instance of the class from the fields containing values from
    '/// the database.
    '/// </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' The reader must already be positioned on a row. Fields are written directly, not through
        ' the properties, so loading neither checks IsAffected nor touches DirtyFields or
        ' AssignmentParams.
        Try
            
            ' Each column is found by name through GetOrdinal, so column order in the query does
            ' not matter, but a column absent from the result makes GetOrdinal throw and stops the
            ' load part-way.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                ' CType converts the boxed column value. An integer column converts directly; a
                ' text or decimal value that cannot convert throws and is passed on by the Catch.
                m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")),Integer)
            End If
            
            ' A NULL SeriesName leaves m_SeriesName with whatever it held before, Nothing on a
            ' fresh object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")),String)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
                m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")),Integer)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then
                m_BillNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillNumber")),Integer)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then
                ' A NULL BillDate keeps the previous date rather than clearing it.
                m_BillDate = CType(Reader.GetValue(Reader.GetOrdinal("BillDate")),Date)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then
                m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")),String)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then
                m_PaymentMode = CType(Reader.GetValue(Reader.GetOrdinal("PaymentMode")),String)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModeType")) Then
                m_ModeType = CType(Reader.GetValue(Reader.GetOrdinal("ModeType")),String)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModeValue")) Then
                m_ModeValue = CType(Reader.GetValue(Reader.GetOrdinal("ModeValue")),String)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then
                ' A NULL Amount leaves the earlier value, so reloading a reused object can carry
                ' over an old amount.
                m_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Amount")),Double)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")),Integer)
            End If
            
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnAdjusted")) Then
                ' CType to Boolean turns a bit column straight into True or False; a numeric
                ' column gives False for 0 and True for any other value.
                m_ReturnAdjusted = CType(Reader.GetValue(Reader.GetOrdinal("ReturnAdjusted")),Boolean)
            End If
            
        Catch ex As Exception
            ' Any failure, such as a missing column or a failed conversion, leaves the fields
            ' already assigned in place and raises the exception to the caller.
            Throw ex
        End Try
    End Sub
    
    ''' <summary>
    ''' The caller's command is reused: its Connection, CommandText and Transaction are overwritten.
    ''' Passing no transaction sets Transaction to Nothing.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            Dim sqlStatement As String
            ' With no WHERE clause, every row in the table is removed.
            sqlStatement = "DELETE FROM ProformaBillPayments"
            With Cmd
                .Connection = Con
                .CommandText = sqlStatement
                .Transaction = Trans
                ' ExecuteNonQuery's affected-row count becomes the result, so a table holding 5
                ' rows returns 5 and an empty table returns 0.
                DeleteAll = .ExecuteNonQuery
            End With
        Catch exp As Exception
            Throw exp
        End Try
    End Function
    
    ''' <summary>
    ''' This overload deletes only rows matching Condition, with the same command reuse and return
    ''' value as the overload above.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            Dim sqlStatement As String
            ' Condition is appended as raw SQL text after "WHERE ", so "BillNumber = 12" yields
            ' "DELETE FROM ProformaBillPayments WHERE BillNumber = 12". It must be a complete,
            ' valid predicate in the database's own syntax.
            sqlStatement = "DELETE FROM ProformaBillPayments WHERE " + Condition
            With Cmd
                .Connection = Con
                .CommandText = sqlStatement
                .Transaction = Trans
                ' The count returned covers only rows the condition matched, so a condition
                ' matching nothing returns 0.
                DeleteAll = .ExecuteNonQuery
            End With
        Catch exp As Exception
            ' Errors from the command, such as invalid condition syntax, reach the caller
            ' unchanged in type.
            Throw exp
        End Try
    End Function
    #End Region
End Class
