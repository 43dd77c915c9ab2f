Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports Fennoren

<Serializable()> Public MustInherit Class GenericBundledProducts
    Inherits GenericWrapper

    ''' <summary>
    ''' Starts at 0 on a new object and changes only through the setter or through
    ''' SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_ProductCode As Integer
    ''' <summary>
    ''' ProductCode and BundledProductCode are independent Integer columns. Nothing here checks
    ''' that they differ or that either one refers to an existing product.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            ' The getter reads only the private field. It returns the last value set or loaded,
            ' not anything held in AssignmentParams or ExpressionParams.
            If Not Me.IsAffected Then
                Return Me.m_ProductCode
            Else
                Throw New NoCurrentBundledProductsException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The IsAffected check comes first. On an affected object the expression check and all
            ' bookkeeping are skipped, and the setter throws the same exception as the getter.
            If Not Me.IsAffected Then
                ' The setter refuses a column that already has an expression in
                ' ExpressionParams, so a plain value and an expression never compete for the
                ' same column.
                If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
                    ' This is thrown before any state changes, so a rejected assignment leaves the
                    ' field, DirtyFields and AssignmentParams as they were.
                    Throw New Fennoren.ExpressionFoundException("ProductCode")
                End If
                Me.m_ProductCode = Value
                ' Item assignment adds or overwrites. Setting the same property twice leaves one
                ' DirtyFields entry, keyed and valued by the column name.
                Me.DirtyFields.Item("ProductCode") = "ProductCode"
                ' The parameter value is overwritten each time: setting ProductCode to 5 and then
                ' to 7 leaves 7 under "@param_ProductCode". Setting a value equal to the current
                ' one still marks the column dirty.
                Me.AssignmentParams.Item("@param_ProductCode") = Value
            Else
                Throw New NoCurrentBundledProductsException
            End If

        End Set
    End Property
    Private m_BundledProductCode As Integer
    ''' <summary>
    ''' This uses the same IsAffected guard, expression check and bookkeeping as ProductCode, under
    ''' the column name BundledProductCode.
    ''' </summary>
    Public Property BundledProductCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_BundledProductCode
            Else
                Throw New NoCurrentBundledProductsException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BundledProductCode") Then
                    Throw New Fennoren.ExpressionFoundException("BundledProductCode")
                End If
                Me.m_BundledProductCode = Value
                Me.DirtyFields.Item("BundledProductCode") = "BundledProductCode"
                Me.AssignmentParams.Item("@param_BundledProductCode") = Value
            Else
                Throw New NoCurrentBundledProductsException
            End If

        End Set
    End Property
    Private m_BundledQuantity As Double
    ''' <summary>
    ''' BundledQuantity is a Double, so a fractional quantity such as 0.5 is kept as given. No
    ''' range check is made, and zero or negative values are accepted.
    ''' </summary>
    Public Property BundledQuantity() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_BundledQuantity
            Else
                Throw New NoCurrentBundledProductsException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BundledQuantity") Then
                    Throw New Fennoren.ExpressionFoundException("BundledQuantity")
                End If
                Me.m_BundledQuantity = Value
                Me.DirtyFields.Item("BundledQuantity") = "BundledQuantity"
                ' The Double goes into AssignmentParams exactly as given, so 0.5 is stored as 0.5
                ' with no rounding.
                Me.AssignmentParams.Item("@param_BundledQuantity") = Value
            Else
                Throw New NoCurrentBundledProductsException
            End If

        End Set
    End Property
    Private m_Cost As Double
    ''' <summary>
    ''' Cost accepts any Double, including zero and negative values.
    ''' </summary>
    Public Property Cost() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Cost
            Else
                Throw New NoCurrentBundledProductsException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Cost") Then
                    Throw New Fennoren.ExpressionFoundException("Cost")
                End If
                Me.m_Cost = Value
                Me.DirtyFields.Item("Cost") = "Cost"
                ' As with the other properties, the pending parameter for Cost is replaced on each
                ' successful set, so only the latest value is held.
                Me.AssignmentParams.Item("@param_Cost") = Value
            Else
                Throw New NoCurrentBundledProductsException
            End If

        End Set
    End Property
    Private m_IsStockReductionCompulsory As Boolean
    ''' <summary>
    ''' The Boolean properties start False on a new object. They follow the same guard, expression
    ''' check and dirty-marking as the numeric ones.
    ''' </summary>
    Public Property IsStockReductionCompulsory() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_IsStockReductionCompulsory
            Else
                Throw New NoCurrentBundledProductsException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsStockReductionCompulsory") Then
                    Throw New Fennoren.ExpressionFoundException("IsStockReductionCompulsory")
                End If
                Me.m_IsStockReductionCompulsory = Value
                Me.DirtyFields.Item("IsStockReductionCompulsory") = "IsStockReductionCompulsory"
                Me.AssignmentParams.Item("@param_IsStockReductionCompulsory") = Value
            Else
                Throw New NoCurrentBundledProductsException
            End If

        End Set
    End Property
    Private m_IsQuantityChangeable As Boolean
    Public Property IsQuantityChangeable() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_IsQuantityChangeable
            Else
                Throw New NoCurrentBundledProductsException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsQuantityChangeable") Then
                    Throw New Fennoren.ExpressionFoundException("IsQuantityChangeable")
                End If
                Me.m_IsQuantityChangeable = Value
                Me.DirtyFields.Item("IsQuantityChangeable") = "IsQuantityChangeable"
                Me.AssignmentParams.Item("@param_IsQuantityChangeable") = Value
            Else
                Throw New NoCurrentBundledProductsException
            End If

        End Set
    End Property
    ''' <summary>
    ''' Like the other Boolean fields, it keeps False until a setter runs or the reader supplies a
    ''' non-NULL value.
    ''' </summary>
    Private m_IsAutomaticBatchSelection As Boolean
    Public Property IsAutomaticBatchSelection() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_IsAutomaticBatchSelection
            Else
                Throw New NoCurrentBundledProductsException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsAutomaticBatchSelection") Then
                    Throw New Fennoren.ExpressionFoundException("IsAutomaticBatchSelection")
                End If
                Me.m_IsAutomaticBatchSelection = Value
                Me.DirtyFields.Item("IsAutomaticBatchSelection") = "IsAutomaticBatchSelection"
                Me.AssignmentParams.Item("@param_IsAutomaticBatchSelection") = Value
            Else
                Throw New NoCurrentBundledProductsException
            End If

        End Set
    End Property
    Private m_BundleType As Integer
    ''' <summary>
    ''' BundleType is stored as a bare Integer. No set of allowed values is enforced here.
    ''' </summary>
    Public Property BundleType() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_BundleType
            Else
                Throw New NoCurrentBundledProductsException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BundleType") Then
                    Throw New Fennoren.ExpressionFoundException("BundleType")
                End If
                Me.m_BundleType = Value
                Me.DirtyFields.Item("BundleType") = "BundleType"
                ' Whatever Integer is given goes into AssignmentParams under "@param_BundleType"
                ' unchanged.
                Me.AssignmentParams.Item("@param_BundleType") = Value
            Else
                Throw New NoCurrentBundledProductsException
            End If

        End Set
    End Property

    ''' <summary>
    ''' This constructor takes no Condition. The base receives only the connection and the optional
    ''' transaction, and the transaction defaults to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' As in the other constructor, Table is set only after the base constructor has run.
        Table = "BundledProducts"
    End Sub
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are all passed straight to the base constructor.
    ''' This class reads none of them itself.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Table is "BundledProducts" from here on. The missing-field error message in
        ' SetFieldValuesToFieldMembers reports that name.
        Table = "BundledProducts"
    End Sub
    ''' <summary>
    ''' Loads one row into the private fields without marking anything dirty. NULL columns are
    ''' skipped, so each field keeps its earlier value, which on a new object is 0 or False.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Each column is found by name through GetOrdinal, so the column order in the reader
        ' doesn't matter. All eight names must be present; a missing one is handled by the first
        ' catch below.
        Try
            ' CType to Integer converts from other numeric types. It raises OverflowException
            ' for a value outside Integer range, and the generic handler below catches that.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                ' Converting a boxed Double to Integer rounds half to even: 2.5 becomes 2 and 3.5
                ' becomes 4.
                Me.m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BundledProductCode")) Then
                Me.m_BundledProductCode = CType(Reader.GetValue(Reader.GetOrdinal("BundledProductCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BundledQuantity")) Then
                ' A Decimal or Integer column is widened to Double, so 3 becomes 3.0.
                Me.m_BundledQuantity = CType(Reader.GetValue(Reader.GetOrdinal("BundledQuantity")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cost")) Then
                Me.m_Cost = CType(Reader.GetValue(Reader.GetOrdinal("Cost")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsStockReductionCompulsory")) Then
                ' A numeric value converts so that zero gives False and any other value gives
                ' True. For example, 0 gives False and 1 or -1 gives True.
                Me.m_IsStockReductionCompulsory = CType(Reader.GetValue(Reader.GetOrdinal("IsStockReductionCompulsory")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsQuantityChangeable")) Then
                Me.m_IsQuantityChangeable = CType(Reader.GetValue(Reader.GetOrdinal("IsQuantityChangeable")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsAutomaticBatchSelection")) Then
                Me.m_IsAutomaticBatchSelection = CType(Reader.GetValue(Reader.GetOrdinal("IsAutomaticBatchSelection")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BundleType")) Then
                ' BundleType is loaded like the other columns, with no check of which Integer
                ' values occur.
                Me.m_BundleType = CType(Reader.GetValue(Reader.GetOrdinal("BundleType")), Integer)
            End If
        Catch ex As IndexOutOfRangeException
            ' The reader is closed in both handlers before rethrowing. On any failure the caller
            ' is left with a closed reader. Fields assigned earlier in the Try keep their new
            ' values, while the fields after the failing column keep their old ones.
            Reader.Close()
            ' The message is built from ex.Message and Table. If ex.Message is just the column
            ' name, such as Cost, the text reads "The Field Cost does not exist in table
            ' BundledProducts".
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as an InvalidCastException or OverflowException from CType,
            ' closes the reader and passes the same exception object on to the caller.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
