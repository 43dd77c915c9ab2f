' Holds one row of the MPoSplitDetail table as typed members on top of GenericWrapper. Values
' reach the members in two ways: SetFieldValuesToFieldMembers copies each non-null reader column
' straight into its member, while each property setter stores a caller's value and also records
' the column in DirtyFields and the value in AssignmentParams under "@param_" plus the column
' name. Every getter and setter throws NoCurrentMPoSplitDetailException while IsAffected is true.
' A setter also throws ExpressionFoundException when ExpressionParams already holds that column's
' key. Both constructors set Table to MPoSplitDetail after the base constructor has run.
Imports System
Imports System.Data
Imports System.Data.SqlTypes

''' <summary>
''' Serializable lets the runtime formatters carry the private members below with the object.
''' MustInherit means only a derived type can be created, and it does so through one of the
''' Protected constructors.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMPoSplitDetail
    Inherits GenericWrapper

#Region "Private Attributes"

    ''' <summary>
    ''' There is one backing member per MPoSplitDetail column, named after that column. Until a
    ''' setter or SetFieldValuesToFieldMembers writes them, they hold their type defaults: Nothing
    ''' for strings, 0 for numbers and the default Date.
    ''' </summary>
    Private m_PONumber As String
    Private m_PODate As Date
    Private m_ProductCode As Integer
    Private m_Levels As Integer
    Private m_ratio As Double
    Private m_POid As Integer
    Private m_Qty As Double
    Private m_Savetag As Integer
    Private m_sysname As String
    Private m_id As Integer
    Private m_SplitQty As Double
    Private m_SupplierCode As String
    Private m_DivisionCode As String


#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Every property follows the same contract: reading or writing while IsAffected is true throws
    ''' NoCurrentMPoSplitDetailException, so a caller must check that state before touching any
    ''' column, not only before saving.
    ''' </summary>
    Public Property PONumber() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitDetailException
            Return Me.m_PONumber
        End Get

        Set(ByVal Value As String)
            ' The ExpressionParams check runs before anything is written, so a rejected assignment
            ' leaves m_PONumber, DirtyFields and AssignmentParams exactly as they were.
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PONumber") Then Throw New ExpressionFoundException("PONumber")
                Me.m_PONumber = Value
                ' Setting PONumber twice writes to the same DirtyFields and AssignmentParams keys
                ' both times, so only the last value is held under "@param_PONumber".
                Me.DirtyFields("PONumber") = "PONumber"
                Me.AssignmentParams("@param_PONumber") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PODate is a non-nullable Date, so this setter has no way to record a database null; whatever
    ''' Date is passed is stored and queued as the parameter value.
    ''' </summary>
    Public Property PODate() As Date
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitDetailException
            Return Me.m_PODate
        End Get

        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PODate") Then Throw New ExpressionFoundException("PODate")
                Me.m_PODate = Value
                Me.DirtyFields("PODate") = "PODate"
                Me.AssignmentParams("@param_PODate") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProductCode and the other Integer columns are stored exactly as passed; no range check is
    ''' made here.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitDetailException
            Return Me.m_ProductCode
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then Throw New ExpressionFoundException("ProductCode")
                Me.m_ProductCode = Value
                Me.DirtyFields("ProductCode") = "ProductCode"
                Me.AssignmentParams("@param_ProductCode") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException
            End If
        End Set
    End Property

    Public Property Levels() As Integer
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitDetailException
            Return Me.m_Levels
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Levels") Then Throw New ExpressionFoundException("Levels")
                Me.m_Levels = Value
                Me.DirtyFields("Levels") = "Levels"
                Me.AssignmentParams("@param_Levels") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ratio is kept as a Double both in the member and in AssignmentParams, so a value such as
    ''' 0.25 is stored without any rounding by this class.
    ''' </summary>
    Public Property ratio() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitDetailException
            Return Me.m_ratio
        End Get

        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ratio") Then Throw New ExpressionFoundException("ratio")
                Me.m_ratio = Value
                Me.DirtyFields("ratio") = "ratio"
                Me.AssignmentParams("@param_ratio") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException
            End If
        End Set
    End Property

    Public Property POid() As Integer
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitDetailException
            Return Me.m_POid
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_POid") Then Throw New ExpressionFoundException("POid")
                Me.m_POid = Value
                Me.DirtyFields("POid") = "POid"
                Me.AssignmentParams("@param_POid") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException
            End If
        End Set
    End Property

    Public Property Qty() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitDetailException
            Return Me.m_Qty
        End Get

        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Qty") Then Throw New ExpressionFoundException("Qty")
                Me.m_Qty = Value
                Me.DirtyFields("Qty") = "Qty"
                Me.AssignmentParams("@param_Qty") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException
            End If
        End Set
    End Property

    Public Property Savetag() As Integer
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitDetailException
            Return Me.m_Savetag
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Savetag") Then Throw New ExpressionFoundException("Savetag")
                Me.m_Savetag = Value
                Me.DirtyFields("Savetag") = "Savetag"
                Me.AssignmentParams("@param_Savetag") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException
            End If
        End Set
    End Property

    Public Property sysname() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitDetailException
            Return Me.m_sysname
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_sysname") Then Throw New ExpressionFoundException("sysname")
                Me.m_sysname = Value
                Me.DirtyFields("sysname") = "sysname"
                Me.AssignmentParams("@param_sysname") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException
            End If
        End Set
    End Property

    Public Property id() As Integer
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitDetailException
            Return Me.m_id
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_id") Then Throw New ExpressionFoundException("id")
                Me.m_id = Value
                Me.DirtyFields("id") = "id"
                Me.AssignmentParams("@param_id") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SplitQty and Qty are independent members; no setter here keeps one in step with the other or
    ''' with ratio.
    ''' </summary>
    Public Property SplitQty() As Double
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitDetailException
            Return Me.m_SplitQty
        End Get

        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SplitQty") Then Throw New ExpressionFoundException("SplitQty")
                Me.m_SplitQty = Value
                Me.DirtyFields("SplitQty") = "SplitQty"
                Me.AssignmentParams("@param_SplitQty") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException
            End If
        End Set
    End Property

    Public Property SupplierCode() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitDetailException
            Return Me.m_SupplierCode
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then Throw New ExpressionFoundException("SupplierCode")
                Me.m_SupplierCode = Value
                Me.DirtyFields("SupplierCode") = "SupplierCode"
                Me.AssignmentParams("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DivisionCode is the last column handled. Any new column needs its own member, a property in
    ''' this pattern and a line in SetFieldValuesToFieldMembers, or it will be neither loaded nor
    ''' queued.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Me.IsAffected Then Throw New NoCurrentMPoSplitDetailException
            Return Me.m_DivisionCode
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then Throw New ExpressionFoundException("DivisionCode")
                Me.m_DivisionCode = Value
                Me.DirtyFields("DivisionCode") = "DivisionCode"
                Me.AssignmentParams("@param_DivisionCode") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException
            End If
        End Set
    End Property


#End Region

#Region "Constructors"

    ''' <summary>
    ''' This constructor takes only a connection and an optional transaction, with no Condition, and
    ''' passes both straight to GenericWrapper.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned after MyBase.New returns, so the base constructor runs before this
        ' name is set.
        Table = "MPoSplitDetail"
    End Sub

    ''' <summary>
    ''' Condition, the connection, the optional transaction and IsLockRequired (False unless given)
    ''' all go to GenericWrapper unchanged.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' This is the same table name as in the other constructor, so both must change together if
        ' the table name changes.
        Table = "MPoSplitDetail"
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Copies the reader's current row into the private members column by column without going
    ''' through the setters. A load therefore neither checks IsAffected nor touches DirtyFields or
    ''' AssignmentParams. Reader must already be positioned on a row, and the method is Overridable
    ''' so a derived class can read further columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' A DBNull column is skipped and its member keeps its previous value, so loading a row
            ' with a null PONumber into a reused object leaves the old PONumber in place. Every
            ' column named here must exist in the result set, because GetOrdinal fails on a
            ' missing name.
            If Reader.IsDBNull(Reader.GetOrdinal("PONumber")) = False Then Me.m_PONumber = CType(Reader.GetValue(Reader.GetOrdinal("PONumber")), String)
            ' CType converts the boxed column value at run time, so a column whose type cannot
            ' convert to Date raises an exception here.
            If Reader.IsDBNull(Reader.GetOrdinal("PODate")) = False Then Me.m_PODate = CType(Reader.GetValue(Reader.GetOrdinal("PODate")), Date)
            If Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) = False Then Me.m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("Levels")) = False Then Me.m_Levels = CType(Reader.GetValue(Reader.GetOrdinal("Levels")), Integer)
            ' A numeric column of another type, such as decimal, is converted to Double by CType,
            ' which can round very precise values.
            If Reader.IsDBNull(Reader.GetOrdinal("ratio")) = False Then Me.m_ratio = CType(Reader.GetValue(Reader.GetOrdinal("ratio")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("POid")) = False Then Me.m_POid = CType(Reader.GetValue(Reader.GetOrdinal("POid")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("Qty")) = False Then Me.m_Qty = CType(Reader.GetValue(Reader.GetOrdinal("Qty")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("Savetag")) = False Then Me.m_Savetag = CType(Reader.GetValue(Reader.GetOrdinal("Savetag")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("sysname")) = False Then Me.m_sysname = CType(Reader.GetValue(Reader.GetOrdinal("sysname")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("id")) = False Then Me.m_id = CType(Reader.GetValue(Reader.GetOrdinal("id")), Integer)
            If Reader.IsDBNull(Reader.GetOrdinal("SplitQty")) = False Then Me.m_SplitQty = CType(Reader.GetValue(Reader.GetOrdinal("SplitQty")), Double)
            If Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) = False Then Me.m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            If Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) = False Then Me.m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)

        Catch Exception As Exception
            ' Members assigned before the failing column keep their new values when the exception
            ' reaches the caller; nothing is restored.
            Throw Exception
        End Try
    End Sub
#End Region

End Class
