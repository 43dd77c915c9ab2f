' Holds one row of the MPoSplitHeader table as typed members on top of GenericWrapper. Data enters
' in two ways: SetFieldValuesToFieldMembers copies each non-null reader column straight into its
' member, and each property setter stores a caller's value while recording the column in
' DirtyFields and the value in AssignmentParams under "@param_" plus the column name. Every getter
' and setter throws NoCurrentMPoSplitHeaderException while IsAffected is true. A setter throws
' ExpressionFoundException when ExpressionParams already holds that column's key. Both
' constructors set Table to MPoSplitHeader once the base constructor has run.
Imports System
Imports System.Data
Imports System.Data.SqlTypes

''' <summary>
''' As a Serializable, MustInherit class, it can only be created as a derived type through the
''' Protected constructors, and the runtime formatters carry the private members below with it.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMPoSplitHeader
    Inherits GenericWrapper

#Region "Private Attributes"

    ''' <summary>
    ''' There is one member per table column, named after that column. Until loaded or set, they
    ''' hold type defaults, so a string column reads back as Nothing and a Double total reads back
    ''' as 0.
    ''' </summary>
    Private m_PONumber As String
    Private m_PODate As Date
    Private m_levels As Integer
    Private m_ratio As Double
    Private m_DispatchDate As Date
    Private m_ChequeNo As String
    Private m_ModeOfTransport As String
    Private m_Savetag As Integer
    Private m_sysname As String
    Private m_TotalItems As Double
    Private m_TotalQty As Double
    Private m_TotalGross As Double
    Private m_TotalVat As Double
    Private m_TotalNet As Double
    Private m_SupplierCode As String
    Private m_DivisionCode As String


#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Both the getter and the setter consult IsAffected first; while it is true the column can be
    ''' neither read nor changed, and the exception carries no column name.
    ''' </summary>
    Public Property PONumber() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitHeaderException
            Return Me.m_PONumber
        End Get

        Set(ByVal Value As String)
            ' The setter checks IsAffected, then ExpressionParams, and only then writes, so a
            ' throw at either check leaves the member and both collections untouched.
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PONumber") Then Throw New ExpressionFoundException("PONumber")
                Me.m_PONumber = Value
                ' DirtyFields maps the column name to itself, so a repeated assignment writes the
                ' same key again rather than adding another one.
                Me.DirtyFields("PONumber") = "PONumber"
                Me.AssignmentParams("@param_PONumber") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PODate and DispatchDate are plain Date values with no null form, so a setter cannot queue a
    ''' database null for either of them.
    ''' </summary>
    Public Property PODate() As Date
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitHeaderException
            Return Me.m_PODate
        End Get

        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PODate") Then Throw New ExpressionFoundException("PODate")
                Me.m_PODate = Value
                Me.DirtyFields("PODate") = "PODate"
                Me.AssignmentParams("@param_PODate") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException
            End If
        End Set
    End Property

    Public Property levels() As Integer
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitHeaderException
            Return Me.m_levels
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_levels") Then Throw New ExpressionFoundException("levels")
                Me.m_levels = Value
                Me.DirtyFields("levels") = "levels"
                Me.AssignmentParams("@param_levels") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ratio is stored as given; nothing in this class relates it to levels or to the totals.
    ''' </summary>
    Public Property ratio() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitHeaderException
            Return Me.m_ratio
        End Get

        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ratio") Then Throw New ExpressionFoundException("ratio")
                Me.m_ratio = Value
                Me.DirtyFields("ratio") = "ratio"
                Me.AssignmentParams("@param_ratio") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException
            End If
        End Set
    End Property

    Public Property DispatchDate() As Date
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitHeaderException
            Return Me.m_DispatchDate
        End Get

        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                ' When ExpressionParams already holds "@param_DispatchDate", the assignment is
                ' refused, so this setter never adds that key to AssignmentParams while the
                ' expression entry exists.
                If Me.ExpressionParams.ContainsKey("@param_DispatchDate") Then Throw New ExpressionFoundException("DispatchDate")
                Me.m_DispatchDate = Value
                Me.DirtyFields("DispatchDate") = "DispatchDate"
                Me.AssignmentParams("@param_DispatchDate") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ChequeNo and ModeOfTransport are stored and queued exactly as given, including Nothing or an
    ''' empty string, with no trimming or length check.
    ''' </summary>
    Public Property ChequeNo() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitHeaderException
            Return Me.m_ChequeNo
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ChequeNo") Then Throw New ExpressionFoundException("ChequeNo")
                Me.m_ChequeNo = Value
                Me.DirtyFields("ChequeNo") = "ChequeNo"
                Me.AssignmentParams("@param_ChequeNo") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException
            End If
        End Set
    End Property

    Public Property ModeOfTransport() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitHeaderException
            Return Me.m_ModeOfTransport
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModeOfTransport") Then Throw New ExpressionFoundException("ModeOfTransport")
                Me.m_ModeOfTransport = Value
                Me.DirtyFields("ModeOfTransport") = "ModeOfTransport"
                Me.AssignmentParams("@param_ModeOfTransport") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Savetag is an Integer queued like any other column; this class gives no meaning to its
    ''' values.
    ''' </summary>
    Public Property Savetag() As Integer
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitHeaderException
            Return Me.m_Savetag
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Savetag") Then Throw New ExpressionFoundException("Savetag")
                Me.m_Savetag = Value
                Me.DirtyFields("Savetag") = "Savetag"
                Me.AssignmentParams("@param_Savetag") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException
            End If
        End Set
    End Property

    Public Property sysname() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitHeaderException
            Return Me.m_sysname
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_sysname") Then Throw New ExpressionFoundException("sysname")
                Me.m_sysname = Value
                Me.DirtyFields("sysname") = "sysname"
                Me.AssignmentParams("@param_sysname") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotalItems is typed Double rather than Integer, so non-whole values are accepted, stored and
    ''' loaded as given.
    ''' </summary>
    Public Property TotalItems() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitHeaderException
            Return Me.m_TotalItems
        End Get

        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TotalItems") Then Throw New ExpressionFoundException("TotalItems")
                Me.m_TotalItems = Value
                Me.DirtyFields("TotalItems") = "TotalItems"
                Me.AssignmentParams("@param_TotalItems") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException
            End If
        End Set
    End Property

    Public Property TotalQty() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitHeaderException
            Return Me.m_TotalQty
        End Get

        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TotalQty") Then Throw New ExpressionFoundException("TotalQty")
                Me.m_TotalQty = Value
                Me.DirtyFields("TotalQty") = "TotalQty"
                Me.AssignmentParams("@param_TotalQty") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The five totals are independent. Setting TotalGross or TotalVat does not recompute TotalNet,
    ''' TotalQty or TotalItems, so a caller must set each figure it expects to change.
    ''' </summary>
    Public Property TotalGross() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitHeaderException
            Return Me.m_TotalGross
        End Get

        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TotalGross") Then Throw New ExpressionFoundException("TotalGross")
                Me.m_TotalGross = Value
                Me.DirtyFields("TotalGross") = "TotalGross"
                Me.AssignmentParams("@param_TotalGross") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException
            End If
        End Set
    End Property

    Public Property TotalVat() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitHeaderException
            Return Me.m_TotalVat
        End Get

        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TotalVat") Then Throw New ExpressionFoundException("TotalVat")
                Me.m_TotalVat = Value
                Me.DirtyFields("TotalVat") = "TotalVat"
                Me.AssignmentParams("@param_TotalVat") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException
            End If
        End Set
    End Property

    Public Property TotalNet() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitHeaderException
            Return Me.m_TotalNet
        End Get

        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TotalNet") Then Throw New ExpressionFoundException("TotalNet")
                Me.m_TotalNet = Value
                Me.DirtyFields("TotalNet") = "TotalNet"
                Me.AssignmentParams("@param_TotalNet") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SupplierCode and DivisionCode close the column list. A new column needs a member, a property
    ''' in this pattern and a line in SetFieldValuesToFieldMembers, or it will be neither loaded nor
    ''' queued.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitHeaderException
            Return Me.m_SupplierCode
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then Throw New ExpressionFoundException("SupplierCode")
                Me.m_SupplierCode = Value
                Me.DirtyFields("SupplierCode") = "SupplierCode"
                Me.AssignmentParams("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException
            End If
        End Set
    End Property

    Public Property DivisionCode() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitHeaderException
            Return Me.m_DivisionCode
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then Throw New ExpressionFoundException("DivisionCode")
                Me.m_DivisionCode = Value
                Me.DirtyFields("DivisionCode") = "DivisionCode"
                Me.AssignmentParams("@param_DivisionCode") = Value
            Else
                Throw New NoCurrentMPoSplitHeaderException
            End If
        End Set
    End Property


#End Region

#Region "Constructors"

    ''' <summary>
    ''' This is the connection-only constructor: no Condition is passed, and Table is set only after
    ''' GenericWrapper's constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "MPoSplitHeader"
    End Sub

    ''' <summary>
    ''' Condition, the connection, the optional transaction and IsLockRequired (False by default) go
    ''' to GenericWrapper unchanged. Table is then set to the same name as in the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "MPoSplitHeader"
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Loads the reader's current row into the members directly, bypassing the setters, so no
    ''' IsAffected, ExpressionParams, DirtyFields or AssignmentParams work happens during a load.
    ''' Reader must already be on a row, and the method is Overridable so a derived class can read
    ''' extra columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' Every column named here must be present in the result set, because GetOrdinal fails
            ' on a missing name. A query that selects fewer columns therefore cannot be loaded by
            ' this method.
            If Reader.IsDBNull(Reader.GetOrdinal("PONumber")) = False Then Me.m_PONumber = CType(Reader.GetValue(Reader.GetOrdinal("PONumber")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("PODate")) = False Then Me.m_PODate = CType(Reader.GetValue(Reader.GetOrdinal("PODate")), Date)
            If Reader.IsDBNull(Reader.GetOrdinal("levels")) = False Then Me.m_levels = CType(Reader.GetValue(Reader.GetOrdinal("levels")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("ratio")) = False Then Me.m_ratio = CType(Reader.GetValue(Reader.GetOrdinal("ratio")), Double)
            ' DispatchDate goes through CType, so a column of a type with no Date conversion
            ' raises an exception here.
            If Reader.IsDBNull(Reader.GetOrdinal("DispatchDate")) = False Then Me.m_DispatchDate = CType(Reader.GetValue(Reader.GetOrdinal("DispatchDate")), Date)
            ' A DBNull column is skipped and the member keeps its previous value, so a header
            ' object reused across rows keeps an old ChequeNo when the new row's ChequeNo is null.
            If Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) = False Then Me.m_ChequeNo = CType(Reader.GetValue(Reader.GetOrdinal("ChequeNo")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("ModeOfTransport")) = False Then Me.m_ModeOfTransport = CType(Reader.GetValue(Reader.GetOrdinal("ModeOfTransport")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("Savetag")) = False Then Me.m_Savetag = CType(Reader.GetValue(Reader.GetOrdinal("Savetag")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("sysname")) = False Then Me.m_sysname = CType(Reader.GetValue(Reader.GetOrdinal("sysname")), String)
            ' The Double totals accept any numeric column type that CType can convert; a decimal
            ' column is converted to Double here, which can round very precise values.
            If Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) = False Then Me.m_TotalItems = CType(Reader.GetValue(Reader.GetOrdinal("TotalItems")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) = False Then Me.m_TotalQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalQty")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("TotalGross")) = False Then Me.m_TotalGross = CType(Reader.GetValue(Reader.GetOrdinal("TotalGross")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("TotalVat")) = False Then Me.m_TotalVat = CType(Reader.GetValue(Reader.GetOrdinal("TotalVat")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) = False Then Me.m_TotalNet = CType(Reader.GetValue(Reader.GetOrdinal("TotalNet")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) = False Then Me.m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) = False Then Me.m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)

        Catch Exception As Exception
            ' Columns read before the failure keep their new values; the exception reaches the
            ' caller without any member being restored.
            Throw Exception
        End Try
    End Sub
#End Region

End Class
