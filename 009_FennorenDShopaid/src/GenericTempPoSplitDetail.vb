Imports Fennoren

''' <summary>
'''  Generic class based on <see cref="Fennoren.GenericWrapper"/> for dealing with data in the <c>TempPoSplitDetail</c> database table
''' </summary>
<Serializable()> _
Public MustInherit Class GenericTempPoSplitDetail
    Inherits GenericWrapper

#Region " Private Member Variables "
    ''' <summary>Member variable for the <see cref="PONumber"/> database field.</summary>
    Private m_PONumber As String
    ''' <summary>Member variable for the <see cref="PODate"/> database field.</summary>
    Private m_PODate As Date
    ''' <summary>Member variable for the <see cref="ProductCode"/> database field.</summary>
    Private m_ProductCode As Integer
    ''' <summary>Member variable for the <see cref="Levels"/> database field.</summary>
    Private m_Levels As Integer
    ''' <summary>Member variable for the <see cref="ratio"/> database field.</summary>
    Private m_ratio As Double
    ''' <summary>Member variable for the <see cref="POid"/> database field.</summary>
    Private m_POid As Integer
    ''' <summary>Member variable for the <see cref="Qty"/> database field.</summary>
    Private m_Qty As Double
    ''' <summary>Member variable for the <see cref="FreeQty"/> database field.</summary>
    Private m_FreeQty As Double
#End Region

#Region " Public Properties "
    ''' <summary>
    '''  Represents the <c>PONumber</c> field in the <c>TempPoSplitDetail</c> table.
    ''' </summary>
    ''' <value>Type: System.String</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPoSplitDetailException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property PONumber() As String
        Get
            ' Every read checks IsAffected() first and throws rather than returning the
            ' member; the same check guards each property in this class.
            If Not IsAffected() Then
                Return m_PONumber
            Else
                Throw New NoCurrentTempPoSplitDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                ' A column holds either a pending expression or a pending literal, never both.
                ' The key tested must equal the one written to AssignmentParams below.
                If Not ExpressionParams.ContainsKey("@param_PONumber") Then
                    ' The member changes before DirtyFields and AssignmentParams are updated.
                    ' If either later step fails, the getter shows a value that has no
                    ' recorded change.
                    m_PONumber = Value
                    DirtyFields.Item("PONumber") = "PONumber"
                    AssignmentParams.Item("@param_PONumber") = Value
                Else
                    Throw New ExpressionFoundException("PONumber")
                End If
            Else
                Throw New NoCurrentTempPoSplitDetailException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>PODate</c> field in the <c>TempPoSplitDetail</c> table.
    ''' </summary>
    ''' <value>Type: System.DateTime</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPoSplitDetailException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property PODate() As Date
        Get
            If Not IsAffected() Then
                Return m_PODate
            Else
                Throw New NoCurrentTempPoSplitDetailException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_PODate") Then
                    m_PODate = Value
                    DirtyFields.Item("PODate") = "PODate"
                    AssignmentParams.Item("@param_PODate") = Value
                Else
                    Throw New ExpressionFoundException("PODate")
                End If
            Else
                Throw New NoCurrentTempPoSplitDetailException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>ProductCode</c> field in the <c>TempPoSplitDetail</c> table.
    ''' </summary>
    ''' <value>Type: System.Int32</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPoSplitDetailException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property ProductCode() As Integer
        Get
            If Not IsAffected() Then
                Return m_ProductCode
            Else
                Throw New NoCurrentTempPoSplitDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_ProductCode") Then
                    m_ProductCode = Value
                    DirtyFields.Item("ProductCode") = "ProductCode"
                    AssignmentParams.Item("@param_ProductCode") = Value
                Else
                    Throw New ExpressionFoundException("ProductCode")
                End If
            Else
                Throw New NoCurrentTempPoSplitDetailException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>Levels</c> field in the <c>TempPoSplitDetail</c> table.
    ''' </summary>
    ''' <value>Type: System.Int32</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPoSplitDetailException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property Levels() As Integer
        Get
            If Not IsAffected() Then
                Return m_Levels
            Else
                Throw New NoCurrentTempPoSplitDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_Levels") Then
                    m_Levels = Value
                    DirtyFields.Item("Levels") = "Levels"
                    AssignmentParams.Item("@param_Levels") = Value
                Else
                    Throw New ExpressionFoundException("Levels")
                End If
            Else
                Throw New NoCurrentTempPoSplitDetailException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>ratio</c> field in the <c>TempPoSplitDetail</c> table.
    ''' </summary>
    ''' <value>Type: System.Double</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPoSplitDetailException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property ratio() As Double
        Get
            If Not IsAffected() Then
                Return m_ratio
            Else
                Throw New NoCurrentTempPoSplitDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_ratio") Then
                    ' ratio is a Double, so a value like 0.1 is held as the nearest binary
                    ' fraction and products with it can carry small rounding differences.
                    m_ratio = Value
                    DirtyFields.Item("ratio") = "ratio"
                    AssignmentParams.Item("@param_ratio") = Value
                Else
                    Throw New ExpressionFoundException("ratio")
                End If
            Else
                Throw New NoCurrentTempPoSplitDetailException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>POid</c> field in the <c>TempPoSplitDetail</c> table.
    ''' </summary>
    ''' <value>Type: System.Int32</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPoSplitDetailException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property POid() As Integer
        Get
            If Not IsAffected() Then
                Return m_POid
            Else
                Throw New NoCurrentTempPoSplitDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_POid") Then
                    ' POid is an Integer while PONumber here is a String; each setter records
                    ' only its own column.
                    m_POid = Value
                    DirtyFields.Item("POid") = "POid"
                    AssignmentParams.Item("@param_POid") = Value
                Else
                    Throw New ExpressionFoundException("POid")
                End If
            Else
                Throw New NoCurrentTempPoSplitDetailException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>Qty</c> field in the <c>TempPoSplitDetail</c> table.
    ''' </summary>
    ''' <value>Type: System.Double</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPoSplitDetailException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property Qty() As Double
        Get
            If Not IsAffected() Then
                Return m_Qty
            Else
                Throw New NoCurrentTempPoSplitDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_Qty") Then
                    ' Qty and FreeQty are recorded separately; setting Qty leaves FreeQty and
                    ' its pending value untouched.
                    m_Qty = Value
                    DirtyFields.Item("Qty") = "Qty"
                    AssignmentParams.Item("@param_Qty") = Value
                Else
                    Throw New ExpressionFoundException("Qty")
                End If
            Else
                Throw New NoCurrentTempPoSplitDetailException()
            End If
        End Set
    End Property
    ''' <summary>
    '''  Represents the <c>FreeQty</c> field in the <c>TempPoSplitDetail</c> table.
    ''' </summary>
    ''' <value>Type: System.Double</value>
    ''' <exception cref="Fennoren.DShopaid.NoCurrentTempPoSplitDetailException">Throws when the property is accessed when the object is empty of data.</exception>
    ''' <exception cref="Fennoren.ExpressionFoundException">Throws when the property is assigned a value while an expression is already defined.</exception>
    Public Property FreeQty() As Double
        Get
            If Not IsAffected() Then
                Return m_FreeQty
            Else
                Throw New NoCurrentTempPoSplitDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected() Then
                If Not ExpressionParams.ContainsKey("@param_FreeQty") Then
                    m_FreeQty = Value
                    DirtyFields.Item("FreeQty") = "FreeQty"
                    AssignmentParams.Item("@param_FreeQty") = Value
                Else
                    Throw New ExpressionFoundException("FreeQty")
                End If
            Else
                Throw New NoCurrentTempPoSplitDetailException()
            End If
        End Set
    End Property
#End Region

#Region " Class Construction "
    ''' <summary>
    '''  Creates a new instance of the class. An overridden constructor that initializes
    '''  the class based on the <see cref="Fennoren.GenericWrapper"/> class.
    ''' </summary>
    ''' <param name="Connection">An open and valid <see cref="System.Data.IDbConnection"/> object or a derived class of the interface.</param>
    ''' <param name="Transaction">An optional <see cref="System.Data.IDbTransaction"/> object or a derived class of the interface. If omitted, the <em>Nothing</em> (null) value is used instead, which is what commits the statements automatically.</param>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ' Both constructors assign this table name after the base call, so keep the two
        ' strings identical.
        Table = "TempPoSplitDetail"

    End Sub

    ''' <summary>
    '''  Creates a new instance of the class. An overridden constructor that initializes
    '''  the class, and also populates the data members with a row determined by the <paramref name="Condition"/> parameter,
    '''  in the <c>TempPoSplitDetail</c> table.
    ''' </summary>
    ''' <param name="Condition">A <c>String</c> containing an SQL WHERE clause to specify what row will be represented by the instance. Do not include the WHERE keyword, just the search condition. Include apostrophes in string values. In Oracle, you can also reference variables (of the PL/SQL variety) that are defined on a stored procedure. Leave this empty to specify all records.</param>
    ''' <param name="Connection">An open and valid <see cref="System.Data.IDbConnection"/> object or a derived class of the interface.</param>
    ''' <param name="Transaction">An optional <see cref="System.Data.IDbTransaction"/> object or a derived class of the interface. If omitted, the <em>Nothing</em> (null) value is used instead, which is what commits the statements automatically.</param>
    ''' <param name="IsLockRequired">A <c>Boolean</c> that dictates if the table is to be locked while accessing it.</param>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        ' The order is the same as in the header class: MyBase.New runs first with Condition,
        ' and Table becomes "TempPoSplitDetail" only after it returns.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "TempPoSplitDetail"

    End Sub
#End Region

#Region " Protected Methods "
    ''' <summary>
    '''  Populates all of its data members with values from the <paramref name="Reader"/> object.
    ''' </summary>
    ''' <param name="Reader">An open <see cref="System.Data.IDataReader"/> object, from a query to <c>TempPoSplitDetail</c>.</param>
    ''' <exception cref="System.Exception">Throws any Exception object that may result during execution.</exception>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns load in the order below. A failure part way through leaves the earlier
        ' members set and the later ones unchanged, and the exception then reaches the caller.
        Try
            ' PONumber is a String here, unlike the Integer PONumber in TempPOHeader, so a
            ' numeric column value is converted to its text form.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then m_PONumber = Reader.GetValue(Reader.GetOrdinal("PONumber"))
            ' A null PODate leaves the member unchanged, which is Date.MinValue on a fresh
            ' instance.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then m_PODate = Reader.GetValue(Reader.GetOrdinal("PODate"))
            ' ProductCode is an Integer, so a fractional column value is rounded half to even
            ' (4.5 becomes 4). A value outside the Integer range throws OverflowException and
            ' stops the load at this column.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Levels")) Then m_Levels = Reader.GetValue(Reader.GetOrdinal("Levels"))
            ' A null ratio leaves m_ratio unchanged, so on a fresh instance it reads back as 0
            ' and cannot be told apart from a stored zero.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ratio")) Then m_ratio = Reader.GetValue(Reader.GetOrdinal("ratio"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("POid")) Then m_POid = Reader.GetValue(Reader.GetOrdinal("POid"))
            ' Qty and FreeQty are skipped independently when null, so on a reused instance one
            ' can keep the earlier row's value while the other is updated.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Qty")) Then m_Qty = Reader.GetValue(Reader.GetOrdinal("Qty"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then m_FreeQty = Reader.GetValue(Reader.GetOrdinal("FreeQty"))
        Catch ex As Exception
            ' Nothing is swallowed: missing-column and conversion errors from the lines above
            ' leave this method, with the instance possibly only partly loaded.
            Throw ex
        End Try
    End Sub
#End Region

End Class
