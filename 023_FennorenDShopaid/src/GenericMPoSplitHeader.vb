' Represents one row of the MPoSplitHeader table: sixteen private fields covering order, dispatch,
' payment, transport, totals, supplier and division data, each exposed through a guarded property.
' It rests on Fennoren.GenericWrapper, whose IsAffected, ExpressionParams, DirtyFields,
' AssignmentParams and Table members drive the checks and bookkeeping here. Rows enter through
' SetFieldValuesToFieldMembers, which fills the fields from an IDataReader by column name without
' marking anything as changed. Changes leave through the setters, which write the value into the
' field and into two tracking dictionaries keyed by column name. While IsAffected is true, every
' getter and setter throws NoCurrentMPoSplitHeaderException instead of touching a field. A setter
' also throws ExpressionFoundException when ExpressionParams already holds an "@param_" entry for
' that column.
Imports Fennoren
Imports Fennoren.Win.ShopaidExceptions


''' <summary>
''' All sixteen fields are serializable value types or strings, so the object can go through .NET
''' serialization. Because the class is MustInherit with only protected constructors, it is created
''' only through a derived class.
''' </summary>
<Serializable()>  _
Public MustInherit Class GenericMPoSplitHeader
Inherits Fennoren.GenericWrapper


#Region "Member fields"

    ''' <summary>
    ''' These fields hold the last loaded or assigned values. A field that was never assigned, or
    ''' whose column came back NULL, stays at its default: Nothing, 0, 0.0 or DateTime.MinValue.
    ''' </summary>
    Private m_PONumber As [String]
    Private m_PODate As DateTime
    Private m_levels As Int32
    Private m_ratio As [Double]
    ''' <summary>
    ''' This field stays at DateTime.MinValue until a non-NULL DispatchDate is read or a value is
    ''' set. A header loaded with no dispatch date therefore returns DateTime.MinValue rather than
    ''' raising an error.
    ''' </summary>
    Private m_DispatchDate As DateTime
    Private m_ChequeNo As [String]
    Private m_ModeOfTransport As [String]
    Private m_Savetag As Int32
    Private m_sysname As [String]
    ''' <summary>
    ''' TotalItems, TotalQty, TotalGross, TotalVat and TotalNet are all Double and are stored
    ''' exactly as loaded or assigned. Nothing in this class derives one total from another or from
    ''' other rows.
    ''' </summary>
    Private m_TotalItems As [Double]
    Private m_TotalQty As [Double]
    Private m_TotalGross As [Double]
    Private m_TotalVat As [Double]
    Private m_TotalNet As [Double]
    Private m_SupplierCode As [String]
    Private m_DivisionCode As [String]

#End Region

#Region "Accessor Properties"
    Public Property PONumber() As [String]

        Get
            If Not IsAffected Then
                Return m_PONumber
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Get

        Set
            If Not IsAffected Then
                ' The expression check runs before the field is written. A rejected assignment
                ' therefore leaves the field, DirtyFields and AssignmentParams all unchanged.
                If ExpressionParams.ContainsKey("@param_PONumber") Then
                    Throw New ExpressionFoundException("PONumber")
                End If
                m_PONumber = Value
                DirtyFields("PONumber") = "PONumber"
                AssignmentParams("@param_PONumber") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Set
    End Property
    Public Property PODate() As DateTime

        Get
            If Not IsAffected Then
                Return m_PODate
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PODate") Then
                    Throw New ExpressionFoundException("PODate")
                End If
                m_PODate = Value
                DirtyFields("PODate") = "PODate"
                AssignmentParams("@param_PODate") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The header spells this column in lower case ("levels"), unlike the detail class's "Levels".
    ''' The same lower-case string appears in ExpressionParams, DirtyFields, AssignmentParams and
    ''' the loader, so all four uses must change together.
    ''' </summary>
    Public Property levels() As Int32

        Get
            If Not IsAffected Then
                Return m_levels
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_levels") Then
                    Throw New ExpressionFoundException("levels")
                End If
                m_levels = Value
                DirtyFields("levels") = "levels"
                AssignmentParams("@param_levels") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Set
    End Property
    Public Property ratio() As [Double]

        Get
            If Not IsAffected Then
                Return m_ratio
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ratio") Then
                    Throw New ExpressionFoundException("ratio")
                End If
                m_ratio = Value
                DirtyFields("ratio") = "ratio"
                AssignmentParams("@param_ratio") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' DispatchDate follows the same guarded pattern. Because DateTime is a value type, assigning
    ''' DateTime.MinValue is recorded in DirtyFields and AssignmentParams like any other date.
    ''' </summary>
    Public Property DispatchDate() As DateTime

        Get
            If Not IsAffected Then
                Return m_DispatchDate
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DispatchDate") Then
                    Throw New ExpressionFoundException("DispatchDate")
                End If
                m_DispatchDate = Value
                DirtyFields("DispatchDate") = "DispatchDate"
                AssignmentParams("@param_DispatchDate") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ChequeNo is a String, so Nothing can be assigned; it is stored and recorded in both
    ''' dictionaries like any other value.
    ''' </summary>
    Public Property ChequeNo() As [String]

        Get
            If Not IsAffected Then
                Return m_ChequeNo
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeNo") Then
                    Throw New ExpressionFoundException("ChequeNo")
                End If
                m_ChequeNo = Value
                DirtyFields("ChequeNo") = "ChequeNo"
                AssignmentParams("@param_ChequeNo") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Set
    End Property
    Public Property ModeOfTransport() As [String]

        Get
            If Not IsAffected Then
                Return m_ModeOfTransport
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModeOfTransport") Then
                    Throw New ExpressionFoundException("ModeOfTransport")
                End If
                m_ModeOfTransport = Value
                DirtyFields("ModeOfTransport") = "ModeOfTransport"
                AssignmentParams("@param_ModeOfTransport") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Set
    End Property
    Public Property Savetag() As Int32

        Get
            If Not IsAffected Then
                Return m_Savetag
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Savetag") Then
                    Throw New ExpressionFoundException("Savetag")
                End If
                m_Savetag = Value
                DirtyFields("Savetag") = "Savetag"
                AssignmentParams("@param_Savetag") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Set
    End Property
    Public Property sysname() As [String]

        Get
            If Not IsAffected Then
                Return m_sysname
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_sysname") Then
                    Throw New ExpressionFoundException("sysname")
                End If
                m_sysname = Value
                DirtyFields("sysname") = "sysname"
                AssignmentParams("@param_sysname") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Set
    End Property
    Public Property TotalItems() As [Double]

        Get
            If Not IsAffected Then
                Return m_TotalItems
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalItems") Then
                    Throw New ExpressionFoundException("TotalItems")
                End If
                m_TotalItems = Value
                DirtyFields("TotalItems") = "TotalItems"
                AssignmentParams("@param_TotalItems") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Set
    End Property
    Public Property TotalQty() As [Double]

        Get
            If Not IsAffected Then
                Return m_TotalQty
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalQty") Then
                    Throw New ExpressionFoundException("TotalQty")
                End If
                m_TotalQty = Value
                DirtyFields("TotalQty") = "TotalQty"
                AssignmentParams("@param_TotalQty") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Set
    End Property
    Public Property TotalGross() As [Double]

        Get
            If Not IsAffected Then
                Return m_TotalGross
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalGross") Then
                    Throw New ExpressionFoundException("TotalGross")
                End If
                m_TotalGross = Value
                DirtyFields("TotalGross") = "TotalGross"
                AssignmentParams("@param_TotalGross") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Set
    End Property
    Public Property TotalVat() As [Double]

        Get
            If Not IsAffected Then
                Return m_TotalVat
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalVat") Then
                    Throw New ExpressionFoundException("TotalVat")
                End If
                m_TotalVat = Value
                DirtyFields("TotalVat") = "TotalVat"
                AssignmentParams("@param_TotalVat") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Set
    End Property
    Public Property TotalNet() As [Double]

        Get
            If Not IsAffected Then
                Return m_TotalNet
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalNet") Then
                    Throw New ExpressionFoundException("TotalNet")
                End If
                m_TotalNet = Value
                DirtyFields("TotalNet") = "TotalNet"
                AssignmentParams("@param_TotalNet") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Set
    End Property
    Public Property SupplierCode() As [String]

        Get
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                End If
                m_SupplierCode = Value
                DirtyFields("SupplierCode") = "SupplierCode"
                AssignmentParams("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Set
    End Property
    Public Property DivisionCode() As [String]

        Get
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                End If
                m_DivisionCode = Value
                DirtyFields("DivisionCode") = "DivisionCode"
                AssignmentParams("@param_DivisionCode") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException()
            End If
        End Set
    End Property

#End Region

#Region "Public Interfaces"


#End Region

#Region "Constructor"

    ''' <summary>
    ''' Passes the connection and optional transaction to the base constructor, then sets Table.
    ''' Because Table is assigned after the base constructor returns, anything that constructor does
    ''' runs before Table holds this name.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Table = "MPoSplitHeader"

    End Sub

    ''' <summary>
    ''' This overload also forwards a condition string and an IsLockRequired flag, which defaults to
    ''' False, to the base constructor. Table is assigned afterwards, as in the other overload.
    ''' </summary>
    Protected Sub New(ByVal Condition As [String], ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "MPoSplitHeader"

    End Sub

#End Region

#Region "Setting the member fields to the fields values"
    ''' <summary>
    ''' Fills all sixteen fields from the reader's current row by column name, so every name must
    ''' exist in the result set, but in any order. Columns that are NULL are skipped, so their
    ''' fields keep their previous values. The method leaves DirtyFields and AssignmentParams
    ''' untouched, so only later setter calls are recorded as changes. Derived classes may override
    ''' it because it is Overridable.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then
                m_PONumber = CType(Reader.GetValue(Reader.GetOrdinal("PONumber")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then
                ' The boxed value goes through CType, so the column must hold something
                ' convertible to DateTime. Otherwise InvalidCastException reaches the general
                ' catch below.
                m_PODate = CType(Reader.GetValue(Reader.GetOrdinal("PODate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("levels")) Then
                m_levels = CType(Reader.GetValue(Reader.GetOrdinal("levels")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ratio")) Then
                m_ratio = CType(Reader.GetValue(Reader.GetOrdinal("ratio")), [Double])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DispatchDate")) Then
                m_DispatchDate = CType(Reader.GetValue(Reader.GetOrdinal("DispatchDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) Then
                m_ChequeNo = CType(Reader.GetValue(Reader.GetOrdinal("ChequeNo")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModeOfTransport")) Then
                m_ModeOfTransport = CType(Reader.GetValue(Reader.GetOrdinal("ModeOfTransport")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Savetag")) Then
                m_Savetag = CType(Reader.GetValue(Reader.GetOrdinal("Savetag")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("sysname")) Then
                m_sysname = CType(Reader.GetValue(Reader.GetOrdinal("sysname")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then
                ' CType converts whatever numeric type the column returns into Double. For
                ' example, a boxed integer 3 becomes 3.0 in m_TotalItems.
                m_TotalItems = CType(Reader.GetValue(Reader.GetOrdinal("TotalItems")), [Double])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then
                m_TotalQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalQty")), [Double])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalGross")) Then
                m_TotalGross = CType(Reader.GetValue(Reader.GetOrdinal("TotalGross")), [Double])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalVat")) Then
                m_TotalVat = CType(Reader.GetValue(Reader.GetOrdinal("TotalVat")), [Double])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then
                m_TotalNet = CType(Reader.GetValue(Reader.GetOrdinal("TotalNet")), [Double])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                ' This is the last column read. An error on any earlier column means this field
                ' and every field after the failing one are not updated.
                m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), [String])
            End If
        Catch e As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException when a column name is absent. The handler
            ' closes the reader and raises an ApplicationException whose text joins the exception
            ' message with the Table value.
            Reader.Close()
            Throw New ApplicationException([String].Concat("The Field ", e.Message, " does not exist in table ", Table))
        Catch e As Exception
            ' Any other exception, including a conversion failure, likewise closes the reader
            ' before it is rethrown. The caller must not use that reader again after a failed
            ' load.
            Reader.Close()
            Throw e
        End Try
    End Sub

#End Region

End Class
