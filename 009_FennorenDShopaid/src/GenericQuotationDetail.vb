' Holds one row of the QuotationDetail table as typed fields, for derived classes to build on the
' inherited GenericWrapper state. Each public property reads or writes its own private field, but
' only while the inherited IsAffected flag is False; otherwise both get and set throw
' NoCurrentQuotationDetailException. An accepted set also puts the property name in DirtyFields
' and the value in AssignmentParams under an "@param_" key. A set is refused with
' ExpressionFoundException when ExpressionParams already holds that key.
' SetFieldValuesToFieldMembers copies a data reader's current row into the fields by column name
' and skips null columns, and the constructors fix the table name after the base constructor runs.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.DataSet
Imports Fennoren

''' <summary>
''' MustInherit with only Protected constructors, so it is used through a derived class, which may
''' override SetFieldValuesToFieldMembers; the Serializable attribute lets the field values travel
''' with an instance when it is serialized.
''' </summary>
<Serializable()> Public MustInherit Class GenericQuotationDetail
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing fields, one per column read in SetFieldValuesToFieldMembers; a field whose column is
    ''' null keeps what it held before, which on a fresh instance is the type's default (0, Nothing
    ''' or the default Date).
    ''' </summary>
    Private m_Id As Int32
    Private m_QuotationNumber As String
    Private m_QuotationDate As Date
    Private m_DivisionCode As String
    Private m_ProductCode As Int32
    Private m_Qty As Double
    Private m_BatchCode As Int32
    Private m_Rate As Double
    Private m_SalesTaxCode As Byte
    Private m_BatchDesc As String
    Private m_TaxAmount As Double
    Private m_TransactionAmount As Double
    Private m_MRP As Double
    Private m_FreeQty As Double
    Private m_DiscAmt As Double
    Private m_DisPer As Double

    ''' <summary>
    ''' Getter and setter share one gate: when IsAffected is True neither touches m_Id and both
    ''' throw NoCurrentQuotationDetailException, so callers have to know that flag's state before
    ''' reading any property.
    ''' </summary>
    Public Property Id() As Int32
        Get
            If Me.IsAffected = False Then Return Me.m_Id
            Throw New DShopaid.NoCurrentQuotationDetailException
        End Get

        Set(ByVal Value As Int32)
            If Me.IsAffected = False Then
                ' Checked before any write, so a refused set leaves m_Id, DirtyFields and
                ' AssignmentParams as they were; a column already given an expression under
                ' "@param_Id" cannot also take a plain value through this setter.
                If Me.ExpressionParams.ContainsKey("@param_Id") = True Then Throw New DShopaid.ExpressionFoundException("Id")
                Me.m_Id = Value
                ' Key and value are both the property name, so setting Id twice writes the same
                ' entry again instead of marking it a second time.
                Me.DirtyFields.Item("Id") = "Id"
                ' The key matches the one tested in ExpressionParams above, and the latest value
                ' wins: setting Id to 7 and then 9 leaves 9 both here and in m_Id.
                Me.AssignmentParams("@param_Id") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String property; the setter does no check on the value, so Nothing or an empty string is
    ''' stored and queued as given.
    ''' </summary>
    Public Property QuotationNumber() As String
        Get
            If Me.IsAffected = False Then Return Me.m_QuotationNumber
            Throw New DShopaid.NoCurrentQuotationDetailException
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_QuotationNumber") = True Then Throw New DShopaid.ExpressionFoundException("QuotationNumber")
                Me.m_QuotationNumber = Value
                Me.DirtyFields.Item("QuotationNumber") = "QuotationNumber"
                Me.AssignmentParams("@param_QuotationNumber") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads return the default Date until a non-null QuotationDate column is loaded or a value is
    ''' set.
    ''' </summary>
    Public Property QuotationDate() As Date
        Get
            If Me.IsAffected = False Then Return Me.m_QuotationDate
            Throw New DShopaid.NoCurrentQuotationDetailException
        End Get

        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_QuotationDate") = True Then Throw New DShopaid.ExpressionFoundException("QuotationDate")
                Me.m_QuotationDate = Value
                Me.DirtyFields.Item("QuotationDate") = "QuotationDate"
                Me.AssignmentParams("@param_QuotationDate") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    Public Property DivisionCode() As String
        Get
            If Me.IsAffected = False Then Return Me.m_DivisionCode
            Throw New DShopaid.NoCurrentQuotationDetailException
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DivisionCode") = True Then Throw New DShopaid.ExpressionFoundException("DivisionCode")
                Me.m_DivisionCode = Value
                Me.DirtyFields.Item("DivisionCode") = "DivisionCode"
                Me.AssignmentParams("@param_DivisionCode") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns 0 for a row whose ProductCode column was null, so through this property a stored 0
    ''' cannot be told apart from a missing value.
    ''' </summary>
    Public Property ProductCode() As Int32
        Get
            If Me.IsAffected = False Then Return Me.m_ProductCode
            Throw New DShopaid.NoCurrentQuotationDetailException
        End Get

        Set(ByVal Value As Int32)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ProductCode") = True Then Throw New DShopaid.ExpressionFoundException("ProductCode")
                Me.m_ProductCode = Value
                Me.DirtyFields.Item("ProductCode") = "ProductCode"
                Me.AssignmentParams("@param_ProductCode") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double with no range check; negative or fractional quantities pass straight into m_Qty and
    ''' AssignmentParams.
    ''' </summary>
    Public Property Qty() As Double
        Get
            If Me.IsAffected = False Then Return Me.m_Qty
            Throw New DShopaid.NoCurrentQuotationDetailException
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Qty") = True Then Throw New DShopaid.ExpressionFoundException("Qty")
                Me.m_Qty = Value
                Me.DirtyFields.Item("Qty") = "Qty"
                Me.AssignmentParams("@param_Qty") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like ProductCode, a null BatchCode column leaves this at 0 on a fresh instance.
    ''' </summary>
    Public Property BatchCode() As Int32
        Get
            If Me.IsAffected = False Then Return Me.m_BatchCode
            Throw New DShopaid.NoCurrentQuotationDetailException
        End Get

        Set(ByVal Value As Int32)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BatchCode") = True Then Throw New DShopaid.ExpressionFoundException("BatchCode")
                Me.m_BatchCode = Value
                Me.DirtyFields.Item("BatchCode") = "BatchCode"
                Me.AssignmentParams("@param_BatchCode") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; setting Rate does not recompute TaxAmount, TransactionAmount or DiscAmt.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If Me.IsAffected = False Then Return Me.m_Rate
            Throw New DShopaid.NoCurrentQuotationDetailException
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Rate") = True Then Throw New DShopaid.ExpressionFoundException("Rate")
                Me.m_Rate = Value
                Me.DirtyFields.Item("Rate") = "Rate"
                Me.AssignmentParams("@param_Rate") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte, so only 0 to 255 fit; a wider number has to be converted by the caller before this
    ''' setter runs, and that conversion fails for values out of range.
    ''' </summary>
    Public Property SalesTaxCode() As Byte
        Get
            If Me.IsAffected = False Then Return Me.m_SalesTaxCode
            Throw New DShopaid.NoCurrentQuotationDetailException
        End Get

        Set(ByVal Value As Byte)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_SalesTaxCode") = True Then Throw New DShopaid.ExpressionFoundException("SalesTaxCode")
                Me.m_SalesTaxCode = Value
                Me.DirtyFields.Item("SalesTaxCode") = "SalesTaxCode"
                Me.AssignmentParams("@param_SalesTaxCode") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held apart from BatchCode; setting one does not change the other.
    ''' </summary>
    Public Property BatchDesc() As String
        Get
            If Me.IsAffected = False Then Return Me.m_BatchDesc
            Throw New DShopaid.NoCurrentQuotationDetailException
        End Get

        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_BatchDesc") = True Then Throw New DShopaid.ExpressionFoundException("BatchDesc")
                Me.m_BatchDesc = Value
                Me.DirtyFields.Item("BatchDesc") = "BatchDesc"
                Me.AssignmentParams("@param_BatchDesc") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing here derives TaxAmount from Rate, Qty or SalesTaxCode, so callers keep it consistent
    ''' with those fields themselves.
    ''' </summary>
    Public Property TaxAmount() As Double
        Get
            If Me.IsAffected = False Then Return Me.m_TaxAmount
            Throw New DShopaid.NoCurrentQuotationDetailException
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TaxAmount") = True Then Throw New DShopaid.ExpressionFoundException("TaxAmount")
                Me.m_TaxAmount = Value
                Me.DirtyFields.Item("TaxAmount") = "TaxAmount"
                Me.AssignmentParams("@param_TaxAmount") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, not computed from Qty and Rate; for example Qty 4 at Rate 25 leaves
    ''' TransactionAmount unchanged until it is set to 100 or another value.
    ''' </summary>
    Public Property TransactionAmount() As Double
        Get
            If Me.IsAffected = False Then Return Me.m_TransactionAmount
            Throw New DShopaid.NoCurrentQuotationDetailException
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionAmount") = True Then Throw New DShopaid.ExpressionFoundException("TransactionAmount")
                Me.m_TransactionAmount = Value
                Me.DirtyFields.Item("TransactionAmount") = "TransactionAmount"
                Me.AssignmentParams("@param_TransactionAmount") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of Rate; neither setter compares or adjusts the other.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Me.IsAffected = False Then Return Me.m_MRP
            Throw New DShopaid.NoCurrentQuotationDetailException
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_MRP") = True Then Throw New DShopaid.ExpressionFoundException("MRP")
                Me.m_MRP = Value
                Me.DirtyFields.Item("MRP") = "MRP"
                Me.AssignmentParams("@param_MRP") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held apart from Qty; neither setter changes the other.
    ''' </summary>
    Public Property FreeQty() As Double
        Get
            If Me.IsAffected = False Then Return Me.m_FreeQty
            Throw New DShopaid.NoCurrentQuotationDetailException
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_FreeQty") = True Then Throw New DShopaid.ExpressionFoundException("FreeQty")
                Me.m_FreeQty = Value
                Me.DirtyFields.Item("FreeQty") = "FreeQty"
                Me.AssignmentParams("@param_FreeQty") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscAmt and DisPer are independent fields: setting DisPer to 10 with Rate 50 leaves DiscAmt
    ''' at whatever it held, not 5.
    ''' </summary>
    Public Property DiscAmt() As Double
        Get
            If Me.IsAffected = False Then Return Me.m_DiscAmt
            Throw New DShopaid.NoCurrentQuotationDetailException
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DiscAmt") = True Then Throw New DShopaid.ExpressionFoundException("DiscAmt")
                Me.m_DiscAmt = Value
                Me.DirtyFields.Item("DiscAmt") = "DiscAmt"
                Me.AssignmentParams("@param_DiscAmt") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last of the properties; same gate, expression check and bookkeeping as the others.
    ''' </summary>
    Public Property DisPer() As Double
        Get
            If Me.IsAffected = False Then Return Me.m_DisPer
            Throw New DShopaid.NoCurrentQuotationDetailException
        End Get

        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DisPer") = True Then Throw New DShopaid.ExpressionFoundException("DisPer")
                Me.m_DisPer = Value
                Me.DirtyFields.Item("DisPer") = "DisPer"
                Me.AssignmentParams("@param_DisPer") = Value
            Else
                Throw New DShopaid.NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Passes the connection and optional transaction to the base, then names the table; Table is
    ''' assigned only after the base constructor returns, so code run inside that constructor does
    ''' not see "QuotationDetail".
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "QuotationDetail"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired go to the base unchanged; when omitted, Transaction is Nothing
    ''' and IsLockRequired is False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "QuotationDetail"
    End Sub

    ''' <summary>
    ''' Writes the backing fields directly, not through the setters, so DirtyFields and
    ''' AssignmentParams stay untouched and the IsAffected gate is bypassed. The reader must already
    ''' be on a row, and each named column must exist or GetOrdinal throws.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            'AUTOGENERATED WRAPPER CODE ... MODIFY AT YOUR OWN RISK...
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                ' GetValue returns Object, converted implicitly to Int32; a value of an
                ' incompatible type throws here, leaving fields assigned earlier already changed
                ' and later ones untouched.
                Me.m_Id = Reader.GetValue(Reader.GetOrdinal("Id"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("QuotationNumber")) Then
                Me.m_QuotationNumber = Reader.GetValue(Reader.GetOrdinal("QuotationNumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("QuotationDate")) Then
                ' The DBNull test matters most for value types like Date: DBNull cannot convert to
                ' Date, so a null column leaves m_QuotationDate unchanged instead of failing.
                Me.m_QuotationDate = Reader.GetValue(Reader.GetOrdinal("QuotationDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                Me.m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                Me.m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Qty")) Then
                Me.m_Qty = Reader.GetValue(Reader.GetOrdinal("Qty"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
                Me.m_BatchCode = Reader.GetValue(Reader.GetOrdinal("BatchCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
                Me.m_Rate = Reader.GetValue(Reader.GetOrdinal("Rate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
                ' Narrowed to Byte, so a stored value above 255 or below 0 throws an
                ' OverflowException at this step.
                Me.m_SalesTaxCode = Reader.GetValue(Reader.GetOrdinal("SalesTaxCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDesc")) Then
                Me.m_BatchDesc = Reader.GetValue(Reader.GetOrdinal("BatchDesc"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
                Me.m_TaxAmount = Reader.GetValue(Reader.GetOrdinal("TaxAmount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionAmount")) Then
                Me.m_TransactionAmount = Reader.GetValue(Reader.GetOrdinal("TransactionAmount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                Me.m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
                Me.m_FreeQty = Reader.GetValue(Reader.GetOrdinal("FreeQty"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) Then
                Me.m_DiscAmt = Reader.GetValue(Reader.GetOrdinal("DiscAmt"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DisPer")) Then
                ' Last column read; a reader lacking any of the sixteen column names fails before
                ' reaching this point.
                Me.m_DisPer = Reader.GetValue(Reader.GetOrdinal("DisPer"))
            End If

        Catch exceptionObject As Exception
            ' Any failure, from a missing column or a bad conversion, reaches the caller; fields
            ' assigned before the failure keep their new values.
            Throw exceptionObject
        End Try
    End Sub
End Class
