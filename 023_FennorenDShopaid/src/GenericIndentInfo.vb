Imports Fennoren
Imports System
Imports System.Data
Imports System.Math
Imports Microsoft.VisualBasic

''' <summary>
''' Abstract record for rows of the IndentInformation table, with one backing field and one property
''' per column. Binary serialization of a derived object also needs GenericWrapper to be marked
''' serializable.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericIndentInfo
    Inherits GenericWrapper

#Region " Member Variables "
    ''' <summary>
    ''' These fields are written by the property setters and also directly by
    ''' SetFieldValuesToFieldMembers. Only the setters record a change.
    ''' </summary>
    Private m_Ponumber As Integer
    Private m_Podate As DateTime
    Private m_Grnnumber As Integer
    Private m_Grndate As DateTime
    ''' <summary>
    ''' String fields start as Nothing, so a getter on an object that was neither loaded nor
    ''' assigned returns Nothing rather than text, and a caller that calls a string method on the
    ''' result needs a Nothing check first.
    ''' </summary>
    Private m_Suppliercode As String
    ''' <summary>
    ''' The percentage and the amount are kept separately. Nothing in this class derives one from
    ''' the other, so changing one leaves the other as it was.
    ''' </summary>
    Private m_Discountpercentage As Double
    Private m_Discountamount As Double
    Private m_Invoicenumber As String
    ''' <summary>
    ''' Invoiceamount is stored apart from Grossamount and Netamount, and nothing here checks it
    ''' against either of them.
    ''' </summary>
    Private m_Invoiceamount As Double
    Private m_Invoicedate As DateTime
    Private m_Duedate As DateTime
    ''' <summary>
    ''' The gross, net, tax, debit and credit totals are independent stored values. No setter and no
    ''' loading step recomputes any of them from the others.
    ''' </summary>
    Private m_Grossamount As Double
    Private m_Netamount As Double
    Private m_Nettax As Double
    Private m_Otherdebits As Double
    Private m_Othercredits As Double
    Private m_Producttype As Integer
    Private m_Itemsreceived As Integer
    Private m_Invoicestatus As String
    Private m_Cancelleddate As DateTime
    Private m_Remarks As String
    ''' <summary>
    ''' Starts as False. On a first load the getter also returns False when the column is NULL, so
    ''' False alone does not show whether the row held a value.
    ''' </summary>
    Private m_Returntag As Boolean
    Private m_Transactiontime As DateTime
    Private m_Invoicetype As Integer
    ''' <summary>
    ''' Holds whatever name a caller or the loaded row supplies. Nothing in this class fills it in
    ''' by itself.
    ''' </summary>
    Private m_UserName As String
    Private m_Usercancelled As String
    Private m_Cancelledtime As DateTime
    Private m_Paymentmode As Integer
    ''' <summary>
    ''' Totalitems is an Integer count while Totalquantity is a Double. A fractional quantity is
    ''' kept as it is, but a fractional item count coming from the reader is rounded on load.
    ''' </summary>
    Private m_Totalitems As Integer
    Private m_Totalquantity As Double
    ''' <summary>
    ''' Locationid and Secondarylocation are two separate Integers. No code here compares them or
    ''' requires them to differ.
    ''' </summary>
    Private m_Locationid As Integer
    Private m_Taxpayable As Double
    Private m_Secondarylocation As Integer
    Private m_Rod As Double
    Private m_Mode As String
    Public Property Ponumber() As Integer
        Get
            ' Reads succeed only while IsAffected is 0. Any other value throws
            ' NoCurrentIndentInfoException instead of returning the field. An ExpressionParams
            ' entry blocks writes only, never reads.
            If IsAffected = 0 Then
                ' The getter does not consult DirtyFields. It returns the last value written,
                ' whether that came from the setter or from the loader, whichever ran later.
                Return m_Ponumber
            Else
                ' IsAffected is read afresh on every get. A value loaded while it was 0 stays in
                ' the field but can no longer be read once IsAffected changes.
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is tested before ExpressionParams, so a record that is not current
            ' reports NoCurrentIndentInfoException even when an expression is also set. Either
            ' exception leaves the field, DirtyFields and AssignmentParams unchanged.
            If IsAffected = 0 Then
                ' A field that already has an entry in ExpressionParams cannot also be given a
                ' plain value. The exception carries the property name, not the "@param_" key.
                If ExpressionParams.ContainsKey("@param_Ponumber") Then
                    Throw New ExpressionFoundException("Ponumber")
                Else
                    ' The new value is not compared with the current one, so assigning an
                    ' unchanged value still marks the field dirty. Both dictionaries are written
                    ' through their indexers, so setting the property twice leaves one entry
                    ' holding the last value.
                    m_Ponumber = Value
                    ' The two dictionaries use different keys for the same field: the bare
                    ' "Ponumber" here and "@param_Ponumber" on the next line.
                    DirtyFields("Ponumber") = "Ponumber"
                    AssignmentParams.Item("@param_Ponumber") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Podate carries the full DateTime, time part included. Nothing here truncates it to the date,
    ''' so a value of 10:30 on some day is stored as given.
    ''' </summary>
    Public Property Podate() As DateTime
        Get
            If IsAffected = 0 Then
                Return m_Podate
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Podate") Then
                    Throw New ExpressionFoundException("Podate")
                Else
                    m_Podate = Value
                    DirtyFields("Podate") = "Podate"
                    AssignmentParams.Item("@param_Podate") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Grnnumber and Ponumber are independent Integers. Setting one neither checks nor changes the
    ''' other.
    ''' </summary>
    Public Property Grnnumber() As Integer
        Get
            If IsAffected = 0 Then
                Return m_Grnnumber
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Grnnumber") Then
                    Throw New ExpressionFoundException("Grnnumber")
                Else
                    m_Grnnumber = Value
                    DirtyFields("Grnnumber") = "Grnnumber"
                    AssignmentParams.Item("@param_Grnnumber") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Grndate() As DateTime
        Get
            If IsAffected = 0 Then
                Return m_Grndate
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As DateTime)
            ' Example: if ExpressionParams already holds "@param_Grndate", assigning any date
            ' throws ExpressionFoundException("Grndate"). m_Grndate keeps its old value, and no
            ' Grndate entry is added to DirtyFields or AssignmentParams by that call.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Grndate") Then
                    Throw New ExpressionFoundException("Grndate")
                Else
                    m_Grndate = Value
                    DirtyFields("Grndate") = "Grndate"
                    AssignmentParams.Item("@param_Grndate") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Suppliercode() As String
        Get
            If IsAffected = 0 Then
                Return m_Suppliercode
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As String)
            ' Nothing is accepted like any other string. The field, the DirtyFields entry and
            ' "@param_Suppliercode" are all written, with Nothing as the recorded value.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Suppliercode") Then
                    Throw New ExpressionFoundException("Suppliercode")
                Else
                    m_Suppliercode = Value
                    DirtyFields("Suppliercode") = "Suppliercode"
                    AssignmentParams.Item("@param_Suppliercode") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Discountpercentage() As Double
        Get
            If IsAffected = 0 Then
                Return m_Discountpercentage
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            ' No range check is applied, so a negative value or one above 100 is stored and
            ' recorded like any other.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Discountpercentage") Then
                    Throw New ExpressionFoundException("Discountpercentage")
                Else
                    m_Discountpercentage = Value
                    DirtyFields("Discountpercentage") = "Discountpercentage"
                    AssignmentParams.Item("@param_Discountpercentage") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Discountamount() As Double
        Get
            If IsAffected = 0 Then
                Return m_Discountamount
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            ' Assigning an amount here does not touch Discountpercentage. A caller that keeps the
            ' two consistent has to set both, and each then appears in DirtyFields.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Discountamount") Then
                    Throw New ExpressionFoundException("Discountamount")
                Else
                    m_Discountamount = Value
                    DirtyFields("Discountamount") = "Discountamount"
                    AssignmentParams.Item("@param_Discountamount") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Invoicenumber is a String, whereas Ponumber and Grnnumber are Integers, so it can keep
    ''' leading zeros and letters that an Integer field could not hold.
    ''' </summary>
    Public Property Invoicenumber() As String
        Get
            If IsAffected = 0 Then
                Return m_Invoicenumber
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Invoicenumber") Then
                    Throw New ExpressionFoundException("Invoicenumber")
                Else
                    m_Invoicenumber = Value
                    DirtyFields("Invoicenumber") = "Invoicenumber"
                    AssignmentParams.Item("@param_Invoicenumber") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Invoiceamount() As Double
        Get
            If IsAffected = 0 Then
                Return m_Invoiceamount
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            ' A Double holds binary fractions, so an amount such as 0.1 is stored as the nearest
            ' Double rather than exactly.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Invoiceamount") Then
                    Throw New ExpressionFoundException("Invoiceamount")
                Else
                    m_Invoiceamount = Value
                    DirtyFields("Invoiceamount") = "Invoiceamount"
                    AssignmentParams.Item("@param_Invoiceamount") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Invoicedate() As DateTime
        Get
            If IsAffected = 0 Then
                Return m_Invoicedate
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Invoicedate") Then
                    Throw New ExpressionFoundException("Invoicedate")
                Else
                    m_Invoicedate = Value
                    DirtyFields("Invoicedate") = "Invoicedate"
                    AssignmentParams.Item("@param_Invoicedate") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Duedate() As DateTime
        Get
            If IsAffected = 0 Then
                Return m_Duedate
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As DateTime)
            ' No order between Duedate and Invoicedate is enforced. A due date earlier than the
            ' invoice date is stored as given.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Duedate") Then
                    Throw New ExpressionFoundException("Duedate")
                Else
                    m_Duedate = Value
                    DirtyFields("Duedate") = "Duedate"
                    AssignmentParams.Item("@param_Duedate") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Grossamount() As Double
        Get
            If IsAffected = 0 Then
                Return m_Grossamount
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            ' Setting Grossamount does not update Netamount or Nettax. Each of these totals is
            ' written only by its own setter or by the loader.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Grossamount") Then
                    Throw New ExpressionFoundException("Grossamount")
                Else
                    m_Grossamount = Value
                    DirtyFields("Grossamount") = "Grossamount"
                    AssignmentParams.Item("@param_Grossamount") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Netamount() As Double
        Get
            If IsAffected = 0 Then
                Return m_Netamount
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            ' Netamount is not derived from any other field. For example, after Grossamount 100
            ' and Discountamount 10, Netamount is still whatever was last assigned or loaded, not
            ' 90.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Netamount") Then
                    Throw New ExpressionFoundException("Netamount")
                Else
                    m_Netamount = Value
                    DirtyFields("Netamount") = "Netamount"
                    AssignmentParams.Item("@param_Netamount") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Nettax() As Double
        Get
            If IsAffected = 0 Then
                Return m_Nettax
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Nettax") Then
                    Throw New ExpressionFoundException("Nettax")
                Else
                    m_Nettax = Value
                    DirtyFields("Nettax") = "Nettax"
                    AssignmentParams.Item("@param_Nettax") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Otherdebits() As Double
        Get
            If IsAffected = 0 Then
                Return m_Otherdebits
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            ' Otherdebits and Othercredits are plain Doubles with no sign rule. A negative debit
            ' is kept as given and is not moved into Othercredits.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Otherdebits") Then
                    Throw New ExpressionFoundException("Otherdebits")
                Else
                    m_Otherdebits = Value
                    DirtyFields("Otherdebits") = "Otherdebits"
                    AssignmentParams.Item("@param_Otherdebits") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Othercredits() As Double
        Get
            If IsAffected = 0 Then
                Return m_Othercredits
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Othercredits") Then
                    Throw New ExpressionFoundException("Othercredits")
                Else
                    m_Othercredits = Value
                    DirtyFields("Othercredits") = "Othercredits"
                    AssignmentParams.Item("@param_Othercredits") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Producttype() As Integer
        Get
            If IsAffected = 0 Then
                Return m_Producttype
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Any Integer is accepted, because this class keeps no list of valid product types.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Producttype") Then
                    Throw New ExpressionFoundException("Producttype")
                Else
                    m_Producttype = Value
                    DirtyFields("Producttype") = "Producttype"
                    AssignmentParams.Item("@param_Producttype") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Itemsreceived() As Integer
        Get
            If IsAffected = 0 Then
                Return m_Itemsreceived
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Itemsreceived is not compared with Totalitems, so a received count larger than the
            ' total is stored without complaint.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Itemsreceived") Then
                    Throw New ExpressionFoundException("Itemsreceived")
                Else
                    m_Itemsreceived = Value
                    DirtyFields("Itemsreceived") = "Itemsreceived"
                    AssignmentParams.Item("@param_Itemsreceived") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Invoicestatus() As String
        Get
            If IsAffected = 0 Then
                Return m_Invoicestatus
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As String)
            ' Changing the status does not set Cancelleddate, Cancelledtime or Usercancelled.
            ' Those are written only through their own setters or by the loader.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Invoicestatus") Then
                    Throw New ExpressionFoundException("Invoicestatus")
                Else
                    m_Invoicestatus = Value
                    DirtyFields("Invoicestatus") = "Invoicestatus"
                    AssignmentParams.Item("@param_Invoicestatus") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Cancelleddate() As DateTime
        Get
            If IsAffected = 0 Then
                Return m_Cancelleddate
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Cancelleddate") Then
                    Throw New ExpressionFoundException("Cancelleddate")
                Else
                    m_Cancelleddate = Value
                    DirtyFields("Cancelleddate") = "Cancelleddate"
                    AssignmentParams.Item("@param_Cancelleddate") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any text is accepted, and no trimming or length limit is applied before it is stored.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If IsAffected = 0 Then
                Return m_Remarks
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams.Item("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Returntag() As Boolean
        Get
            If IsAffected = 0 Then
                Return m_Returntag
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' Example: on a fresh object the field is already False. Assigning False still adds
            ' Returntag to DirtyFields and stores False under "@param_Returntag".
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Returntag") Then
                    Throw New ExpressionFoundException("Returntag")
                Else
                    m_Returntag = Value
                    DirtyFields("Returntag") = "Returntag"
                    AssignmentParams.Item("@param_Returntag") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Transactiontime() As DateTime
        Get
            If IsAffected = 0 Then
                Return m_Transactiontime
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As DateTime)
            ' The time is not filled in automatically. It stays DateTime.MinValue on a new object
            ' until a caller sets it or a row with a non-NULL value is loaded.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Transactiontime") Then
                    Throw New ExpressionFoundException("Transactiontime")
                Else
                    m_Transactiontime = Value
                    DirtyFields("Transactiontime") = "Transactiontime"
                    AssignmentParams.Item("@param_Transactiontime") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Invoicetype() As Integer
        Get
            If IsAffected = 0 Then
                Return m_Invoicetype
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Invoicetype and Producttype are separate Integers, and this class holds no list of
            ' allowed values for either.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Invoicetype") Then
                    Throw New ExpressionFoundException("Invoicetype")
                Else
                    m_Invoicetype = Value
                    DirtyFields("Invoicetype") = "Invoicetype"
                    AssignmentParams.Item("@param_Invoicetype") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property UserName() As String
        Get
            If IsAffected = 0 Then
                Return m_UserName
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = Value
                    DirtyFields("UserName") = "UserName"
                    AssignmentParams.Item("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Usercancelled() As String
        Get
            If IsAffected = 0 Then
                Return m_Usercancelled
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As String)
            ' Independent of UserName: setting one never copies a value into the other.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Usercancelled") Then
                    Throw New ExpressionFoundException("Usercancelled")
                Else
                    m_Usercancelled = Value
                    DirtyFields("Usercancelled") = "Usercancelled"
                    AssignmentParams.Item("@param_Usercancelled") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Cancelledtime and Cancelleddate are two full DateTime values stored independently. Each
    ''' keeps its own time part, and this class never combines them.
    ''' </summary>
    Public Property Cancelledtime() As DateTime
        Get
            If IsAffected = 0 Then
                Return m_Cancelledtime
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Cancelledtime") Then
                    Throw New ExpressionFoundException("Cancelledtime")
                Else
                    m_Cancelledtime = Value
                    DirtyFields("Cancelledtime") = "Cancelledtime"
                    AssignmentParams.Item("@param_Cancelledtime") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Paymentmode() As Integer
        Get
            If IsAffected = 0 Then
                Return m_Paymentmode
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Any Integer is accepted. Paymentmode has no tie in this class to the String property
            ' Mode.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Paymentmode") Then
                    Throw New ExpressionFoundException("Paymentmode")
                Else
                    m_Paymentmode = Value
                    DirtyFields("Paymentmode") = "Paymentmode"
                    AssignmentParams.Item("@param_Paymentmode") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Totalitems() As Integer
        Get
            If IsAffected = 0 Then
                Return m_Totalitems
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Totalitems") Then
                    Throw New ExpressionFoundException("Totalitems")
                Else
                    m_Totalitems = Value
                    DirtyFields("Totalitems") = "Totalitems"
                    AssignmentParams.Item("@param_Totalitems") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Totalquantity() As Double
        Get
            If IsAffected = 0 Then
                Return m_Totalquantity
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            ' A fractional value such as 2.5 is stored exactly as a Double, unlike the Integer
            ' count in Totalitems.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Totalquantity") Then
                    Throw New ExpressionFoundException("Totalquantity")
                Else
                    m_Totalquantity = Value
                    DirtyFields("Totalquantity") = "Totalquantity"
                    AssignmentParams.Item("@param_Totalquantity") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Locationid() As Integer
        Get
            If IsAffected = 0 Then
                Return m_Locationid
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Locationid") Then
                    Throw New ExpressionFoundException("Locationid")
                Else
                    m_Locationid = Value
                    DirtyFields("Locationid") = "Locationid"
                    AssignmentParams.Item("@param_Locationid") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Taxpayable() As Double
        Get
            If IsAffected = 0 Then
                Return m_Taxpayable
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            ' Taxpayable is independent of Nettax. Neither setter reads or updates the other.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Taxpayable") Then
                    Throw New ExpressionFoundException("Taxpayable")
                Else
                    m_Taxpayable = Value
                    DirtyFields("Taxpayable") = "Taxpayable"
                    AssignmentParams.Item("@param_Taxpayable") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Secondarylocation() As Integer
        Get
            If IsAffected = 0 Then
                Return m_Secondarylocation
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Equal values for Locationid and Secondarylocation are accepted.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Secondarylocation") Then
                    Throw New ExpressionFoundException("Secondarylocation")
                Else
                    m_Secondarylocation = Value
                    DirtyFields("Secondarylocation") = "Secondarylocation"
                    AssignmentParams.Item("@param_Secondarylocation") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Rod() As Double
        Get
            If IsAffected = 0 Then
                Return m_Rod
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As Double)
            ' Handled like every other Double: there is no rounding and no range check before it
            ' is stored and recorded.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Rod") Then
                    Throw New ExpressionFoundException("Rod")
                Else
                    m_Rod = Value
                    DirtyFields("Rod") = "Rod"
                    AssignmentParams.Item("@param_Rod") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
    Public Property Mode() As String
        Get
            If IsAffected = 0 Then
                Return m_Mode
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Get
        Set(ByVal Value As String)
            ' Mode is a String that no code in this class compares, so letter case and spacing are
            ' kept exactly as assigned.
            If IsAffected = 0 Then
                If ExpressionParams.ContainsKey("@param_Mode") Then
                    Throw New ExpressionFoundException("Mode")
                Else
                    m_Mode = Value
                    DirtyFields("Mode") = "Mode"
                    AssignmentParams.Item("@param_Mode") = Value
                End If
            Else
                Throw New NoCurrentIndentInfoException
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Both constructors are Protected, so only derived classes create instances. MyBase.New has to
    ''' be the first statement, so Table becomes "IndentInformation" only after the base constructor
    ''' has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Transaction is optional and reaches the base class unchanged, Nothing included. This
        ' class never opens, commits or rolls back a transaction itself.
        MyBase.New(Connection, Transaction)
        ' A derived class that needs another table name has to assign Table after calling one of
        ' these constructors, because both set it here.
        Table = "IndentInformation"
    End Sub

    ''' <summary>
    ''' Condition and the constant False are handed straight to the base constructor. This class
    ''' does not look at either.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The first constructor forwards two arguments and this one forwards four, so each selects
        ' a different base constructor. The fourth argument is fixed at False, so a derived class
        ' using this constructor cannot choose it.
        MyBase.New(Condition, Connection, Transaction, False)
        Table = "IndentInformation"
    End Sub

    ''' <summary>
    ''' Copies one row from Reader straight into the backing fields, bypassing the property setters.
    ''' Loading therefore neither marks fields dirty nor fills AssignmentParams, and the IsAffected
    ''' and ExpressionParams checks do not apply. Every listed column must exist in the row. A
    ''' column that exists but holds NULL is skipped.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers( _
        ByVal Reader As System.Data.IDataReader _
    )
        ' Each field is written as soon as its column is read, in the order below. A failure
        ' part-way through leaves the earlier fields loaded and the later ones as they were.
        Try
            ' A NULL column leaves the field untouched rather than resetting it. A new object
            ' keeps the type default (0, Nothing, False or DateTime.MinValue). An object that was
            ' loaded before keeps its older value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Ponumber")) Then
                ' GetValue returns Object, and assigning it to an Integer field uses Visual
                ' Basic's implicit conversion. That conversion rounds halves to the even number: a
                ' stored 2.5 becomes 2 and 3.5 becomes 4. A value outside the Integer range throws
                ' OverflowException, which goes to the general handler below.
                m_Ponumber = Reader.GetValue(Reader.GetOrdinal("Ponumber"))
            End If

            ' Each column name goes to GetOrdinal twice, once for the NULL test and once for the
            ' read. A missing name therefore fails on the NULL test, before the field is touched.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Podate")) Then
                ' There is no separate NULL flag, so on a new object a NULL date reads back as
                ' DateTime.MinValue.
                m_Podate = Reader.GetValue(Reader.GetOrdinal("Podate"))
            End If

            ' A Grnnumber held as numeric text such as "42" converts to 42. Text that is not a
            ' number raises InvalidCastException, which the general handler below passes on after
            ' closing the reader.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grnnumber")) Then
                m_Grnnumber = Reader.GetValue(Reader.GetOrdinal("Grnnumber"))
            End If

            ' A date column converts directly. A value held as text is parsed by the Visual Basic
            ' date conversion under the current culture, and text that is not a date raises
            ' InvalidCastException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grndate")) Then
                m_Grndate = Reader.GetValue(Reader.GetOrdinal("Grndate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) Then
                ' A column value that is not text is converted to its string form here rather than
                ' rejected.
                m_Suppliercode = Reader.GetValue(Reader.GetOrdinal("Suppliercode"))
            End If

            ' A Decimal column value becomes the nearest Double here. For example, a stored 0.1 is
            ' held as the nearest binary fraction, so sums built from these fields can differ
            ' slightly in the last digits.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercentage")) Then
                m_Discountpercentage = Reader.GetValue(Reader.GetOrdinal("Discountpercentage"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then
                m_Discountamount = Reader.GetValue(Reader.GetOrdinal("Discountamount"))
            End If

            ' Invoicenumber is read as text. A numeric column value is converted to its string
            ' form, so a stored number 123 loads as "123".
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicenumber")) Then
                m_Invoicenumber = Reader.GetValue(Reader.GetOrdinal("Invoicenumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoiceamount")) Then
                m_Invoiceamount = Reader.GetValue(Reader.GetOrdinal("Invoiceamount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicedate")) Then
                m_Invoicedate = Reader.GetValue(Reader.GetOrdinal("Invoicedate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Duedate")) Then
                m_Duedate = Reader.GetValue(Reader.GetOrdinal("Duedate"))
            End If

            ' The gross, net and tax columns are read one after another, and nothing checks that
            ' they agree.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grossamount")) Then
                m_Grossamount = Reader.GetValue(Reader.GetOrdinal("Grossamount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Netamount")) Then
                m_Netamount = Reader.GetValue(Reader.GetOrdinal("Netamount"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Nettax")) Then
                m_Nettax = Reader.GetValue(Reader.GetOrdinal("Nettax"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Otherdebits")) Then
                m_Otherdebits = Reader.GetValue(Reader.GetOrdinal("Otherdebits"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Othercredits")) Then
                m_Othercredits = Reader.GetValue(Reader.GetOrdinal("Othercredits"))
            End If

            ' Any column value that converts to Integer is accepted. A Boolean column would load
            ' as -1 for True and 0 for False, following the Visual Basic Boolean-to-Integer rule.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Producttype")) Then
                m_Producttype = Reader.GetValue(Reader.GetOrdinal("Producttype"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Itemsreceived")) Then
                m_Itemsreceived = Reader.GetValue(Reader.GetOrdinal("Itemsreceived"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicestatus")) Then
                m_Invoicestatus = Reader.GetValue(Reader.GetOrdinal("Invoicestatus"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelleddate")) Then
                m_Cancelleddate = Reader.GetValue(Reader.GetOrdinal("Cancelleddate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Returntag")) Then
                ' The Boolean conversion accepts a numeric value as well as a bit: zero becomes
                ' False and any other number True.
                m_Returntag = Reader.GetValue(Reader.GetOrdinal("Returntag"))
            End If

            ' Transactiontime takes whatever the row holds, and nothing here replaces it with the
            ' current time.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) Then
                m_Transactiontime = Reader.GetValue(Reader.GetOrdinal("Transactiontime"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoicetype")) Then
                m_Invoicetype = Reader.GetValue(Reader.GetOrdinal("Invoicetype"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) Then
                m_Usercancelled = Reader.GetValue(Reader.GetOrdinal("Usercancelled"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Cancelledtime")) Then
                m_Cancelledtime = Reader.GetValue(Reader.GetOrdinal("Cancelledtime"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Paymentmode")) Then
                m_Paymentmode = Reader.GetValue(Reader.GetOrdinal("Paymentmode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalitems")) Then
                m_Totalitems = Reader.GetValue(Reader.GetOrdinal("Totalitems"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Totalquantity")) Then
                m_Totalquantity = Reader.GetValue(Reader.GetOrdinal("Totalquantity"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then
                m_Locationid = Reader.GetValue(Reader.GetOrdinal("Locationid"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Taxpayable")) Then
                m_Taxpayable = Reader.GetValue(Reader.GetOrdinal("Taxpayable"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Secondarylocation")) Then
                m_Secondarylocation = Reader.GetValue(Reader.GetOrdinal("Secondarylocation"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rod")) Then
                m_Rod = Reader.GetValue(Reader.GetOrdinal("Rod"))
            End If

            ' Mode is the last column read, so getting past this step means every column named
            ' above was found in the reader.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Mode")) Then
                m_Mode = Reader.GetValue(Reader.GetOrdinal("Mode"))
            End If
        Catch exception As System.IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a column name the reader does not
            ' have, and that is turned into an ApplicationException naming the table. The reader
            ' is closed on both failure paths but left open on success. So the caller closes it
            ' after a normal return and cannot use it after an exception.
            Reader.Close()
            ' Both constructors here set Table to "IndentInformation", so unless a derived class
            ' changes Table, the message names that table.
            Throw New ApplicationException("The Field " & exception.Message & " does not exist in table " & Table)
        Catch exception As System.Exception
            ' Any other failure also closes the reader before the exception reaches the caller.
            ' That includes a value that cannot be converted to its field's type or does not fit
            ' in it.
            Reader.Close()
            ' An ApplicationException thrown by the IndexOutOfRangeException handler above does
            ' not arrive here, because a Catch does not handle what a sibling Catch throws, so the
            ' reader is closed only once. The same exception object reaches the caller with its
            ' type and message unchanged, but its stack trace starts again at this method.
            Throw exception
        End Try
    End Sub
End Class
