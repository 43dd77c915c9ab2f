' Maps one row of the PendingIndentHeader table onto typed members and records which columns a
' caller changes, using collections inherited from Fennoren.GenericWrapper. Rows enter through
' SetFieldValuesToFieldMembers, which copies each non-null column from an IDataReader into its m_
' field without marking anything dirty. Each property setter updates its field, writes the column
' name into DirtyFields and writes the value into AssignmentParams under "@param_" plus the name.
' Every getter and setter throws NoCurrentPendingIndentHeaderException while IsAffected is True.
' SetProperties and GetProperties move values by name through a Hashtable: the first writes only
' the change bookkeeping, the second reads the getters by reflection.
Imports Fennoren

''' <summary>
''' SerializableAttribute is not inherited, so a derived class needs its own attribute if its
''' instances are to be serialized too.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPendingIndentHeader

Inherits Fennoren.GenericWrapper

#Region " CONSTRUCTOR "

''' <summary>
''' Builds an empty header bound to a connection and an optional transaction, which defaults to
''' Nothing. Table is assigned only after MyBase.New returns, so anything the base constructor runs
''' happens before Table holds the table name.
''' </summary>
Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    ' Both constructors hard-code the same table name, so a rename has to change both lines.
    Me.Table = "PendingIndentHeader"
End Sub

''' <summary>
''' This constructor instantiates a Pendingindentheader object given the condition for selection. 
''' </summary>
Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    ' Condition, Transaction and IsLockRequired are handed to the base constructor unchanged, and
    ' this class does not inspect the condition text.
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Me.Table = "PendingIndentHeader"
End Sub

#End Region

#Region " MEMBER FIELDS "

''' <summary>
''' Backing fields, one per column read in SetFieldValuesToFieldMembers. On a fresh object they hold
''' their type defaults: Nothing for strings, 0 for numbers, False for IsExported and
''' DateTime.MinValue for dates. A DBNull column never overwrites them, so a null reads back as that
''' default.
''' </summary>
Private m_IndentSeries As String
Private m_IndentNumber As Integer
Private m_IndentDate As DateTime
Private m_IndentTime As DateTime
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
''' <summary>
''' A DBNull CancelledOn on a freshly built object reads back as DateTime.MinValue. A caller cannot
''' tell it apart from a stored MinValue through this property.
''' </summary>
Private m_CancelledOn As DateTime
Private m_CancelledBy As String
Private m_IsExported As Boolean
Private m_ListBy As Integer
Private m_MinMaxMode As Integer
Private m_PendingPO As Integer
Private m_IndentProductGroupCode As Integer
''' <summary>
''' Byte holds only 0 to 255, which is narrower than the Integer fields around it.
''' </summary>
Private m_SeriesTransId As Byte

#End Region

#Region " MEMBER PROPERTIES "

''' <summary>
''' Every property in this region follows one pattern. The getter returns the backing field unless
''' IsAffected is True. The setter then refuses a column already held in ExpressionParams and
''' otherwise updates three things for the same name: the field, DirtyFields and AssignmentParams. A
''' change to this pattern has to be repeated in each property.
''' </summary>
Public Property IndentSeries() As String
    Get
        ' When IsAffected is True even a read throws, so callers must test IsAffected before
        ' touching any property.
        If Me.IsAffected = False Then
            Return m_IndentSeries
        Else
            ' The same exception type is used by both accessors of every property, so the
            ' exception alone does not say which column was touched.
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As String)
        If Me.IsAffected = False Then

            ' A column already bound to an expression cannot also take a plain value. The check
            ' runs before any assignment, so on a throw the field, DirtyFields and
            ' AssignmentParams all stay as they were.
            If Me.ExpressionParams.ContainsKey("@param_IndentSeries") = True Then
                Throw New Fennoren.ExpressionFoundException("IndentSeries")
            Else
                ' Assigning Nothing is accepted here and is stored as Nothing in both the field
                ' and AssignmentParams.
                m_IndentSeries = Value
                ' The dirty entry uses the bare column name for both key and value. The parameter
                ' key adds the "@param_" prefix, the same form that ExpressionParams is checked
                ' against and that SetProperties builds.
                Me.DirtyFields.Item("IndentSeries") = "IndentSeries"
                Me.AssignmentParams.Item("@param_IndentSeries") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

Public Property IndentNumber() As Integer
    Get
        If Me.IsAffected = False Then
            Return m_IndentNumber
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As Integer)
        If Me.IsAffected = False Then

            ' The parameter key is spelled out separately in the check, the exception and the
            ' assignment, so renaming a property means changing every one of these strings in
            ' step.
            If Me.ExpressionParams.ContainsKey("@param_IndentNumber") = True Then
                Throw New Fennoren.ExpressionFoundException("IndentNumber")
            Else
                m_IndentNumber = Value
                Me.DirtyFields.Item("IndentNumber") = "IndentNumber"
                Me.AssignmentParams.Item("@param_IndentNumber") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

''' <summary>
''' IndentDate and IndentTime are separate DateTime members, and each one is loaded and saved on its
''' own.
''' </summary>
Public Property IndentDate() As DateTime
    Get
        If Me.IsAffected = False Then
            Return m_IndentDate
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As DateTime)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_IndentDate") = True Then
                Throw New Fennoren.ExpressionFoundException("IndentDate")
            Else
                m_IndentDate = Value
                Me.DirtyFields.Item("IndentDate") = "IndentDate"
                Me.AssignmentParams.Item("@param_IndentDate") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

Public Property IndentTime() As DateTime
    Get
        If Me.IsAffected = False Then
            Return m_IndentTime
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As DateTime)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_IndentTime") = True Then
                Throw New Fennoren.ExpressionFoundException("IndentTime")
            Else
                m_IndentTime = Value
                Me.DirtyFields.Item("IndentTime") = "IndentTime"
                Me.AssignmentParams.Item("@param_IndentTime") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

Public Property TerminalNumber() As Integer
    Get
        If Me.IsAffected = False Then
            Return m_TerminalNumber
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As Integer)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_TerminalNumber") = True Then
                Throw New Fennoren.ExpressionFoundException("TerminalNumber")
            Else
                m_TerminalNumber = Value
                Me.DirtyFields.Item("TerminalNumber") = "TerminalNumber"
                Me.AssignmentParams.Item("@param_TerminalNumber") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

''' <summary>
''' NetGross, NetTax and NetQuantity are stored as Double, so decimal amounts read from the row may
''' not round-trip exactly.
''' </summary>
Public Property NetGross() As Double
    Get
        If Me.IsAffected = False Then
            Return m_NetGross
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As Double)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_NetGross") = True Then
                Throw New Fennoren.ExpressionFoundException("NetGross")
            Else
                m_NetGross = Value
                Me.DirtyFields.Item("NetGross") = "NetGross"
                Me.AssignmentParams.Item("@param_NetGross") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

Public Property NetTax() As Double
    Get
        If Me.IsAffected = False Then
            Return m_NetTax
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As Double)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_NetTax") = True Then
                Throw New Fennoren.ExpressionFoundException("NetTax")
            Else
                m_NetTax = Value
                Me.DirtyFields.Item("NetTax") = "NetTax"
                Me.AssignmentParams.Item("@param_NetTax") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

Public Property NetQuantity() As Double
    Get
        If Me.IsAffected = False Then
            Return m_NetQuantity
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As Double)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_NetQuantity") = True Then
                Throw New Fennoren.ExpressionFoundException("NetQuantity")
            Else
                m_NetQuantity = Value
                Me.DirtyFields.Item("NetQuantity") = "NetQuantity"
                Me.AssignmentParams.Item("@param_NetQuantity") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

Public Property UserCode() As Integer
    Get
        If Me.IsAffected = False Then
            Return m_UserCode
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As Integer)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_UserCode") = True Then
                Throw New Fennoren.ExpressionFoundException("UserCode")
            Else
                m_UserCode = Value
                Me.DirtyFields.Item("UserCode") = "UserCode"
                Me.AssignmentParams.Item("@param_UserCode") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

Public Property LocationID() As Integer
    Get
        If Me.IsAffected = False Then
            Return m_LocationID
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As Integer)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_LocationID") = True Then
                Throw New Fennoren.ExpressionFoundException("LocationID")
            Else
                m_LocationID = Value
                Me.DirtyFields.Item("LocationID") = "LocationID"
                Me.AssignmentParams.Item("@param_LocationID") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

Public Property TransactionValidity() As Integer
    Get
        If Me.IsAffected = False Then
            Return m_TransactionValidity
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As Integer)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") = True Then
                Throw New Fennoren.ExpressionFoundException("TransactionValidity")
            Else
                m_TransactionValidity = Value
                Me.DirtyFields.Item("TransactionValidity") = "TransactionValidity"
                Me.AssignmentParams.Item("@param_TransactionValidity") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

Public Property StoreCode() As Integer
    Get
        If Me.IsAffected = False Then
            Return m_StoreCode
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As Integer)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_StoreCode") = True Then
                Throw New Fennoren.ExpressionFoundException("StoreCode")
            Else
                m_StoreCode = Value
                Me.DirtyFields.Item("StoreCode") = "StoreCode"
                Me.AssignmentParams.Item("@param_StoreCode") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

Public Property WarehouseCode() As Integer
    Get
        If Me.IsAffected = False Then
            Return m_WarehouseCode
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As Integer)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_WarehouseCode") = True Then
                Throw New Fennoren.ExpressionFoundException("WarehouseCode")
            Else
                m_WarehouseCode = Value
                Me.DirtyFields.Item("WarehouseCode") = "WarehouseCode"
                Me.AssignmentParams.Item("@param_WarehouseCode") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

''' <summary>
''' TransNo is text while TransID is an Integer; they are independent columns with separate dirty
''' entries.
''' </summary>
Public Property TransNo() As String
    Get
        If Me.IsAffected = False Then
            Return m_TransNo
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As String)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_TransNo") = True Then
                Throw New Fennoren.ExpressionFoundException("TransNo")
            Else
                m_TransNo = Value
                Me.DirtyFields.Item("TransNo") = "TransNo"
                Me.AssignmentParams.Item("@param_TransNo") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

Public Property TransID() As Integer
    Get
        If Me.IsAffected = False Then
            Return m_TransID
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As Integer)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_TransID") = True Then
                Throw New Fennoren.ExpressionFoundException("TransID")
            Else
                m_TransID = Value
                Me.DirtyFields.Item("TransID") = "TransID"
                Me.AssignmentParams.Item("@param_TransID") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

Public Property UserName() As String
    Get
        If Me.IsAffected = False Then
            Return m_UserName
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As String)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_UserName") = True Then
                Throw New Fennoren.ExpressionFoundException("UserName")
            Else
                m_UserName = Value
                Me.DirtyFields.Item("UserName") = "UserName"
                Me.AssignmentParams.Item("@param_UserName") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

Public Property CancelledOn() As DateTime
    Get
        If Me.IsAffected = False Then
            Return m_CancelledOn
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As DateTime)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_CancelledOn") = True Then
                Throw New Fennoren.ExpressionFoundException("CancelledOn")
            Else
                m_CancelledOn = Value
                Me.DirtyFields.Item("CancelledOn") = "CancelledOn"
                Me.AssignmentParams.Item("@param_CancelledOn") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

Public Property CancelledBy() As String
    Get
        If Me.IsAffected = False Then
            Return m_CancelledBy
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As String)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_CancelledBy") = True Then
                Throw New Fennoren.ExpressionFoundException("CancelledBy")
            Else
                m_CancelledBy = Value
                Me.DirtyFields.Item("CancelledBy") = "CancelledBy"
                Me.AssignmentParams.Item("@param_CancelledBy") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

''' <summary>
''' IsExported is reached only through this setter or SetProperties, and both record the new value
''' for saving like any other column.
''' </summary>
Public Property IsExported() As Boolean
    Get
        If Me.IsAffected = False Then
            Return m_IsExported
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As Boolean)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_IsExported") = True Then
                Throw New Fennoren.ExpressionFoundException("IsExported")
            Else
                m_IsExported = Value
                Me.DirtyFields.Item("IsExported") = "IsExported"
                Me.AssignmentParams.Item("@param_IsExported") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

Public Property ListBy() As Integer
    Get
        If Me.IsAffected = False Then
            Return m_ListBy
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As Integer)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_ListBy") = True Then
                Throw New Fennoren.ExpressionFoundException("ListBy")
            Else
                m_ListBy = Value
                Me.DirtyFields.Item("ListBy") = "ListBy"
                Me.AssignmentParams.Item("@param_ListBy") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

Public Property MinMaxMode() As Integer
    Get
        If Me.IsAffected = False Then
            Return m_MinMaxMode
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As Integer)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_MinMaxMode") = True Then
                Throw New Fennoren.ExpressionFoundException("MinMaxMode")
            Else
                m_MinMaxMode = Value
                Me.DirtyFields.Item("MinMaxMode") = "MinMaxMode"
                Me.AssignmentParams.Item("@param_MinMaxMode") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

Public Property PendingPO() As Integer
    Get
        If Me.IsAffected = False Then
            Return m_PendingPO
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As Integer)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_PendingPO") = True Then
                Throw New Fennoren.ExpressionFoundException("PendingPO")
            Else
                m_PendingPO = Value
                Me.DirtyFields.Item("PendingPO") = "PendingPO"
                Me.AssignmentParams.Item("@param_PendingPO") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

Public Property IndentProductGroupCode() As Integer
    Get
        If Me.IsAffected = False Then
            Return m_IndentProductGroupCode
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As Integer)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_IndentProductGroupCode") = True Then
                Throw New Fennoren.ExpressionFoundException("IndentProductGroupCode")
            Else
                m_IndentProductGroupCode = Value
                Me.DirtyFields.Item("IndentProductGroupCode") = "IndentProductGroupCode"
                Me.AssignmentParams.Item("@param_IndentProductGroupCode") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

''' <summary>
''' Because the setter takes a Byte, values outside 0 to 255 cannot reach m_SeriesTransId or
''' AssignmentParams through it.
''' </summary>
Public Property SeriesTransId() As Byte
    Get
        If Me.IsAffected = False Then
            Return m_SeriesTransId
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Get
    Set(ByVal Value As Byte)
        If Me.IsAffected = False Then

            If Me.ExpressionParams.ContainsKey("@param_SeriesTransId") = True Then
                Throw New Fennoren.ExpressionFoundException("SeriesTransId")
            Else
                m_SeriesTransId = Value
                Me.DirtyFields.Item("SeriesTransId") = "SeriesTransId"
                Me.AssignmentParams.Item("@param_SeriesTransId") = Value
            End If
        Else
            Throw New Fennoren.DShopaid.NoCurrentPendingIndentHeaderException
        End If
    End Set
End Property

#End Region

#Region " OverLoadable Shared methods "

''' <summary>
''' Copies one reader row into the m_ fields by column name. The reader must already be positioned
''' on a row. Only the fields change: DirtyFields and AssignmentParams are left alone, so loaded
''' values are not treated as edits. Being Overridable, a derived class can replace it, for example
''' to read extra columns.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
    ' Every column is looked up by name through GetOrdinal. A column missing from the result set
    ' raises IndexOutOfRangeException, and the fields copied before that column keep their new
    ' values.
    Try
        ' A DBNull column is skipped rather than cleared, so the field keeps whatever it held
        ' before this call, whether a default or a value from an earlier row.
        If Reader.IsDBNull(Reader.GetOrdinal("IndentSeries")) = False Then
            m_IndentSeries = CType(Reader.GetValue(Reader.GetOrdinal("IndentSeries")), String)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("IndentNumber")) = False Then
            ' CType from Object applies Visual Basic conversion rules. A decimal column value of
            ' 12.5 becomes 12 and 13.5 becomes 14 under banker's rounding, and a value outside the
            ' Integer range throws OverflowException.
            m_IndentNumber = CType(Reader.GetValue(Reader.GetOrdinal("IndentNumber")), Integer)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("IndentDate")) = False Then
            m_IndentDate = CType(Reader.GetValue(Reader.GetOrdinal("IndentDate")), DateTime)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("IndentTime")) = False Then
            m_IndentTime = CType(Reader.GetValue(Reader.GetOrdinal("IndentTime")), DateTime)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) = False Then
            m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Integer)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("NetGross")) = False Then
            ' A decimal column converted to Double can lose precision in its last digits.
            m_NetGross = CType(Reader.GetValue(Reader.GetOrdinal("NetGross")), Double)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("NetTax")) = False Then
            m_NetTax = CType(Reader.GetValue(Reader.GetOrdinal("NetTax")), Double)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("NetQuantity")) = False Then
            m_NetQuantity = CType(Reader.GetValue(Reader.GetOrdinal("NetQuantity")), Double)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("UserCode")) = False Then
            m_UserCode = CType(Reader.GetValue(Reader.GetOrdinal("UserCode")), Integer)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("LocationID")) = False Then
            m_LocationID = CType(Reader.GetValue(Reader.GetOrdinal("LocationID")), Integer)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) = False Then
            m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Integer)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("StoreCode")) = False Then
            m_StoreCode = CType(Reader.GetValue(Reader.GetOrdinal("StoreCode")), Integer)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("WarehouseCode")) = False Then
            m_WarehouseCode = CType(Reader.GetValue(Reader.GetOrdinal("WarehouseCode")), Integer)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("TransNo")) = False Then
            m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("TransID")) = False Then
            m_TransID = CType(Reader.GetValue(Reader.GetOrdinal("TransID")), Integer)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("UserName")) = False Then
            m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("CancelledOn")) = False Then
            m_CancelledOn = CType(Reader.GetValue(Reader.GetOrdinal("CancelledOn")), DateTime)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("CancelledBy")) = False Then
            m_CancelledBy = CType(Reader.GetValue(Reader.GetOrdinal("CancelledBy")), String)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("IsExported")) = False Then
            ' Boolean conversion accepts a numeric column as well as a bit: 0 gives False and any
            ' other number gives True.
            m_IsExported = CType(Reader.GetValue(Reader.GetOrdinal("IsExported")), Boolean)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("ListBy")) = False Then
            m_ListBy = CType(Reader.GetValue(Reader.GetOrdinal("ListBy")), Integer)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("MinMaxMode")) = False Then
            m_MinMaxMode = CType(Reader.GetValue(Reader.GetOrdinal("MinMaxMode")), Integer)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("PendingPO")) = False Then
            m_PendingPO = CType(Reader.GetValue(Reader.GetOrdinal("PendingPO")), Integer)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("IndentProductGroupCode")) = False Then
            m_IndentProductGroupCode = CType(Reader.GetValue(Reader.GetOrdinal("IndentProductGroupCode")), Integer)
        End If
        If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) = False Then
            ' A SeriesTransId value above 255 or below 0 throws OverflowException here, which
            ' stops the copy after every earlier column has been set.
            m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Byte)
        End If
    Catch objException As Exception
        ' Any failure in the copy, including a missing column or a bad conversion, is passed on to
        ' the caller as the same exception object.
        Throw objException
    End Try
End Sub

#End Region

#Region " PROPERTY ACCESSORS "


''' <summary>
''' Sets the values of the given collection of properties inside the object.
''' </summary>
Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
    ' Each key is a column name, optionally written with spaces, and each value is what should be
    ' saved for that column.
    Try
        Dim sKey As String
        ' The loop writes only to DirtyFields and AssignmentParams and never to PropertyTable, so
        ' it can enumerate the keys directly. A key that is not a String fails the cast to sKey.
        For Each sKey In PropertyTable.Keys
            ' Only space characters are stripped; tabs or other whitespace in a key pass through
            ' into the name.
            Me.DirtyFields.Item(Replace(sKey.ToString, " ", "")) = Replace(sKey.ToString, " ", "")
            ' Only the save bookkeeping changes here. The m_ members are not touched, so the
            ' getters keep returning the loaded values after this call. This path also skips
            ' the IsAffected and ExpressionParams checks that the property setters make, and
            ' it does not check names against the class. DirtyFields and the parameter name
            ' both drop the key's spaces: "Net Gross" gives the dirty entry "NetGross" and the
            ' parameter "@param_NetGross". An empty table changes nothing.
            Me.AssignmentParams.Item("@param_" & Replace(sKey.ToString, " ", "")) = PropertyTable.Item(sKey)
        Next
    Catch objException As Exception
        ' A failure part way through leaves the entries for keys processed earlier in place in
        ' DirtyFields and AssignmentParams.
        Throw objException
    End Try
End Sub

''' <summary>
''' Sets the values of the given collection to the respective members of the object.
''' </summary>
Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
    ' Fills each value in the caller's table with the current value of the property named by its
    ' key, reading through the public getters, and leaves the keys unchanged.
    Dim sKey As String
    Dim tType As Type
    Dim tpNextProperty As System.Reflection.PropertyInfo
    ' Keys are copied into a second table first because writing PropertyTable.Item while
    ' enumerating PropertyTable.Keys would invalidate the Hashtable enumerator and throw
    ' InvalidOperationException.
    Dim objTable As New System.Collections.Hashtable
    Try
        ' GetType returns the runtime type, so public properties declared by a derived class can
        ' be read as well as the ones here.
        tType = Me.GetType
        For Each sKey In PropertyTable.Keys
            ' The source is a Hashtable, so its keys are already unique and Add cannot meet a
            ' duplicate.
            objTable.Add(sKey, PropertyTable.Item(sKey))
        Next
        For Each sKey In objTable.Keys
            ' Spaces are removed before the lookup, so "Net Gross" finds NetGross. GetProperty
            ' matches case-sensitively, so "netgross" finds nothing.
            tpNextProperty = tType.GetProperty(Replace(sKey, " ", ""))

            If tpNextProperty Is Nothing = False Then
                ' The value comes from the getter, so while IsAffected is True the getter's
                ' exception surfaces wrapped in a TargetInvocationException. For example, a key
                ' "Net Quantity" on a row loaded with 4.0 gets 4.0 back.
                PropertyTable.Item(sKey) = tpNextProperty.GetValue(Me, Nothing)
            Else
                ' An unknown name stops the loop. Keys handled before it, in the Hashtable's
                ' unspecified order, have already been overwritten in the caller's table, while
                ' later ones still hold their original values.
                Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(sKey, " ", "") & " in type PendingIndentHeader", Replace(sKey, " ", ""), "PendingIndentHeader")
            End If
        Next
    Catch objException As Exception
        ' Lookup, reflection and getter failures all reach the caller as the same exception
        ' object.
        Throw objException
    End Try
End Sub

#End Region

End Class
