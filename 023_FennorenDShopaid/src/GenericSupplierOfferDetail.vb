''' <summary>
''' Maps one SupplierOfferDetail row onto the inherited GenericWrapper state: an offer id, order and
''' free quantities, a discount amount and percentage, and an active flag.
''' SetFieldValuesToFieldMembers loads these from a reader. Each setter keeps the member,
''' DirtyFields and AssignmentParams in step. Every access requires IsAffected to be False, and a
''' column already bound to an expression in ExpressionParams refuses a plain value.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSupplierOfferDetail
    Inherits GenericWrapper


#Region " Member Variables "
    ''' <summary>
    ''' Members start at 0, 0.0 and False until a non-null column or a setter overwrites them.
    ''' </summary>
    Private m_OfferId As Int32
    Private m_OrderQuantity As Double
    Private m_FreeQuantity As Double
    ''' <summary>
    ''' The discount amount and percentage are stored independently; nothing here derives one from
    ''' the other or checks that they agree.
    ''' </summary>
    Private m_DisAmount As Double
    Private m_Dispercentage As Double
    Private m_isActive As Boolean


#End Region
#Region " Properties "

    ''' <summary>
    ''' Every property in this class shares this shape: reads return the member, and writes update
    ''' the member plus both collections; both throw NoCurrentSupplierOfferDetailException while
    ''' IsAffected is True.
    ''' </summary>
    Public Property OfferId() As Int32
        Get
            If IsAffected = False Then
                Return m_OfferId
            Else
                Throw New NoCurrentSupplierOfferDetailException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                ' An existing expression for this parameter blocks the assignment with
                ' ExpressionFoundException, leaving member and collections unchanged.
                If ExpressionParams.ContainsKey("@param_OfferId") Then
                    Throw New ExpressionFoundException("OfferId")
                Else
                    m_OfferId = Value
                    ' The column name serves as both key and value in DirtyFields, so assigning
                    ' twice still leaves one entry, and AssignmentParams holds the latest value.
                    DirtyFields("OfferId") = "OfferId"
                    AssignmentParams("@param_OfferId") = Value
                End If
            Else
                Throw New NoCurrentSupplierOfferDetailException
            End If
        End Set
    End Property

    Public Property OrderQuantity() As Double
        Get
            If IsAffected = False Then
                Return m_OrderQuantity
            Else
                Throw New NoCurrentSupplierOfferDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrderQuantity") Then
                    Throw New ExpressionFoundException("OrderQuantity")
                Else
                    m_OrderQuantity = Value
                    DirtyFields("OrderQuantity") = "OrderQuantity"
                    AssignmentParams("@param_OrderQuantity") = Value
                End If
            Else
                Throw New NoCurrentSupplierOfferDetailException
            End If
        End Set
    End Property

    Public Property FreeQuantity() As Double
        Get
            If IsAffected = False Then
                Return m_FreeQuantity
            Else
                Throw New NoCurrentSupplierOfferDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FreeQuantity") Then
                    Throw New ExpressionFoundException("FreeQuantity")
                Else
                    m_FreeQuantity = Value
                    DirtyFields("FreeQuantity") = "FreeQuantity"
                    AssignmentParams("@param_FreeQuantity") = Value
                End If
            Else
                Throw New NoCurrentSupplierOfferDetailException
            End If
        End Set
    End Property

    Public Property DisAmount() As Double
        Get
            If IsAffected = False Then
                Return m_DisAmount
            Else
                Throw New NoCurrentSupplierOfferDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DisAmount") Then
                    Throw New ExpressionFoundException("DisAmount")
                Else
                    m_DisAmount = Value
                    DirtyFields("DisAmount") = "DisAmount"
                    AssignmentParams("@param_DisAmount") = Value
                End If
            Else
                Throw New NoCurrentSupplierOfferDetailException
            End If
        End Set
    End Property

    Public Property Dispercentage() As Double
        Get
            If IsAffected = False Then
                Return m_Dispercentage
            Else
                Throw New NoCurrentSupplierOfferDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Dispercentage") Then
                    Throw New ExpressionFoundException("Dispercentage")
                Else
                    m_Dispercentage = Value
                    DirtyFields("Dispercentage") = "Dispercentage"
                    AssignmentParams("@param_Dispercentage") = Value
                End If
            Else
                Throw New NoCurrentSupplierOfferDetailException
            End If
        End Set
    End Property

    Public Property isActive() As Boolean
        Get
            If IsAffected = False Then
                Return m_isActive
            Else
                Throw New NoCurrentSupplierOfferDetailException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    DirtyFields("isActive") = "isActive"
                    AssignmentParams("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentSupplierOfferDetailException
            End If
        End Set
    End Property


#End Region
#Region " Constructor "

    'Constructor for a new Supplier Offer Detail
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Table is assigned after the base constructor has run; this overload has no condition.
        MyBase.New(Connection, Transaction)
        Table = "SupplierOfferDetail"
    End Sub

    'Constructor for an existing Supplier Offer Detail
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The condition and lock flag are passed to the base as they are and are not read again
        ' here.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "SupplierOfferDetail"
    End Sub


#End Region
#Region " Private Functions "

    'Loads field values from the reader into member variables
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are found by name, and a DBNull value skips the assignment so the member keeps
        ' its previous value.
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("OfferId")) Then
                m_OfferId = CType(Reader.GetValue(Reader.GetOrdinal("OfferId")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderQuantity")) Then
                ' CType widens numeric column types such as Decimal or Int32 to Double; a quantity
                ' stored as 12.5 loads as 12.5.
                m_OrderQuantity = CType(Reader.GetValue(Reader.GetOrdinal("OrderQuantity")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQuantity")) Then
                m_FreeQuantity = CType(Reader.GetValue(Reader.GetOrdinal("FreeQuantity")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DisAmount")) Then
                m_DisAmount = CType(Reader.GetValue(Reader.GetOrdinal("DisAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dispercentage")) Then
                m_Dispercentage = CType(Reader.GetValue(Reader.GetOrdinal("Dispercentage")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                ' CType also accepts a numeric column: 0 converts to False and any other number to
                ' True.
                m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
            End If
        Catch IndexEx As IndexOutOfRangeException
            ' Both failure paths close the reader before throwing; after a successful load the
            ' reader is left open for the caller.
            Reader.Close()
            ' GetOrdinal throws IndexOutOfRangeException for a column absent from the result set;
            ' the message is rewrapped with the table name.
            Throw New ApplicationException("The Field " & IndexEx.Message & " does not exist in table " & Table)
        Catch Ex As Exception
            Reader.Close()
            Throw Ex
        End Try
    End Sub

#End Region
End Class
