#Region " Option Statements "

' Set strict to on
Option Strict On
' Set explicit to on
Option Explicit On
Option Infer Off

#End Region

#Region " Imports "

' Import system
Imports System
' Import system.data
Imports System.Data
' Import system.data.sqlclient
Imports System.Data.SqlClient

#End Region

#Region " Code "

#Region "MIndentInformation Class"
''' <summary>
''' GenericMIndentInformation class.  Manipulates records of table MIndentInformation
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMIndentInformation
    Inherits GenericWrapper

#Region " Fields "

    ''' <summary>
    ''' Holds the cached value of field Ponumber
    ''' </summary>
    Private m_Ponumber As Integer
    ''' <summary>
    ''' Holds the cached value of field Podate
    ''' </summary>
    Private m_Podate As DateTime
    ''' <summary>
    ''' Holds the cached value of field Grnnumber
    ''' </summary>
    Private m_Grnnumber As Integer
    ''' <summary>
    ''' Holds the cached value of field Grndate
    ''' </summary>
    Private m_Grndate As DateTime
    ''' <summary>
    ''' Holds the cached value of field Suppliercode
    ''' </summary>
    Private m_Suppliercode As String
    ''' <summary>
    ''' Holds the cached value of field Discountpercentage
    ''' </summary>
    Private m_Discountpercentage As Double
    ''' <summary>
    ''' Holds the cached value of field Discountamount
    ''' </summary>
    Private m_Discountamount As Double
    ''' <summary>
    ''' Holds the cached value of field ProductDiscount
    ''' </summary>
    Private m_ProductDiscount As Double
    ''' <summary>
    ''' Holds the cached value of field Invoicenumber
    ''' </summary>
    Private m_Invoicenumber As String
    ''' <summary>
    ''' Holds the cached value of field Invoiceamount
    ''' </summary>
    Private m_Invoiceamount As Double
    ''' <summary>
    ''' Holds the cached value of field Invoicedate
    ''' </summary>
    Private m_Invoicedate As DateTime
    ''' <summary>
    ''' Holds the cached value of field Duedate
    ''' </summary>
    Private m_Duedate As DateTime
    ''' <summary>
    ''' Holds the cached value of field Grossamount
    ''' </summary>
    Private m_Grossamount As Double
    ''' <summary>
    ''' Holds the cached value of field Netamount
    ''' </summary>
    Private m_Netamount As Double
    ''' <summary>
    ''' Holds the cached value of field Nettax
    ''' </summary>
    Private m_Nettax As Double
    ''' <summary>
    ''' Holds the cached value of field Otherdebits
    ''' </summary>
    Private m_Otherdebits As Double
    ''' <summary>
    ''' Holds the cached value of field Othercredits
    ''' </summary>
    Private m_Othercredits As Double
    ''' <summary>
    ''' Holds the cached value of field Invoicestatus
    ''' </summary>
    Private m_Invoicestatus As String
    ''' <summary>
    ''' Holds the cached value of field Cancelleddate
    ''' </summary>
    Private m_Cancelleddate As DateTime
    ''' <summary>
    ''' Holds the cached value of field Remarks
    ''' </summary>
    Private m_Remarks As String
    ''' <summary>
    ''' Holds the cached value of field Transactiontime
    ''' </summary>
    Private m_Transactiontime As DateTime
    ''' <summary>
    ''' Holds the cached value of field UserName
    ''' </summary>
    Private m_UserName As String
    ''' <summary>
    ''' Holds the cached value of field Usercancelled
    ''' </summary>
    Private m_Usercancelled As String
    ''' <summary>
    ''' Holds the cached value of field Cancelledtime
    ''' </summary>
    Private m_Cancelledtime As DateTime
    ''' <summary>
    ''' Holds the cached value of field InvoiceSeries
    ''' </summary>
    Private m_InvoiceSeries As String
    ''' <summary>
    ''' Holds the cached value of field Totalitems
    ''' </summary>
    Private m_Totalitems As Integer
    ''' <summary>
    ''' Holds the cached value of field Totalquantity
    ''' </summary>
    Private m_Totalquantity As Double
    ''' <summary>
    ''' Holds the cached value of field Locationid
    ''' </summary>
    Private m_Locationid As Integer
    ''' <summary>
    ''' Holds the cached value of field Rod
    ''' </summary>
    Private m_Rod As Double
    ''' <summary>
    ''' Holds the cached value of field Mode
    ''' </summary>
    Private m_Mode As String
    ''' <summary>
    ''' Holds the cached value of field ModifyNumber
    ''' </summary>
    Private m_ModifyNumber As Integer
    ''' <summary>
    ''' Holds the cached value of field ReturnType
    ''' </summary>
    Private m_ReturnType As Byte
    ''' <summary>
    ''' Holds the cached value of field SeriesTransID
    ''' </summary>
    Private m_SeriesTransID As Byte
    ''' <summary>
    ''' Holds the cached value of field PaymentMode
    ''' </summary>
    Private m_PaymentMode As Boolean
    ''' <summary>
    ''' Holds the cached value of field TempSaveTag
    ''' </summary>
    Private m_TempSaveTag As Byte
    ''' <summary>
    ''' Holds the cached value of field DcSaveTag
    ''' </summary>
    Private m_DcSaveTag As Boolean
    ''' <summary>
    ''' Holds the cached value of field DivisionCode
    ''' </summary>
    Private m_DivisionCode As String
    ''' <summary>
    ''' Holds the cached value of field TransItSaveTag
    ''' </summary>
    Private m_TransItSaveTag As Boolean
    ''' <summary>
    ''' Holds the cached value of field TransNo
    ''' </summary>
    Private m_TransNo As String
    ''' <summary>
    ''' Holds the cached value of field TotalFreeQty
    ''' </summary>
    Private m_TotalFreeQty As Double
    ''' <summary>
    ''' Holds the cached value of field OverAllMargin
    ''' </summary>
    Private m_OverAllMargin As Double
    ''' <summary>
    ''' Holds the cached value of field PoBased
    ''' </summary>
    Private m_PoBased As Boolean
    ''' <summary>
    ''' Holds the cached value of field TransactionValidity
    ''' </summary>
    Private m_TransactionValidity As Boolean
    ''' <summary>
    ''' Holds the cached value of field POTransNo
    ''' </summary>
    Private m_POTransNo As String
    ''' <summary>
    ''' Holds the cached value of field CancelRemark
    ''' </summary>
    Private m_CancelRemark As String
    ''' <summary>
    ''' Holds the cached value of field TotMarginPercentage
    ''' </summary>
    Private m_TotMarginPercentage As Double
    ''' <summary>
    ''' Holds the cached value of field TotMarginValue
    ''' </summary>
    Private m_TotMarginValue As Double

#End Region

#Region " Properties Get / Set "

    ' Properties for field Ponumber
    ''' <summary>
    ''' Gets or sets the value of field Ponumber.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Integer
    ''' </value>
    ''' <returns>
    ''' Type: Integer
    ''' </returns>
    Public Property Ponumber() As Integer
        Get
            ' Returns the cached member and never re-reads the database. Reading is refused
            ' while IsAffected is True, with the same exception the setter raises. Before any
            ' load or set the value is 0, and a NULL column leaves it at 0.
            If IsAffected = False Then
                Return m_Ponumber
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The setter is refused under the same IsAffected condition as the getter. When it
            ' throws, nothing is written to the member, DirtyFields or AssignmentParams.
            If IsAffected = False Then
                ' The key is built as "@param_" & "Ponumber", giving "@param_Ponumber". A
                ' field that already has an entry in ExpressionParams cannot also be given a
                ' plain value. The check runs before any write, so a refused set leaves the
                ' old value in place.
                If ExpressionParams.ContainsKey("@param_" & "Ponumber") Then
                    Throw New ExpressionFoundException("Ponumber")
                End If

                ' The member, DirtyFields and AssignmentParams are updated together. Changing
                ' one without the others would let the cached value differ from what is
                ' recorded for saving.
                m_Ponumber = Value
                ' Written by key rather than added, so setting the field again keeps a single
                ' entry and only the latest value stays in AssignmentParams. Setting the value
                ' the field already holds still marks it dirty.
                DirtyFields("Ponumber") = "Ponumber"
                ' The "@param_" prefix and the field name must match the ExpressionParams key
                ' checked above. Renaming the property means changing the name in all three
                ' strings.
                AssignmentParams("@param_" & "Ponumber") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Podate
    ''' <summary>
    ''' Gets or sets the value of field Podate.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: DateTime
    ''' </value>
    ''' <returns>
    ''' Type: DateTime
    ''' </returns>
    Public Property Podate() As DateTime
        Get
            ' Before any load or set this is DateTime.MinValue.
            If IsAffected = False Then
                Return m_Podate
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                ' Key "@param_Podate". An entry there makes this set throw before the member
                ' changes.
                If ExpressionParams.ContainsKey("@param_" & "Podate") Then
                    Throw New ExpressionFoundException("Podate")
                End If

                m_Podate = Value
                DirtyFields("Podate") = "Podate"
                AssignmentParams("@param_" & "Podate") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Grnnumber
    ''' <summary>
    ''' Gets or sets the value of field Grnnumber.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Integer
    ''' </value>
    ''' <returns>
    ''' Type: Integer
    ''' </returns>
    Public Property Grnnumber() As Integer
        Get
            ' Defaults to 0, and a NULL column keeps it at 0, so 0 can mean no stored value.
            If IsAffected = False Then
                Return m_Grnnumber
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' Key "@param_Grnnumber". It must match the AssignmentParams key written
                ' below.
                If ExpressionParams.ContainsKey("@param_" & "Grnnumber") Then
                    Throw New ExpressionFoundException("Grnnumber")
                End If

                m_Grnnumber = Value
                DirtyFields("Grnnumber") = "Grnnumber"
                AssignmentParams("@param_" & "Grnnumber") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Grndate
    ''' <summary>
    ''' Gets or sets the value of field Grndate.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: DateTime
    ''' </value>
    ''' <returns>
    ''' Type: DateTime
    ''' </returns>
    Public Property Grndate() As DateTime
        Get
            ' Defaults to DateTime.MinValue until loaded or set.
            If IsAffected = False Then
                Return m_Grndate
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                ' Key "@param_Grndate". A pending expression on this field blocks a plain
                ' assignment.
                If ExpressionParams.ContainsKey("@param_" & "Grndate") Then
                    Throw New ExpressionFoundException("Grndate")
                End If

                m_Grndate = Value
                DirtyFields("Grndate") = "Grndate"
                AssignmentParams("@param_" & "Grndate") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Suppliercode
    ''' <summary>
    ''' Gets or sets the value of field Suppliercode.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: String
    ''' </value>
    ''' <returns>
    ''' Type: String
    ''' </returns>
    Public Property Suppliercode() As String
        Get
            ' Nothing until loaded or set, and a NULL column keeps it Nothing.
            If IsAffected = False Then
                Return m_Suppliercode
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            ' Nothing is accepted and recorded like any other value, and it still marks the
            ' field dirty.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_" & "Suppliercode") Then
                    Throw New ExpressionFoundException("Suppliercode")
                End If

                m_Suppliercode = Value
                DirtyFields("Suppliercode") = "Suppliercode"
                AssignmentParams("@param_" & "Suppliercode") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Discountpercentage
    ''' <summary>
    ''' Gets or sets the value of field Discountpercentage.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Double
    ''' </value>
    ''' <returns>
    ''' Type: Double
    ''' </returns>
    Public Property Discountpercentage() As Double
        Get
            ' Defaults to 0. A NULL column and a stored zero read back the same.
            If IsAffected = False Then
                Return m_Discountpercentage
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' Key "@param_Discountpercentage". The check precedes every write.
                If ExpressionParams.ContainsKey("@param_" & "Discountpercentage") Then
                    Throw New ExpressionFoundException("Discountpercentage")
                End If

                m_Discountpercentage = Value
                DirtyFields("Discountpercentage") = "Discountpercentage"
                AssignmentParams("@param_" & "Discountpercentage") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Discountamount
    ''' <summary>
    ''' Gets or sets the value of field Discountamount.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Double
    ''' </value>
    ''' <returns>
    ''' Type: Double
    ''' </returns>
    Public Property Discountamount() As Double
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_Discountamount
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' Key "@param_Discountamount". This is independent of Discountpercentage;
                ' neither setter changes the other.
                If ExpressionParams.ContainsKey("@param_" & "Discountamount") Then
                    Throw New ExpressionFoundException("Discountamount")
                End If

                m_Discountamount = Value
                DirtyFields("Discountamount") = "Discountamount"
                AssignmentParams("@param_" & "Discountamount") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field ProductDiscount
    ''' <summary>
    ''' Gets or sets the value of field ProductDiscount.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Double
    ''' </value>
    ''' <returns>
    ''' Type: Double
    ''' </returns>
    Public Property ProductDiscount() As Double
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_ProductDiscount
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' Key "@param_ProductDiscount".
                If ExpressionParams.ContainsKey("@param_" & "ProductDiscount") Then
                    Throw New ExpressionFoundException("ProductDiscount")
                End If

                m_ProductDiscount = Value
                DirtyFields("ProductDiscount") = "ProductDiscount"
                AssignmentParams("@param_" & "ProductDiscount") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Invoicenumber
    ''' <summary>
    ''' Gets or sets the value of field Invoicenumber.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: String
    ''' </value>
    ''' <returns>
    ''' Type: String
    ''' </returns>
    Public Property Invoicenumber() As String
        Get
            ' Nothing until loaded or set.
            If IsAffected = False Then
                Return m_Invoicenumber
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            ' Nothing and the empty string are both accepted and recorded as given.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_" & "Invoicenumber") Then
                    Throw New ExpressionFoundException("Invoicenumber")
                End If

                m_Invoicenumber = Value
                DirtyFields("Invoicenumber") = "Invoicenumber"
                AssignmentParams("@param_" & "Invoicenumber") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Invoiceamount
    ''' <summary>
    ''' Gets or sets the value of field Invoiceamount.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Double
    ''' </value>
    ''' <returns>
    ''' Type: Double
    ''' </returns>
    Public Property Invoiceamount() As Double
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_Invoiceamount
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' Key "@param_Invoiceamount". No range or sign check is made; negative values
                ' are stored as given.
                If ExpressionParams.ContainsKey("@param_" & "Invoiceamount") Then
                    Throw New ExpressionFoundException("Invoiceamount")
                End If

                m_Invoiceamount = Value
                DirtyFields("Invoiceamount") = "Invoiceamount"
                AssignmentParams("@param_" & "Invoiceamount") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Invoicedate
    ''' <summary>
    ''' Gets or sets the value of field Invoicedate.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: DateTime
    ''' </value>
    ''' <returns>
    ''' Type: DateTime
    ''' </returns>
    Public Property Invoicedate() As DateTime
        Get
            ' Defaults to DateTime.MinValue until loaded or set.
            If IsAffected = False Then
                Return m_Invoicedate
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                ' Key "@param_Invoicedate". No ordering against Duedate is enforced here.
                If ExpressionParams.ContainsKey("@param_" & "Invoicedate") Then
                    Throw New ExpressionFoundException("Invoicedate")
                End If

                m_Invoicedate = Value
                DirtyFields("Invoicedate") = "Invoicedate"
                AssignmentParams("@param_" & "Invoicedate") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Duedate
    ''' <summary>
    ''' Gets or sets the value of field Duedate.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: DateTime
    ''' </value>
    ''' <returns>
    ''' Type: DateTime
    ''' </returns>
    Public Property Duedate() As DateTime
        Get
            ' Defaults to DateTime.MinValue until loaded or set.
            If IsAffected = False Then
                Return m_Duedate
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                ' Key "@param_Duedate". Any DateTime is accepted, including one before
                ' Invoicedate.
                If ExpressionParams.ContainsKey("@param_" & "Duedate") Then
                    Throw New ExpressionFoundException("Duedate")
                End If

                m_Duedate = Value
                DirtyFields("Duedate") = "Duedate"
                AssignmentParams("@param_" & "Duedate") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Grossamount
    ''' <summary>
    ''' Gets or sets the value of field Grossamount.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Double
    ''' </value>
    ''' <returns>
    ''' Type: Double
    ''' </returns>
    Public Property Grossamount() As Double
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_Grossamount
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' Key "@param_Grossamount". Setting it does not recompute Netamount or any
                ' other field.
                If ExpressionParams.ContainsKey("@param_" & "Grossamount") Then
                    Throw New ExpressionFoundException("Grossamount")
                End If

                m_Grossamount = Value
                DirtyFields("Grossamount") = "Grossamount"
                AssignmentParams("@param_" & "Grossamount") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Netamount
    ''' <summary>
    ''' Gets or sets the value of field Netamount.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Double
    ''' </value>
    ''' <returns>
    ''' Type: Double
    ''' </returns>
    Public Property Netamount() As Double
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_Netamount
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' Key "@param_Netamount". The value is stored as given and not derived from
                ' other fields.
                If ExpressionParams.ContainsKey("@param_" & "Netamount") Then
                    Throw New ExpressionFoundException("Netamount")
                End If

                m_Netamount = Value
                DirtyFields("Netamount") = "Netamount"
                AssignmentParams("@param_" & "Netamount") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Nettax
    ''' <summary>
    ''' Gets or sets the value of field Nettax.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Double
    ''' </value>
    ''' <returns>
    ''' Type: Double
    ''' </returns>
    Public Property Nettax() As Double
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_Nettax
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' Key "@param_Nettax".
                If ExpressionParams.ContainsKey("@param_" & "Nettax") Then
                    Throw New ExpressionFoundException("Nettax")
                End If

                m_Nettax = Value
                DirtyFields("Nettax") = "Nettax"
                AssignmentParams("@param_" & "Nettax") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Otherdebits
    ''' <summary>
    ''' Gets or sets the value of field Otherdebits.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Double
    ''' </value>
    ''' <returns>
    ''' Type: Double
    ''' </returns>
    Public Property Otherdebits() As Double
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_Otherdebits
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' Key "@param_Otherdebits".
                If ExpressionParams.ContainsKey("@param_" & "Otherdebits") Then
                    Throw New ExpressionFoundException("Otherdebits")
                End If

                m_Otherdebits = Value
                DirtyFields("Otherdebits") = "Otherdebits"
                AssignmentParams("@param_" & "Otherdebits") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Othercredits
    ''' <summary>
    ''' Gets or sets the value of field Othercredits.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Double
    ''' </value>
    ''' <returns>
    ''' Type: Double
    ''' </returns>
    Public Property Othercredits() As Double
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_Othercredits
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' Key "@param_Othercredits".
                If ExpressionParams.ContainsKey("@param_" & "Othercredits") Then
                    Throw New ExpressionFoundException("Othercredits")
                End If

                m_Othercredits = Value
                DirtyFields("Othercredits") = "Othercredits"
                AssignmentParams("@param_" & "Othercredits") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Invoicestatus
    ''' <summary>
    ''' Gets or sets the value of field Invoicestatus.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: String
    ''' </value>
    ''' <returns>
    ''' Type: String
    ''' </returns>
    Public Property Invoicestatus() As String
        Get
            ' Nothing until loaded or set.
            If IsAffected = False Then
                Return m_Invoicestatus
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' Key "@param_Invoicestatus". Any string is accepted; no set of allowed values
                ' is checked here.
                If ExpressionParams.ContainsKey("@param_" & "Invoicestatus") Then
                    Throw New ExpressionFoundException("Invoicestatus")
                End If

                m_Invoicestatus = Value
                DirtyFields("Invoicestatus") = "Invoicestatus"
                AssignmentParams("@param_" & "Invoicestatus") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Cancelleddate
    ''' <summary>
    ''' Gets or sets the value of field Cancelleddate.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: DateTime
    ''' </value>
    ''' <returns>
    ''' Type: DateTime
    ''' </returns>
    Public Property Cancelleddate() As DateTime
        Get
            ' Defaults to DateTime.MinValue, and it stays there for a row whose column is
            ' NULL.
            If IsAffected = False Then
                Return m_Cancelleddate
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                ' Key "@param_Cancelleddate". Setting it does not change Invoicestatus.
                If ExpressionParams.ContainsKey("@param_" & "Cancelleddate") Then
                    Throw New ExpressionFoundException("Cancelleddate")
                End If

                m_Cancelleddate = Value
                DirtyFields("Cancelleddate") = "Cancelleddate"
                AssignmentParams("@param_" & "Cancelleddate") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Remarks
    ''' <summary>
    ''' Gets or sets the value of field Remarks.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: String
    ''' </value>
    ''' <returns>
    ''' Type: String
    ''' </returns>
    Public Property Remarks() As String
        Get
            ' Nothing until loaded or set.
            If IsAffected = False Then
                Return m_Remarks
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' Key "@param_Remarks". No length check is made before the value is recorded.
                If ExpressionParams.ContainsKey("@param_" & "Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                End If

                m_Remarks = Value
                DirtyFields("Remarks") = "Remarks"
                AssignmentParams("@param_" & "Remarks") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Transactiontime
    ''' <summary>
    ''' Gets or sets the value of field Transactiontime.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: DateTime
    ''' </value>
    ''' <returns>
    ''' Type: DateTime
    ''' </returns>
    Public Property Transactiontime() As DateTime
        Get
            ' Defaults to DateTime.MinValue until loaded or set.
            If IsAffected = False Then
                Return m_Transactiontime
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                ' Key "@param_Transactiontime". The value is stored as given, not stamped with
                ' the current time.
                If ExpressionParams.ContainsKey("@param_" & "Transactiontime") Then
                    Throw New ExpressionFoundException("Transactiontime")
                End If

                m_Transactiontime = Value
                DirtyFields("Transactiontime") = "Transactiontime"
                AssignmentParams("@param_" & "Transactiontime") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field UserName
    ''' <summary>
    ''' Gets or sets the value of field UserName.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: String
    ''' </value>
    ''' <returns>
    ''' Type: String
    ''' </returns>
    Public Property UserName() As String
        Get
            ' Nothing until loaded or set.
            If IsAffected = False Then
                Return m_UserName
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' Key "@param_UserName".
                If ExpressionParams.ContainsKey("@param_" & "UserName") Then
                    Throw New ExpressionFoundException("UserName")
                End If

                m_UserName = Value
                DirtyFields("UserName") = "UserName"
                AssignmentParams("@param_" & "UserName") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Usercancelled
    ''' <summary>
    ''' Gets or sets the value of field Usercancelled.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: String
    ''' </value>
    ''' <returns>
    ''' Type: String
    ''' </returns>
    Public Property Usercancelled() As String
        Get
            ' Nothing until loaded or set.
            If IsAffected = False Then
                Return m_Usercancelled
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' Key "@param_Usercancelled".
                If ExpressionParams.ContainsKey("@param_" & "Usercancelled") Then
                    Throw New ExpressionFoundException("Usercancelled")
                End If

                m_Usercancelled = Value
                DirtyFields("Usercancelled") = "Usercancelled"
                AssignmentParams("@param_" & "Usercancelled") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Cancelledtime
    ''' <summary>
    ''' Gets or sets the value of field Cancelledtime.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: DateTime
    ''' </value>
    ''' <returns>
    ''' Type: DateTime
    ''' </returns>
    Public Property Cancelledtime() As DateTime
        Get
            ' Defaults to DateTime.MinValue until loaded or set.
            If IsAffected = False Then
                Return m_Cancelledtime
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                ' Key "@param_Cancelledtime".
                If ExpressionParams.ContainsKey("@param_" & "Cancelledtime") Then
                    Throw New ExpressionFoundException("Cancelledtime")
                End If

                m_Cancelledtime = Value
                DirtyFields("Cancelledtime") = "Cancelledtime"
                AssignmentParams("@param_" & "Cancelledtime") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field InvoiceSeries
    ''' <summary>
    ''' Gets or sets the value of field InvoiceSeries.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: String
    ''' </value>
    ''' <returns>
    ''' Type: String
    ''' </returns>
    Public Property InvoiceSeries() As String
        Get
            ' Nothing until loaded or set.
            If IsAffected = False Then
                Return m_InvoiceSeries
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' Key "@param_InvoiceSeries".
                If ExpressionParams.ContainsKey("@param_" & "InvoiceSeries") Then
                    Throw New ExpressionFoundException("InvoiceSeries")
                End If

                m_InvoiceSeries = Value
                DirtyFields("InvoiceSeries") = "InvoiceSeries"
                AssignmentParams("@param_" & "InvoiceSeries") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Totalitems
    ''' <summary>
    ''' Gets or sets the value of field Totalitems.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Integer
    ''' </value>
    ''' <returns>
    ''' Type: Integer
    ''' </returns>
    Public Property Totalitems() As Integer
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_Totalitems
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' Key "@param_Totalitems". This is not counted from any item list here.
                If ExpressionParams.ContainsKey("@param_" & "Totalitems") Then
                    Throw New ExpressionFoundException("Totalitems")
                End If

                m_Totalitems = Value
                DirtyFields("Totalitems") = "Totalitems"
                AssignmentParams("@param_" & "Totalitems") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Totalquantity
    ''' <summary>
    ''' Gets or sets the value of field Totalquantity.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Double
    ''' </value>
    ''' <returns>
    ''' Type: Double
    ''' </returns>
    Public Property Totalquantity() As Double
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_Totalquantity
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' Key "@param_Totalquantity". It is held as Double, so fractional quantities
                ' are kept.
                If ExpressionParams.ContainsKey("@param_" & "Totalquantity") Then
                    Throw New ExpressionFoundException("Totalquantity")
                End If

                m_Totalquantity = Value
                DirtyFields("Totalquantity") = "Totalquantity"
                AssignmentParams("@param_" & "Totalquantity") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Locationid
    ''' <summary>
    ''' Gets or sets the value of field Locationid.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Integer
    ''' </value>
    ''' <returns>
    ''' Type: Integer
    ''' </returns>
    Public Property Locationid() As Integer
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_Locationid
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' Key "@param_Locationid".
                If ExpressionParams.ContainsKey("@param_" & "Locationid") Then
                    Throw New ExpressionFoundException("Locationid")
                End If

                m_Locationid = Value
                DirtyFields("Locationid") = "Locationid"
                AssignmentParams("@param_" & "Locationid") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Rod
    ''' <summary>
    ''' Gets or sets the value of field Rod.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Double
    ''' </value>
    ''' <returns>
    ''' Type: Double
    ''' </returns>
    Public Property Rod() As Double
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_Rod
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' Key "@param_Rod".
                If ExpressionParams.ContainsKey("@param_" & "Rod") Then
                    Throw New ExpressionFoundException("Rod")
                End If

                m_Rod = Value
                DirtyFields("Rod") = "Rod"
                AssignmentParams("@param_" & "Rod") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field Mode
    ''' <summary>
    ''' Gets or sets the value of field Mode.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: String
    ''' </value>
    ''' <returns>
    ''' Type: String
    ''' </returns>
    Public Property Mode() As String
        Get
            ' Nothing until loaded or set.
            If IsAffected = False Then
                Return m_Mode
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' Key "@param_Mode".
                If ExpressionParams.ContainsKey("@param_" & "Mode") Then
                    Throw New ExpressionFoundException("Mode")
                End If

                m_Mode = Value
                DirtyFields("Mode") = "Mode"
                AssignmentParams("@param_" & "Mode") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field ModifyNumber
    ''' <summary>
    ''' Gets or sets the value of field ModifyNumber.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Integer
    ''' </value>
    ''' <returns>
    ''' Type: Integer
    ''' </returns>
    Public Property ModifyNumber() As Integer
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_ModifyNumber
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' Key "@param_ModifyNumber". It is not incremented automatically on any set.
                If ExpressionParams.ContainsKey("@param_" & "ModifyNumber") Then
                    Throw New ExpressionFoundException("ModifyNumber")
                End If

                m_ModifyNumber = Value
                DirtyFields("ModifyNumber") = "ModifyNumber"
                AssignmentParams("@param_" & "ModifyNumber") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field ReturnType
    ''' <summary>
    ''' Gets or sets the value of field ReturnType.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Byte
    ''' </value>
    ''' <returns>
    ''' Type: Byte
    ''' </returns>
    Public Property ReturnType() As Byte
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_ReturnType
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                ' Key "@param_ReturnType". The Byte parameter already limits the value to 0
                ' through 255.
                If ExpressionParams.ContainsKey("@param_" & "ReturnType") Then
                    Throw New ExpressionFoundException("ReturnType")
                End If

                m_ReturnType = Value
                DirtyFields("ReturnType") = "ReturnType"
                AssignmentParams("@param_" & "ReturnType") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field SeriesTransID
    ''' <summary>
    ''' Gets or sets the value of field SeriesTransID.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Byte
    ''' </value>
    ''' <returns>
    ''' Type: Byte
    ''' </returns>
    Public Property SeriesTransID() As Byte
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_SeriesTransID
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                ' Key "@param_SeriesTransID". The value is limited to 0 through 255 by its
                ' type.
                If ExpressionParams.ContainsKey("@param_" & "SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                End If

                m_SeriesTransID = Value
                DirtyFields("SeriesTransID") = "SeriesTransID"
                AssignmentParams("@param_" & "SeriesTransID") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field PaymentMode
    ''' <summary>
    ''' Gets or sets the value of field PaymentMode.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Boolean
    ''' </value>
    ''' <returns>
    ''' Type: Boolean
    ''' </returns>
    Public Property PaymentMode() As Boolean
        Get
            ' Defaults to False, and a NULL column keeps it False.
            If IsAffected = False Then
                Return m_PaymentMode
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                ' Key "@param_PaymentMode".
                If ExpressionParams.ContainsKey("@param_" & "PaymentMode") Then
                    Throw New ExpressionFoundException("PaymentMode")
                End If

                m_PaymentMode = Value
                DirtyFields("PaymentMode") = "PaymentMode"
                AssignmentParams("@param_" & "PaymentMode") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field TempSaveTag
    ''' <summary>
    ''' Gets or sets the value of field TempSaveTag.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Byte
    ''' </value>
    ''' <returns>
    ''' Type: Byte
    ''' </returns>
    Public Property TempSaveTag() As Byte
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_TempSaveTag
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                ' Key "@param_TempSaveTag". It is a Byte, not a Boolean, so values other than
                ' 0 and 1 are accepted.
                If ExpressionParams.ContainsKey("@param_" & "TempSaveTag") Then
                    Throw New ExpressionFoundException("TempSaveTag")
                End If

                m_TempSaveTag = Value
                DirtyFields("TempSaveTag") = "TempSaveTag"
                AssignmentParams("@param_" & "TempSaveTag") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field DcSaveTag
    ''' <summary>
    ''' Gets or sets the value of field DcSaveTag.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Boolean
    ''' </value>
    ''' <returns>
    ''' Type: Boolean
    ''' </returns>
    Public Property DcSaveTag() As Boolean
        Get
            ' Defaults to False until loaded or set.
            If IsAffected = False Then
                Return m_DcSaveTag
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                ' Key "@param_DcSaveTag".
                If ExpressionParams.ContainsKey("@param_" & "DcSaveTag") Then
                    Throw New ExpressionFoundException("DcSaveTag")
                End If

                m_DcSaveTag = Value
                DirtyFields("DcSaveTag") = "DcSaveTag"
                AssignmentParams("@param_" & "DcSaveTag") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field DivisionCode
    ''' <summary>
    ''' Gets or sets the value of field DivisionCode.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: String
    ''' </value>
    ''' <returns>
    ''' Type: String
    ''' </returns>
    Public Property DivisionCode() As String
        Get
            ' Nothing until loaded or set.
            If IsAffected = False Then
                Return m_DivisionCode
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' Key "@param_DivisionCode".
                If ExpressionParams.ContainsKey("@param_" & "DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                End If

                m_DivisionCode = Value
                DirtyFields("DivisionCode") = "DivisionCode"
                AssignmentParams("@param_" & "DivisionCode") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field TransItSaveTag
    ''' <summary>
    ''' Gets or sets the value of field TransItSaveTag.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Boolean
    ''' </value>
    ''' <returns>
    ''' Type: Boolean
    ''' </returns>
    Public Property TransItSaveTag() As Boolean
        Get
            ' Defaults to False until loaded or set.
            If IsAffected = False Then
                Return m_TransItSaveTag
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                ' Key "@param_TransItSaveTag".
                If ExpressionParams.ContainsKey("@param_" & "TransItSaveTag") Then
                    Throw New ExpressionFoundException("TransItSaveTag")
                End If

                m_TransItSaveTag = Value
                DirtyFields("TransItSaveTag") = "TransItSaveTag"
                AssignmentParams("@param_" & "TransItSaveTag") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field TransNo
    ''' <summary>
    ''' Gets or sets the value of field TransNo.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: String
    ''' </value>
    ''' <returns>
    ''' Type: String
    ''' </returns>
    Public Property TransNo() As String
        Get
            ' Nothing until loaded or set.
            If IsAffected = False Then
                Return m_TransNo
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' Key "@param_TransNo".
                If ExpressionParams.ContainsKey("@param_" & "TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                End If

                m_TransNo = Value
                DirtyFields("TransNo") = "TransNo"
                AssignmentParams("@param_" & "TransNo") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field TotalFreeQty
    ''' <summary>
    ''' Gets or sets the value of field TotalFreeQty.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Double
    ''' </value>
    ''' <returns>
    ''' Type: Double
    ''' </returns>
    Public Property TotalFreeQty() As Double
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_TotalFreeQty
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' Key "@param_TotalFreeQty". It is kept apart from Totalquantity; neither
                ' setter changes the other.
                If ExpressionParams.ContainsKey("@param_" & "TotalFreeQty") Then
                    Throw New ExpressionFoundException("TotalFreeQty")
                End If

                m_TotalFreeQty = Value
                DirtyFields("TotalFreeQty") = "TotalFreeQty"
                AssignmentParams("@param_" & "TotalFreeQty") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field OverAllMargin
    ''' <summary>
    ''' Gets or sets the value of field OverAllMargin.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Double
    ''' </value>
    ''' <returns>
    ''' Type: Double
    ''' </returns>
    Public Property OverAllMargin() As Double
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_OverAllMargin
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' Key "@param_OverAllMargin".
                If ExpressionParams.ContainsKey("@param_" & "OverAllMargin") Then
                    Throw New ExpressionFoundException("OverAllMargin")
                End If

                m_OverAllMargin = Value
                DirtyFields("OverAllMargin") = "OverAllMargin"
                AssignmentParams("@param_" & "OverAllMargin") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field PoBased
    ''' <summary>
    ''' Gets or sets the value of field PoBased.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Boolean
    ''' </value>
    ''' <returns>
    ''' Type: Boolean
    ''' </returns>
    Public Property PoBased() As Boolean
        Get
            ' Defaults to False until loaded or set.
            If IsAffected = False Then
                Return m_PoBased
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                ' Key "@param_PoBased". Setting it does not require or clear POTransNo.
                If ExpressionParams.ContainsKey("@param_" & "PoBased") Then
                    Throw New ExpressionFoundException("PoBased")
                End If

                m_PoBased = Value
                DirtyFields("PoBased") = "PoBased"
                AssignmentParams("@param_" & "PoBased") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field TransactionValidity
    ''' <summary>
    ''' Gets or sets the value of field TransactionValidity.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Boolean
    ''' </value>
    ''' <returns>
    ''' Type: Boolean
    ''' </returns>
    Public Property TransactionValidity() As Boolean
        Get
            ' Defaults to False until loaded or set, so an unloaded object reads as False
            ' here.
            If IsAffected = False Then
                Return m_TransactionValidity
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                ' Key "@param_TransactionValidity".
                If ExpressionParams.ContainsKey("@param_" & "TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                End If

                m_TransactionValidity = Value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_" & "TransactionValidity") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field POTransNo
    ''' <summary>
    ''' Gets or sets the value of field POTransNo.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: String
    ''' </value>
    ''' <returns>
    ''' Type: String
    ''' </returns>
    Public Property POTransNo() As String
        Get
            ' Nothing until loaded or set.
            If IsAffected = False Then
                Return m_POTransNo
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' Key "@param_POTransNo".
                If ExpressionParams.ContainsKey("@param_" & "POTransNo") Then
                    Throw New ExpressionFoundException("POTransNo")
                End If

                m_POTransNo = Value
                DirtyFields("POTransNo") = "POTransNo"
                AssignmentParams("@param_" & "POTransNo") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field CancelRemark
    ''' <summary>
    ''' Gets or sets the value of field CancelRemark.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: String
    ''' </value>
    ''' <returns>
    ''' Type: String
    ''' </returns>
    Public Property CancelRemark() As String
        Get
            ' Nothing until loaded or set.
            If IsAffected = False Then
                Return m_CancelRemark
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' Key "@param_CancelRemark".
                If ExpressionParams.ContainsKey("@param_" & "CancelRemark") Then
                    Throw New ExpressionFoundException("CancelRemark")
                End If

                m_CancelRemark = Value
                DirtyFields("CancelRemark") = "CancelRemark"
                AssignmentParams("@param_" & "CancelRemark") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field TotMarginPercentage
    ''' <summary>
    ''' Gets or sets the value of field TotMarginPercentage.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Double
    ''' </value>
    ''' <returns>
    ''' Type: Double
    ''' </returns>
    Public Property TotMarginPercentage() As Double
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_TotMarginPercentage
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' Key "@param_TotMarginPercentage". It is not derived from TotMarginValue
                ' here.
                If ExpressionParams.ContainsKey("@param_" & "TotMarginPercentage") Then
                    Throw New ExpressionFoundException("TotMarginPercentage")
                End If

                m_TotMarginPercentage = Value
                DirtyFields("TotMarginPercentage") = "TotMarginPercentage"
                AssignmentParams("@param_" & "TotMarginPercentage") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property

    ' Properties for field TotMarginValue
    ''' <summary>
    ''' Gets or sets the value of field TotMarginValue.
    '''
    ''' </summary>
    ''' <value>
    ''' Type: Double
    ''' </value>
    ''' <returns>
    ''' Type: Double
    ''' </returns>
    Public Property TotMarginValue() As Double
        Get
            ' Defaults to 0 until loaded or set.
            If IsAffected = False Then
                Return m_TotMarginValue
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' Key "@param_TotMarginValue". This is the last property, and its name must
                ' also match the final column read in SetFieldValuesToFieldMembers.
                If ExpressionParams.ContainsKey("@param_" & "TotMarginValue") Then
                    Throw New ExpressionFoundException("TotMarginValue")
                End If

                m_TotMarginValue = Value
                DirtyFields("TotMarginValue") = "TotMarginValue"
                AssignmentParams("@param_" & "TotMarginValue") = Value
            Else
               Throw New NoCurrentMIndentInformationException
            End If
        End Set
    End Property


#End Region

#Region " Constructors "

    ''' <summary>
    ''' New GenericMIndentInformation object.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' MyBase.New must be the first statement, so Table is assigned only after the base
        ' constructor has finished. While the base constructor runs, this class has not yet
        ' set Table to "MIndentInformation".
        MyBase.New(Connection, Transaction)
        ' The constructors are Protected and the class is MustInherit, so an instance exists
        ' only through a derived type, and every such type uses this table name.
        Table = "MIndentInformation"
    End Sub

    ''' <summary>
    ''' New GenericMIndentInformation object.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                      Optional ByVal Transaction As IDbTransaction = Nothing, _
                      Optional ByVal IsLockRequired As Boolean = False)

        ' Condition, Connection, Transaction and IsLockRequired are passed to the base
        ' unchanged. When omitted, Transaction is Nothing and IsLockRequired is False. As in
        ' the other constructor, Table is set only after the base constructor returns.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "MIndentInformation"
    End Sub
#End Region

#Region " Methods "

    ''' <summary>
    ''' Sets the values of the affected fields to their corresponding member variables.
    ''' </summary>
    ''' <param name="Reader">IDataReader with the values of the affected fields.</param>
    Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Fills the Private members directly from the current row of Reader, bypassing the
        ' property setters. Nothing loaded here is recorded in DirtyFields or
        ' AssignmentParams, and neither the IsAffected guard nor the ExpressionParams check
        ' applies. The reader must already be positioned on a row. The members are Private, so
        ' an override in a derived class can fill them only by calling this base method.
        Try
            ' GetOrdinal is called for every column by name, so the reader must return all of
            ' them. A missing column raises an exception here, and the members after it are
            ' left as they were. A NULL column leaves its member unchanged rather than
            ' resetting it, so a reused object keeps the previous row's value for that field.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Ponumber")) Then
                ' CType from Object uses the Visual Basic runtime conversion, so a column of
                ' another numeric type, such as Decimal or Int16, still converts. A fractional
                ' value is rounded to the nearest integer, with halves going to the even
                ' number: 2.5 becomes 2 and 3.5 becomes 4.
                m_Ponumber = CType(Reader.GetValue(Reader.GetOrdinal("Ponumber")), Integer)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Podate")) Then
                ' On a fresh object, a NULL column leaves the member at DateTime.MinValue.
                ' MinValue read back through Podate can therefore stand for a stored NULL.
                m_Podate = CType(Reader.GetValue(Reader.GetOrdinal("Podate")), DateTime)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) Then
                m_Grnnumber = CType(Reader.GetValue(Reader.GetOrdinal("Grnnumber")), Integer)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Grndate")) Then
                m_Grndate = CType(Reader.GetValue(Reader.GetOrdinal("Grndate")), DateTime)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) Then
                ' A non-NULL empty string is stored as an empty string. This differs from the
                ' Nothing left by a NULL column on a fresh object.
                m_Suppliercode = CType(Reader.GetValue(Reader.GetOrdinal("Suppliercode")), String)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) Then
                ' A Decimal column converts to Double here, which keeps only about 15
                ' significant digits. The value is then held in binary floating point, where
                ' 0.1 + 0.2 is not exactly 0.3.
                m_Discountpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Discountpercentage")), Double)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then
                m_Discountamount = CType(Reader.GetValue(Reader.GetOrdinal("Discountamount")), Double)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscount")) Then
                m_ProductDiscount = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscount")), Double)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicenumber")) Then
                m_Invoicenumber = CType(Reader.GetValue(Reader.GetOrdinal("Invoicenumber")), String)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoiceamount")) Then
                m_Invoiceamount = CType(Reader.GetValue(Reader.GetOrdinal("Invoiceamount")), Double)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicedate")) Then
                m_Invoicedate = CType(Reader.GetValue(Reader.GetOrdinal("Invoicedate")), DateTime)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Duedate")) Then
                m_Duedate = CType(Reader.GetValue(Reader.GetOrdinal("Duedate")), DateTime)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Grossamount")) Then
                m_Grossamount = CType(Reader.GetValue(Reader.GetOrdinal("Grossamount")), Double)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Netamount")) Then
                m_Netamount = CType(Reader.GetValue(Reader.GetOrdinal("Netamount")), Double)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Nettax")) Then
                m_Nettax = CType(Reader.GetValue(Reader.GetOrdinal("Nettax")), Double)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Otherdebits")) Then
                m_Otherdebits = CType(Reader.GetValue(Reader.GetOrdinal("Otherdebits")), Double)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Othercredits")) Then
                m_Othercredits = CType(Reader.GetValue(Reader.GetOrdinal("Othercredits")), Double)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicestatus")) Then
                m_Invoicestatus = CType(Reader.GetValue(Reader.GetOrdinal("Invoicestatus")), String)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) Then
                m_Cancelleddate = CType(Reader.GetValue(Reader.GetOrdinal("Cancelleddate")), DateTime)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) Then
                m_Transactiontime = CType(Reader.GetValue(Reader.GetOrdinal("Transactiontime")), DateTime)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) Then
                m_Usercancelled = CType(Reader.GetValue(Reader.GetOrdinal("Usercancelled")), String)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) Then
                m_Cancelledtime = CType(Reader.GetValue(Reader.GetOrdinal("Cancelledtime")), DateTime)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then
                m_InvoiceSeries = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")), String)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) Then
                m_Totalitems = CType(Reader.GetValue(Reader.GetOrdinal("Totalitems")), Integer)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) Then
                m_Totalquantity = CType(Reader.GetValue(Reader.GetOrdinal("Totalquantity")), Double)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then
                m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Integer)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rod")) Then
                m_Rod = CType(Reader.GetValue(Reader.GetOrdinal("Rod")), Double)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Mode")) Then
                m_Mode = CType(Reader.GetValue(Reader.GetOrdinal("Mode")), String)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifyNumber")) Then
                m_ModifyNumber = CType(Reader.GetValue(Reader.GetOrdinal("ModifyNumber")), Integer)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnType")) Then
                ' The conversion to Byte throws OverflowException for a value outside 0 to
                ' 255, such as a stored 256 or -1. That stops the load with the later columns
                ' unread.
                m_ReturnType = CType(Reader.GetValue(Reader.GetOrdinal("ReturnType")), Byte)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                ' The same 0 to 255 limit applies as for ReturnType; an out-of-range value
                ' stops the load here.
                m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then
                ' A bit column arrives as Boolean. A numeric column would also convert, with
                ' any nonzero value becoming True.
                m_PaymentMode = CType(Reader.GetValue(Reader.GetOrdinal("PaymentMode")), Boolean)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TempSaveTag")) Then
                ' The same 0 to 255 limit applies; an out-of-range value leaves every later
                ' member unread.
                m_TempSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("TempSaveTag")), Byte)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DcSaveTag")) Then
                m_DcSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("DcSaveTag")), Boolean)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransItSaveTag")) Then
                m_TransItSaveTag = CType(Reader.GetValue(Reader.GetOrdinal("TransItSaveTag")), Boolean)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalFreeQty")) Then
                m_TotalFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalFreeQty")), Double)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OverAllMargin")) Then
                m_OverAllMargin = CType(Reader.GetValue(Reader.GetOrdinal("OverAllMargin")), Double)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PoBased")) Then
                m_PoBased = CType(Reader.GetValue(Reader.GetOrdinal("PoBased")), Boolean)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("POTransNo")) Then
                m_POTransNo = CType(Reader.GetValue(Reader.GetOrdinal("POTransNo")), String)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelRemark")) Then
                m_CancelRemark = CType(Reader.GetValue(Reader.GetOrdinal("CancelRemark")), String)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotMarginPercentage")) Then
                m_TotMarginPercentage = CType(Reader.GetValue(Reader.GetOrdinal("TotMarginPercentage")), Double)

            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotMarginValue")) Then
                m_TotMarginValue = CType(Reader.GetValue(Reader.GetOrdinal("TotMarginValue")), Double)

            End If

        Catch ex As Exception
            ' Any failure, such as a missing column or a failed conversion, reaches the caller
            ' after the members read so far have already been overwritten. The earlier fields
            ' are not restored, so the object can hold a mix of the new row and older values.
            Throw ex
        End Try

    End Sub

#End Region

End Class
#End Region

#End Region
