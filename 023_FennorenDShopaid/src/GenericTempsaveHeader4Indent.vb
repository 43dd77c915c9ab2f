' Wraps one row of the TempsaveHeader4Indent table as an abstract, serializable entity built on
' Fennoren.GenericWrapper. Each column has a private backing field and a public property. Both
' getter and setter throw once IsAffected is true. Setters also record the column in DirtyFields
' and store its value in AssignmentParams under an "@param_" key, the same key style
' ExpressionParams is checked with. SetFieldValuesToFieldMembers fills the backing fields straight
' from a data reader, so loaded values never show up as dirty or as assignment parameters. Both
' constructors hand the connection details to the base class and then set Table to this table's
' name.
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Marked serializable so the runtime can serialize instances, backing fields included, and
''' MustInherit so only a derived class can be created.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericTempsaveHeader4Indent
    Inherits Fennoren.GenericWrapper

#Region " TempsaveHeader4Indent field members declaration and property definitions "

    ''' <summary>
    ''' Backing fields hold either the last value loaded by SetFieldValuesToFieldMembers or the last
    ''' value given to a setter. Until one of those runs they keep the type defaults: Nothing for
    ''' strings, 0 for numbers and Date.MinValue for dates.
    ''' </summary>
    Private m_IndentSeries As String
    Private m_IndentNumber As Integer
    Private m_IndentDate As Date
    Private m_IndentTime As Date
    Private m_TerminalNumber As Integer
    Private m_NetGross As Double
    Private m_NetTax As Double
    Private m_NetQuantity As Double
    Private m_UserCode As Integer
    Private m_LocationID As Integer
    Private m_TransactionValidity As Integer
    Private m_StoreCode As Integer
    Private m_WarehouseCode As Integer
    Private m_TransNo As String
    Private m_TransID As Integer
    Private m_UserName As String
    Private m_CancelledOn As Date
    Private m_CancelledBy As String

    ''' <summary>
    ''' Sets the pattern every property below repeats. Reading is allowed only while IsAffected is
    ''' false. Writing also requires that the column has no entry in ExpressionParams, and a
    ''' successful write updates three places: the field, DirtyFields and AssignmentParams.
    ''' </summary>
    Public Property IndentSeries() As String
        Get
            ' When IsAffected is true the getter throws instead of returning a possibly stale
            ' field, so callers must check IsAffected before reading.
            If Not Me.IsAffected Then
                Return Me.m_IndentSeries
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                ' A column can be driven either by a plain value or by an expression, not both. If
                ' an "@param_IndentSeries" expression is already registered, the setter throws
                ' ExpressionFoundException("IndentSeries") before it changes anything.
                If Me.ExpressionParams.ContainsKey("@param_IndentSeries") Then
                    Throw New Fennoren.ExpressionFoundException("IndentSeries")
                End If
                Me.m_IndentSeries = Value
                ' DirtyFields is keyed by column name, so setting the same column twice still
                ' leaves a single entry.
                Me.DirtyFields("IndentSeries") = "IndentSeries"

                ' The value is stored under the parameter name, and the last write wins. For
                ' example, setting "A" and then "B" leaves one "@param_IndentSeries" entry holding
                ' "B".
                AssignmentParams("@param_IndentSeries") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column with the same guards. A NULL in the database is never written here by the
    ''' loader, so 0 may mean either zero or an unloaded NULL.
    ''' </summary>
    Public Property IndentNumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_IndentNumber
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IndentNumber") Then
                    Throw New Fennoren.ExpressionFoundException("IndentNumber")
                End If
                Me.m_IndentNumber = Value
                Me.DirtyFields("IndentNumber") = "IndentNumber"

                AssignmentParams("@param_IndentNumber") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date column with the same guards. The value is stored and forwarded to AssignmentParams
    ''' exactly as given, with no trimming of the time part.
    ''' </summary>
    Public Property IndentDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_IndentDate
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IndentDate") Then
                    Throw New Fennoren.ExpressionFoundException("IndentDate")
                End If
                Me.m_IndentDate = Value
                Me.DirtyFields("IndentDate") = "IndentDate"

                AssignmentParams("@param_IndentDate") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate Date column from IndentDate. It is loaded and assigned independently, and nothing
    ''' here keeps the two consistent.
    ''' </summary>
    Public Property IndentTime() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_IndentTime
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IndentTime") Then
                    Throw New Fennoren.ExpressionFoundException("IndentTime")
                End If
                Me.m_IndentTime = Value
                Me.DirtyFields("IndentTime") = "IndentTime"

                AssignmentParams("@param_IndentTime") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column following the shared guard, expression check and dirty tracking pattern.
    ''' </summary>
    Public Property TerminalNumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_TerminalNumber
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TerminalNumber") Then
                    Throw New Fennoren.ExpressionFoundException("TerminalNumber")
                End If
                Me.m_TerminalNumber = Value
                Me.DirtyFields("TerminalNumber") = "TerminalNumber"

                AssignmentParams("@param_TerminalNumber") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column. Both the backing field and the assignment parameter hold the Double exactly
    ''' as passed, with no rounding applied here.
    ''' </summary>
    Public Property NetGross() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_NetGross
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_NetGross") Then
                    Throw New Fennoren.ExpressionFoundException("NetGross")
                End If
                Me.m_NetGross = Value
                Me.DirtyFields("NetGross") = "NetGross"

                AssignmentParams("@param_NetGross") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column following the same pattern as NetGross. No check ties it to NetGross or
    ''' NetQuantity.
    ''' </summary>
    Public Property NetTax() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_NetTax
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_NetTax") Then
                    Throw New Fennoren.ExpressionFoundException("NetTax")
                End If
                Me.m_NetTax = Value
                Me.DirtyFields("NetTax") = "NetTax"

                AssignmentParams("@param_NetTax") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double column, so fractional quantities such as 2.5 are kept as is.
    ''' </summary>
    Public Property NetQuantity() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_NetQuantity
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_NetQuantity") Then
                    Throw New Fennoren.ExpressionFoundException("NetQuantity")
                End If
                Me.m_NetQuantity = Value
                Me.DirtyFields("NetQuantity") = "NetQuantity"

                AssignmentParams("@param_NetQuantity") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column following the shared pattern.
    ''' </summary>
    Public Property UserCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_UserCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_UserCode") Then
                    Throw New Fennoren.ExpressionFoundException("UserCode")
                End If
                Me.m_UserCode = Value
                Me.DirtyFields("UserCode") = "UserCode"

                AssignmentParams("@param_UserCode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column following the shared pattern.
    ''' </summary>
    Public Property LocationID() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_LocationID
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LocationID") Then
                    Throw New Fennoren.ExpressionFoundException("LocationID")
                End If
                Me.m_LocationID = Value
                Me.DirtyFields("LocationID") = "LocationID"

                AssignmentParams("@param_LocationID") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column. Any Integer is accepted, since the setter performs no range check.
    ''' </summary>
    Public Property TransactionValidity() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_TransactionValidity
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New Fennoren.ExpressionFoundException("TransactionValidity")
                End If
                Me.m_TransactionValidity = Value
                Me.DirtyFields("TransactionValidity") = "TransactionValidity"

                AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column following the shared pattern.
    ''' </summary>
    Public Property StoreCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_StoreCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_StoreCode") Then
                    Throw New Fennoren.ExpressionFoundException("StoreCode")
                End If
                Me.m_StoreCode = Value
                Me.DirtyFields("StoreCode") = "StoreCode"

                AssignmentParams("@param_StoreCode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column following the shared pattern.
    ''' </summary>
    Public Property WarehouseCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_WarehouseCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_WarehouseCode") Then
                    Throw New Fennoren.ExpressionFoundException("WarehouseCode")
                End If
                Me.m_WarehouseCode = Value
                Me.DirtyFields("WarehouseCode") = "WarehouseCode"

                AssignmentParams("@param_WarehouseCode") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Set
    End Property

    Public Property TransNo() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_TransNo
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New Fennoren.ExpressionFoundException("TransNo")
                End If
                Me.m_TransNo = Value
                Me.DirtyFields("TransNo") = "TransNo"

                AssignmentParams("@param_TransNo") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column following the shared pattern, separate from the string TransNo.
    ''' </summary>
    Public Property TransID() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_TransID
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransID") Then
                    Throw New Fennoren.ExpressionFoundException("TransID")
                End If
                Me.m_TransID = Value
                Me.DirtyFields("TransID") = "TransID"

                AssignmentParams("@param_TransID") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column following the shared pattern.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_UserName
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New Fennoren.ExpressionFoundException("UserName")
                End If
                Me.m_UserName = Value
                Me.DirtyFields("UserName") = "UserName"

                AssignmentParams("@param_UserName") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date column. If the loaded row held NULL here, the getter returns whatever the field already
    ''' had, Date.MinValue for a fresh object, rather than signalling a missing value.
    ''' </summary>
    Public Property CancelledOn() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_CancelledOn
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CancelledOn") Then
                    Throw New Fennoren.ExpressionFoundException("CancelledOn")
                End If
                Me.m_CancelledOn = Value
                Me.DirtyFields("CancelledOn") = "CancelledOn"

                AssignmentParams("@param_CancelledOn") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column following the shared pattern.
    ''' </summary>
    Public Property CancelledBy() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_CancelledBy
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CancelledBy") Then
                    Throw New Fennoren.ExpressionFoundException("CancelledBy")
                End If
                Me.m_CancelledBy = Value
                Me.DirtyFields("CancelledBy") = "CancelledBy"

                AssignmentParams("@param_CancelledBy") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentTempsaveHeader4IndentException
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Protected because the class is MustInherit. A derived class calls this overload when it has
    ''' no load condition to pass.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' The base constructor runs to completion first, and only then is Table assigned. Anything
        ' the base constructor does therefore runs before Table holds "TempsaveHeader4Indent".
        MyBase.New(Connection, Transaction)
        'Let default as TempsaveHeader4Indent table for insert and update
        Table = "TempsaveHeader4Indent"
    End Sub

    ''' <summary>
    ''' Overload that also passes a Condition string and an IsLockRequired flag, defaulting to
    ''' False, straight through to the base constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' As in the other overload, Table is set only after this base call returns.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        'Let default as TempsaveHeader4Indent table for insert and update
        Table = "TempsaveHeader4Indent"
    End Sub

    ''' <summary>
    ''' Copies one row from an already positioned reader into the backing fields. The caller must
    ''' have advanced the reader to a row, because GetValue reads the current row. Fields are
    ''' assigned directly, skipping the setters, so DirtyFields and AssignmentParams stay untouched
    ''' and the IsAffected and expression guards do not apply.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Columns are looked up by name on each access, so the query must return every one of
            ' these names, in any order. A NULL column is skipped and leaves the field's previous
            ' value in place.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IndentSeries")) Then
                ' CType converts the boxed value to the field type. A value that cannot be
                ' converted raises an exception, which lands in the general Catch below.
                Me.m_IndentSeries = CType(Reader.GetValue(Reader.GetOrdinal("IndentSeries")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IndentNumber")) Then
                ' The same NULL-skip and CType conversion applies to each column that follows.
                Me.m_IndentNumber = CType(Reader.GetValue(Reader.GetOrdinal("IndentNumber")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IndentDate")) Then
                Me.m_IndentDate = CType(Reader.GetValue(Reader.GetOrdinal("IndentDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IndentTime")) Then
                Me.m_IndentTime = CType(Reader.GetValue(Reader.GetOrdinal("IndentTime")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
                Me.m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetGross")) Then
                ' CType also widens numeric values such as a Decimal column into Double, so a
                ' stored 10.25 arrives as 10.25 in the field.
                Me.m_NetGross = CType(Reader.GetValue(Reader.GetOrdinal("NetGross")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetTax")) Then
                Me.m_NetTax = CType(Reader.GetValue(Reader.GetOrdinal("NetTax")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetQuantity")) Then
                Me.m_NetQuantity = CType(Reader.GetValue(Reader.GetOrdinal("NetQuantity")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserCode")) Then
                Me.m_UserCode = CType(Reader.GetValue(Reader.GetOrdinal("UserCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationID")) Then
                Me.m_LocationID = CType(Reader.GetValue(Reader.GetOrdinal("LocationID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                Me.m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StoreCode")) Then
                Me.m_StoreCode = CType(Reader.GetValue(Reader.GetOrdinal("StoreCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("WarehouseCode")) Then
                Me.m_WarehouseCode = CType(Reader.GetValue(Reader.GetOrdinal("WarehouseCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                Me.m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransID")) Then
                Me.m_TransID = CType(Reader.GetValue(Reader.GetOrdinal("TransID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                Me.m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledOn")) Then
                ' A NULL here is common for a row that was never cancelled, and it leaves
                ' m_CancelledOn unchanged.
                Me.m_CancelledOn = CType(Reader.GetValue(Reader.GetOrdinal("CancelledOn")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledBy")) Then
                Me.m_CancelledBy = CType(Reader.GetValue(Reader.GetOrdinal("CancelledBy")), String)
            End If
        Catch ex As System.IndexOutOfRangeException
            ' Missing columns reach this handler because GetOrdinal throws
            ' IndexOutOfRangeException for an unknown name. The reader is closed before
            ' rethrowing, so the caller must not expect to read further rows from it. Fields
            ' assigned before the failing column keep their new values.
            Reader.Close()
            ' The caught exception's message is placed into a new ApplicationException together
            ' with the Table value, which is "TempsaveHeader4Indent" unless a derived class
            ' changed it.
            Throw New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As System.Exception
            ' Any other failure, such as a cast error, also closes the reader before the exception
            ' leaves this method.
            Reader.Close()
            ' Rethrows the same exception object, so callers see the original exception type
            ' rather than ApplicationException.
            Throw ex
        End Try
    End Sub

End Class
