' Holds one row of the PendingProductions table in typed members and lets callers read and change
' it through properties, while the database work stays in GenericWrapper. Every property getter
' and setter first checks the base IsAffected flag and throws NoCurrentPendingProductionException
' when it is True. A setter refuses a field whose parameter already appears in ExpressionParams.
' Otherwise it updates the member, records the field name in DirtyFields and records the value in
' AssignmentParams under "@param_" plus the field name. SetFieldValuesToFieldMembers copies a data
' reader row into the members, and both constructors set Table to "PendingProductions" once the
' base constructor has returned.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

''' <summary>
''' Declared MustInherit and given only Protected constructors, so an instance can be created only
''' through a derived class.
''' </summary>
<Serializable()> Public MustInherit Class GenericPendingProduction
    Inherits GenericWrapper

#Region " FIELD MEMBERS "
    ''' <summary>
    ''' Each member mirrors the column of the same name and changes only through its property setter
    ''' or SetFieldValuesToFieldMembers; a member whose column is null in the reader keeps its
    ''' previous value, which on a new object is 0, Nothing or DateTime.MinValue.
    ''' </summary>
    Private m_ID As Int32
    Private m_IssueDate As System.DateTime
    Private m_IssueSeries As String
    Private m_IssueNumber As Int32
    Private m_ProductionCenterCode As Int32
    Private m_OutputProduct As Int32
    Private m_RecipeCode As Int32
    Private m_ExpectedOutputQuantity As Double
    Private m_AlreadyProducedQuantity As Double
    Private m_WastageQuantity As Double
    Private m_LastReceiptDate As System.DateTime
    Private m_LastReceiptSeries As String
    Private m_LastReceiptNumber As Int32
#End Region

#Region " PROPERTIES "
    Public Property ID() As Int32
        Get
            ' Reading is allowed only while IsAffected is False; in any other state control falls
            ' through to the exception below and the member's value is not returned.
            If MyBase.IsAffected = False Then
                Return m_ID
            End If
            Throw New NoCurrentPendingProductionException
        End Get
        Set(ByVal Value As Int32)
            If MyBase.IsAffected = False Then
                ' A field already bound to an expression cannot also take a plain value, so the
                ' setter throws ExpressionFoundException before touching m_ID, DirtyFields or
                ' AssignmentParams, and all three stay unchanged.
                If MyBase.ExpressionParams.ContainsKey("@param_ID") = True Then
                    Throw New ExpressionFoundException("ID")
                End If
                m_ID = Value
                ' Both collections are written by key, so setting the same property twice writes
                ' the same key again and the later value takes the place of the earlier one.
                DirtyFields.Item("ID") = "ID"
                AssignmentParams.Item("@param_ID") = Value
            Else
                Throw New NoCurrentPendingProductionException
            End If
        End Set
    End Property

    Public Property IssueDate() As System.DateTime
        Get
            If MyBase.IsAffected = False Then
                Return m_IssueDate
            End If
            Throw New NoCurrentPendingProductionException
        End Get
        Set(ByVal Value As System.DateTime)
            If MyBase.IsAffected = False Then
                ' The expression check uses "@param_IssueDate", the same key this setter writes to
                ' AssignmentParams, so if either spelling changes the other must change with it,
                ' or the check stops matching the assigned parameter.
                If MyBase.ExpressionParams.ContainsKey("@param_IssueDate") = True Then
                    Throw New ExpressionFoundException("IssueDate")
                End If
                m_IssueDate = Value
                DirtyFields.Item("IssueDate") = "IssueDate"
                AssignmentParams.Item("@param_IssueDate") = Value
            Else
                Throw New NoCurrentPendingProductionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String members may hold Nothing, either because a setter was given Nothing or because the
    ''' column was null when a fresh object was loaded.
    ''' </summary>
    Public Property IssueSeries() As String
        Get
            If MyBase.IsAffected = False Then
                Return m_IssueSeries
            End If
            Throw New NoCurrentPendingProductionException
        End Get
        Set(ByVal Value As String)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_IssueSeries") = True Then
                    Throw New ExpressionFoundException("IssueSeries")
                End If
                m_IssueSeries = Value
                DirtyFields.Item("IssueSeries") = "IssueSeries"
                AssignmentParams.Item("@param_IssueSeries") = Value
            Else
                Throw New NoCurrentPendingProductionException
            End If
        End Set
    End Property

    Public Property IssueNumber() As Int32
        Get
            If MyBase.IsAffected = False Then
                Return m_IssueNumber
            End If
            Throw New NoCurrentPendingProductionException
        End Get
        Set(ByVal Value As Int32)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_IssueNumber") = True Then
                    Throw New ExpressionFoundException("IssueNumber")
                End If
                m_IssueNumber = Value
                DirtyFields.Item("IssueNumber") = "IssueNumber"
                AssignmentParams.Item("@param_IssueNumber") = Value
            Else
                Throw New NoCurrentPendingProductionException
            End If
        End Set
    End Property

    Public Property ProductionCenterCode() As Int32
        Get
            If MyBase.IsAffected = False Then
                Return m_ProductionCenterCode
            End If
            Throw New NoCurrentPendingProductionException
        End Get
        Set(ByVal Value As Int32)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_ProductionCenterCode") = True Then
                    Throw New ExpressionFoundException("ProductionCenterCode")
                End If
                m_ProductionCenterCode = Value
                DirtyFields.Item("ProductionCenterCode") = "ProductionCenterCode"
                AssignmentParams.Item("@param_ProductionCenterCode") = Value
            Else
                Throw New NoCurrentPendingProductionException
            End If
        End Set
    End Property

    Public Property OutputProduct() As Int32
        Get
            If MyBase.IsAffected = False Then
                Return m_OutputProduct
            End If
            Throw New NoCurrentPendingProductionException
        End Get
        Set(ByVal Value As Int32)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_OutputProduct") = True Then
                    Throw New ExpressionFoundException("OutputProduct")
                End If
                m_OutputProduct = Value
                DirtyFields.Item("OutputProduct") = "OutputProduct"
                AssignmentParams.Item("@param_OutputProduct") = Value
            Else
                Throw New NoCurrentPendingProductionException
            End If
        End Set
    End Property

    Public Property RecipeCode() As Int32
        Get
            If MyBase.IsAffected = False Then
                Return m_RecipeCode
            End If
            Throw New NoCurrentPendingProductionException
        End Get
        Set(ByVal Value As Int32)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_RecipeCode") = True Then
                    Throw New ExpressionFoundException("RecipeCode")
                End If
                m_RecipeCode = Value
                DirtyFields.Item("RecipeCode") = "RecipeCode"
                AssignmentParams.Item("@param_RecipeCode") = Value
            Else
                Throw New NoCurrentPendingProductionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The three quantities are stored exactly as given; no setter compares ExpectedOutputQuantity,
    ''' AlreadyProducedQuantity and WastageQuantity with each other or rejects negative values, so
    ''' setting one never changes another.
    ''' </summary>
    Public Property ExpectedOutputQuantity() As Double
        Get
            If MyBase.IsAffected = False Then
                Return m_ExpectedOutputQuantity
            End If
            Throw New NoCurrentPendingProductionException
        End Get
        Set(ByVal Value As Double)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_ExpectedOutputQuantity") = True Then
                    Throw New ExpressionFoundException("ExpectedOutputQuantity")
                End If
                m_ExpectedOutputQuantity = Value
                DirtyFields.Item("ExpectedOutputQuantity") = "ExpectedOutputQuantity"
                AssignmentParams.Item("@param_ExpectedOutputQuantity") = Value
            Else
                Throw New NoCurrentPendingProductionException
            End If
        End Set
    End Property

    Public Property AlreadyProducedQuantity() As Double
        Get
            If MyBase.IsAffected = False Then
                Return m_AlreadyProducedQuantity
            End If
            Throw New NoCurrentPendingProductionException
        End Get
        Set(ByVal Value As Double)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_AlreadyProducedQuantity") = True Then
                    Throw New ExpressionFoundException("AlreadyProducedQuantity")
                End If
                m_AlreadyProducedQuantity = Value
                DirtyFields.Item("AlreadyProducedQuantity") = "AlreadyProducedQuantity"
                AssignmentParams.Item("@param_AlreadyProducedQuantity") = Value
            Else
                Throw New NoCurrentPendingProductionException
            End If
        End Set
    End Property

    Public Property WastageQuantity() As Double
        Get
            If MyBase.IsAffected = False Then
                Return m_WastageQuantity
            End If
            Throw New NoCurrentPendingProductionException
        End Get
        Set(ByVal Value As Double)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_WastageQuantity") = True Then
                    Throw New ExpressionFoundException("WastageQuantity")
                End If
                m_WastageQuantity = Value
                DirtyFields.Item("WastageQuantity") = "WastageQuantity"
                AssignmentParams.Item("@param_WastageQuantity") = Value
            Else
                Throw New NoCurrentPendingProductionException
            End If
        End Set
    End Property

    ''' <summary>
    ''' LastReceiptDate, LastReceiptSeries and LastReceiptNumber follow the same guard and tracking
    ''' as the Issue fields, and none of their setters derives one value from another.
    ''' </summary>
    Public Property LastReceiptDate() As System.DateTime
        Get
            If MyBase.IsAffected = False Then
                Return m_LastReceiptDate
            End If
            Throw New NoCurrentPendingProductionException
        End Get
        Set(ByVal Value As System.DateTime)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_LastReceiptDate") = True Then
                    Throw New ExpressionFoundException("LastReceiptDate")
                End If
                m_LastReceiptDate = Value
                DirtyFields.Item("LastReceiptDate") = "LastReceiptDate"
                AssignmentParams.Item("@param_LastReceiptDate") = Value
            Else
                Throw New NoCurrentPendingProductionException
            End If
        End Set
    End Property

    Public Property LastReceiptSeries() As String
        Get
            If MyBase.IsAffected = False Then
                Return m_LastReceiptSeries
            End If
            Throw New NoCurrentPendingProductionException
        End Get
        Set(ByVal Value As String)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_LastReceiptSeries") = True Then
                    Throw New ExpressionFoundException("LastReceiptSeries")
                End If
                m_LastReceiptSeries = Value
                DirtyFields.Item("LastReceiptSeries") = "LastReceiptSeries"
                AssignmentParams.Item("@param_LastReceiptSeries") = Value
            Else
                Throw New NoCurrentPendingProductionException
            End If
        End Set
    End Property

    Public Property LastReceiptNumber() As Int32
        Get
            If MyBase.IsAffected = False Then
                Return m_LastReceiptNumber
            End If
            Throw New NoCurrentPendingProductionException
        End Get
        Set(ByVal Value As Int32)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_LastReceiptNumber") = True Then
                    Throw New ExpressionFoundException("LastReceiptNumber")
                End If
                m_LastReceiptNumber = Value
                DirtyFields.Item("LastReceiptNumber") = "LastReceiptNumber"
                AssignmentParams.Item("@param_LastReceiptNumber") = Value
            Else
                Throw New NoCurrentPendingProductionException
            End If
        End Set
    End Property


#End Region

#Region " CONSTRUCTORS "
    ''' <summary>
    ''' Used for a new record: the connection and optional transaction go to the base constructor
    ''' first, and only after that call returns is Table set to "PendingProductions", so any code in
    ''' the base constructor runs before this assignment.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' New operations
        MyBase.New(Connection, Transaction)
        ' Change the current table from the base class to the self one
        Table = "PendingProductions"
    End Sub

    ''' <summary>
    ''' The Condition string and the lock flag, which defaults to False, are handed unchanged to the
    ''' base constructor; Table is assigned only after that call returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
    Optional ByVal Transaction As IDbTransaction = Nothing, _
    Optional ByVal IsLockRequired As Boolean = False)
        ' Retrieve a record based on a condition
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Change the current table from the base class to the self one
        Table = "PendingProductions"
    End Sub
#End Region

#Region " Protected Methods "
    ''' <summary>
    ''' Reads each column by name, so column order in the query does not matter but every listed
    ''' name must be present. A value is assigned only when it is not DBNull, and the Object
    ''' returned by GetValue is converted implicitly to the member's type. It is Overridable so a
    ''' derived class can change how a row is read. The reader is closed here only on failure and
    ''' stays open for the caller after a successful read.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal is called twice per column, once for the null test and once for the read;
            ' a column missing from the reader raises IndexOutOfRangeException at the first call,
            ' before any later column is read.
            If Reader.IsDBNull(Reader.GetOrdinal("ID")) = False Then _
                m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
            If Reader.IsDBNull(Reader.GetOrdinal("IssueDate")) = False Then _
                m_IssueDate = Reader.GetValue(Reader.GetOrdinal("IssueDate"))
            If Reader.IsDBNull(Reader.GetOrdinal("IssueSeries")) = False Then _
                m_IssueSeries = Reader.GetValue(Reader.GetOrdinal("IssueSeries"))
            If Reader.IsDBNull(Reader.GetOrdinal("IssueNumber")) = False Then _
                m_IssueNumber = Reader.GetValue(Reader.GetOrdinal("IssueNumber"))
            If Reader.IsDBNull(Reader.GetOrdinal("ProductionCenterCode")) = False Then _
                m_ProductionCenterCode = Reader.GetValue(Reader.GetOrdinal("ProductionCenterCode"))
            If Reader.IsDBNull(Reader.GetOrdinal("OutputProduct")) = False Then _
                m_OutputProduct = Reader.GetValue(Reader.GetOrdinal("OutputProduct"))
            If Reader.IsDBNull(Reader.GetOrdinal("RecipeCode")) = False Then _
                m_RecipeCode = Reader.GetValue(Reader.GetOrdinal("RecipeCode"))
            If Reader.IsDBNull(Reader.GetOrdinal("ExpectedOutputQuantity")) = False Then _
                m_ExpectedOutputQuantity = Reader.GetValue(Reader.GetOrdinal("ExpectedOutputQuantity"))
            If Reader.IsDBNull(Reader.GetOrdinal("AlreadyProducedQuantity")) = False Then _
                m_AlreadyProducedQuantity = Reader.GetValue(Reader.GetOrdinal("AlreadyProducedQuantity"))
            If Reader.IsDBNull(Reader.GetOrdinal("WastageQuantity")) = False Then _
                m_WastageQuantity = Reader.GetValue(Reader.GetOrdinal("WastageQuantity"))
            If Reader.IsDBNull(Reader.GetOrdinal("LastReceiptDate")) = False Then _
                m_LastReceiptDate = Reader.GetValue(Reader.GetOrdinal("LastReceiptDate"))
            If Reader.IsDBNull(Reader.GetOrdinal("LastReceiptSeries")) = False Then _
                m_LastReceiptSeries = Reader.GetValue(Reader.GetOrdinal("LastReceiptSeries"))
            If Reader.IsDBNull(Reader.GetOrdinal("LastReceiptNumber")) = False Then _
                m_LastReceiptNumber = Reader.GetValue(Reader.GetOrdinal("LastReceiptNumber"))
        Catch err As IndexOutOfRangeException
            ' Closing before the exception leaves means no reader stays open after a failed load,
            ' since the caller gets an exception instead of a filled object.
            Reader.Close()
            ' The message from the out-of-range exception is wrapped in an ApplicationException
            ' naming the table, so the caller sees the current value of Table in the text rather
            ' than the raw reader error.
            Throw New ApplicationException("The Field " & err.Message & " does not exist in table " & Table)
        Catch err As Exception
            ' Any other failure, such as a value that cannot be converted to the member's type,
            ' also closes the reader and is thrown on to the caller.
            Reader.Close()
            Throw err
        End Try
    End Sub
#End Region

End Class
