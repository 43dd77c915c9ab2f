Imports System.Windows.Forms
Imports Fennoren
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
''' <summary>
''' Holds one ChequePrintTemplate row as private fields, and exposes each field as a property named
''' after its column. Data enters in three ways. SetFieldValuesToFieldMembers copies a positioned
''' reader row straight into the fields. A property setter changes one field and stages that column
''' in DirtyFields and AssignmentParams. SetProperties stages values by name without touching any
''' field. GetProperties reads current field values by name through reflection. The class is
''' MustInherit and both constructors are Protected, so an instance can only be created through a
''' derived class.
''' </summary>
<Serializable()> Public MustInherit Class GenericChequePrintTemplate
    Inherits Fennoren.GenericWrapper

#Region "Private Data Members"
    ''' <summary>
    ''' Each field holds either the last loaded column value or the last value assigned through
    ''' its property. Because NULL columns are skipped on load, a field can still hold its type
    ''' default or an earlier row's value.
    ''' </summary>
    Private m_TemplateId As Integer
    Private m_TempName As String
    ''' <summary>
    ''' m_BankId is stored and staged as a plain Integer. This class does not check it against any
    ''' other table, so 0, negative numbers and ids that match nothing are all kept.
    ''' </summary>
    Private m_BankId As Integer
    Private m_Payee1X As Double
    Private m_Payee1Y As Double
    Private m_Payee1W As Double
    Private m_Payee1H As Double
    ''' <summary>
    ''' The Payee2 fields form a block with its own four columns and share nothing with Payee1, so
    ''' moving or resizing one block never changes the other.
    ''' </summary>
    Private m_Payee2X As Double
    Private m_Payee2Y As Double
    Private m_Payee2W As Double
    Private m_Payee2H As Double
    Private m_AmtWord1X As Double
    Private m_AmtWord1Y As Double
    Private m_AmtWord1W As Double
    Private m_AmtWord1H As Double
    Private m_AmtWord2X As Double
    Private m_AmtWord2Y As Double
    Private m_AmtWord2W As Double
    Private m_AmtWord2H As Double
    Private m_AmtX As Double
    Private m_AmtY As Double
    Private m_AmtW As Double
    Private m_AmtH As Double
    ''' <summary>
    ''' The A/c Payee Only, Payable At Par, Not Above and authorised signature markers store
    ''' only a position. No width or height is kept for them.
    ''' </summary>
    Private m_AcPayOnlyX As Double
    Private m_AcPayOnlyY As Double
    Private m_PayableAtParX As Double
    Private m_PayableAtParY As Double
    Private m_NotAboveX As Double
    Private m_NotAboveY As Double
    Private m_AuthSignX As Double
    Private m_AuthSignY As Double
    ''' <summary>
    ''' The Strike block keeps a width and height as well as a position, unlike the position-only
    ''' markers declared just above it. It therefore has four columns, four properties and four
    ''' loader entries.
    ''' </summary>
    Private m_StrikeX As Double
    Private m_StrikeY As Double
    Private m_StrikeW As Double
    Private m_StrikeH As Double
    ''' <summary>
    ''' m_BottomX and m_BottomY are separate columns from m_BBottomX and m_BBottomY further down.
    ''' The names differ by one letter, but each pair has its own properties, loader entries and
    ''' parameter names.
    ''' </summary>
    Private m_BottomX As Double
    Private m_BottomY As Double
    Private m_Orientation As String
    Private m_FontName As String
    Private m_FontSize As Double
    Private m_FontStyle As String
    Private m_ImgPath As String
    ''' <summary>
    ''' m_PaperH is declared and loaded before m_PaperW. The order has no effect on loading, because
    ''' every column is looked up by name.
    ''' </summary>
    Private m_PaperH As Double
    Private m_PaperW As Double
    ''' <summary>
    ''' The description blocks are numbered from 0, so Desc7 is the eighth. They are separate
    ''' fields, not an array. Code that wants all of them must name each one, for example by filling
    ''' a table with the keys "Desc0X" through "Desc7H" and passing it to GetProperties.
    ''' </summary>
    Private m_Desc0X As Double
    Private m_Desc0Y As Double
    Private m_Desc0W As Double
    Private m_Desc0H As Double
    Private m_Desc1X As Double
    Private m_Desc1Y As Double
    Private m_Desc1W As Double
    Private m_Desc1H As Double
    Private m_Desc2X As Double
    Private m_Desc2Y As Double
    Private m_Desc2W As Double
    Private m_Desc2H As Double
    Private m_Desc3X As Double
    Private m_Desc3Y As Double
    Private m_Desc3W As Double
    Private m_Desc3H As Double
    Private m_Desc4X As Double
    Private m_Desc4Y As Double
    Private m_Desc4W As Double
    Private m_Desc4H As Double
    Private m_Desc5X As Double
    Private m_Desc5Y As Double
    Private m_Desc5W As Double
    Private m_Desc5H As Double
    Private m_Desc6X As Double
    Private m_Desc6Y As Double
    Private m_Desc6W As Double
    Private m_Desc6H As Double
    Private m_Desc7X As Double
    Private m_Desc7Y As Double
    Private m_Desc7W As Double
    Private m_Desc7H As Double
    Private m_BBottomX As Double
    Private m_BBottomY As Double
    Private m_BTopX As Double
    Private m_BTopY As Double
    ''' <summary>
    ''' m_DateX, m_DateY and m_DateW are Doubles, but m_DateH below is a String. Code that treats
    ''' the date block like the other four-value blocks has to convert DateH itself.
    ''' </summary>
    Private m_DateX As Double
    Private m_DateY As Double
    Private m_DateW As Double
    Private m_DateH As String
#End Region

#Region "Public Properties"

    Public Property TemplateId As Integer
        Get
            ' While IsAffected is True every getter throws instead of returning the field.
            ' Code that reads properties must check or handle that state first.
            If Not (IsAffected) Then
                ' On an object that has never loaded a row this returns 0, the Integer default,
                ' because neither constructor sets the field.
                Return m_TemplateId
            Else
                ' The same exception type is thrown from every getter and setter, so a handler
                ' cannot tell from the type which member was accessed.
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The IsAffected test comes before any change, so a refused write leaves the
            ' field, DirtyFields and AssignmentParams untouched.
            If Not (IsAffected) Then
                ' The key must be spelled exactly "@param_" + column. It has to match what is
                ' stored in ExpressionParams and what is written to AssignmentParams below. A
                ' column cannot carry both an expression and a plain value.
                If (ExpressionParams.ContainsKey("@param_TemplateId")) Then
                    ' The exception carries the property name without the "@param_" prefix.
                    Throw New ExpressionFoundException("TemplateId")
                Else
                    ' The field is updated together with the queued parameter, so the getter
                    ' returns the new value before it is saved.
                    m_TemplateId = Value
                    ' DirtyFields uses the column name as both key and value. Assigning the
                    ' same column again writes the same key, not a second entry.
                    DirtyFields("TemplateId") = "TemplateId"
                    ' The value is stored in AssignmentParams as Object. The parameter name
                    ' must match the one that ExpressionParams is checked against above.
                    AssignmentParams("@param_TemplateId") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Strings are stored as given. Nothing and empty values are accepted and no length limit
    ''' is applied here.
    ''' </summary>
    Public Property TempName As String
        Get
            If Not (IsAffected) Then
                ' Returns Nothing when the column was NULL on load and the property has not
                ' been set since.
                Return m_TempName
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TempName")) Then
                    Throw New ExpressionFoundException("TempName")
                Else
                    ' Assigning "" stores an empty string and assigning Nothing stores Nothing.
                    ' The setter does no conversion, so the two stay distinct in the field and in
                    ' AssignmentParams.
                    m_TempName = Value
                    DirtyFields("TempName") = "TempName"
                    AssignmentParams("@param_TempName") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BankId is an Integer. A NULL column on load leaves it at 0, which cannot be told apart
    ''' from a stored 0.
    ''' </summary>
    Public Property BankId As Integer
        Get
            If Not (IsAffected) Then
                Return m_BankId
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The loader assigns Object values to typed fields without casts, which compiles only
            ' with Option Strict Off. Under that setting a Double passed to BankId is converted by
            ' VB's rounding to even before the setter runs, so 2.5 becomes 2 and 3.5 becomes 4.
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_BankId")) Then
                    Throw New ExpressionFoundException("BankId")
                Else
                    m_BankId = Value
                    DirtyFields("BankId") = "BankId"
                    AssignmentParams("@param_BankId") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Layout values are Doubles with no range check. Negative, zero or non-finite values are
    ''' kept and queued as given. This holds for every coordinate, width and height property
    ''' below.
    ''' </summary>
    Public Property Payee1X As Double
        Get
            If Not (IsAffected) Then
                Return m_Payee1X
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Payee1X")) Then
                    Throw New ExpressionFoundException("Payee1X")
                Else
                    m_Payee1X = Value
                    DirtyFields("Payee1X") = "Payee1X"
                    ' From here on each property repeats the TemplateId pattern with its own
                    ' column name. A new column needs its name in the ExpressionParams key,
                    ' the DirtyFields key, the AssignmentParams key and the loader, all
                    ' spelled the same.
                    AssignmentParams("@param_Payee1X") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Payee1Y As Double
        Get
            If Not (IsAffected) Then
                Return m_Payee1Y
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Payee1Y")) Then
                    Throw New ExpressionFoundException("Payee1Y")
                Else
                    m_Payee1Y = Value
                    DirtyFields("Payee1Y") = "Payee1Y"
                    AssignmentParams("@param_Payee1Y") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Payee1W As Double
        Get
            If Not (IsAffected) Then
                Return m_Payee1W
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Payee1W")) Then
                    Throw New ExpressionFoundException("Payee1W")
                Else
                    m_Payee1W = Value
                    DirtyFields("Payee1W") = "Payee1W"
                    AssignmentParams("@param_Payee1W") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Repeated assignments overwrite the same DirtyFields and AssignmentParams keys, so the last
    ''' one wins. Setting Payee1H to 12 and then to 15 leaves a single staged value of 15.
    ''' </summary>
    Public Property Payee1H As Double
        Get
            If Not (IsAffected) Then
                Return m_Payee1H
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Payee1H")) Then
                    Throw New ExpressionFoundException("Payee1H")
                Else
                    m_Payee1H = Value
                    DirtyFields("Payee1H") = "Payee1H"
                    AssignmentParams("@param_Payee1H") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer argument widens to Double before the setter runs. Payee2X = 5 stores 5.0 in the
    ''' field and stages a Double 5.0, not an Integer.
    ''' </summary>
    Public Property Payee2X As Double
        Get
            If Not (IsAffected) Then
                Return m_Payee2X
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Payee2X")) Then
                    Throw New ExpressionFoundException("Payee2X")
                Else
                    m_Payee2X = Value
                    DirtyFields("Payee2X") = "Payee2X"
                    AssignmentParams("@param_Payee2X") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Payee2Y As Double
        Get
            If Not (IsAffected) Then
                Return m_Payee2Y
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Payee2Y")) Then
                    Throw New ExpressionFoundException("Payee2Y")
                Else
                    m_Payee2Y = Value
                    DirtyFields("Payee2Y") = "Payee2Y"
                    AssignmentParams("@param_Payee2Y") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter returns only the field and never looks at AssignmentParams or ExpressionParams.
    ''' When an expression is staged for Payee2W, reading the property gives the last loaded or
    ''' assigned number, not the expression's result.
    ''' </summary>
    Public Property Payee2W As Double
        Get
            If Not (IsAffected) Then
                Return m_Payee2W
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Payee2W")) Then
                    Throw New ExpressionFoundException("Payee2W")
                Else
                    m_Payee2W = Value
                    DirtyFields("Payee2W") = "Payee2W"
                    AssignmentParams("@param_Payee2W") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Payee2H As Double
        Get
            If Not (IsAffected) Then
                Return m_Payee2H
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Payee2H")) Then
                    Throw New ExpressionFoundException("Payee2H")
                Else
                    m_Payee2H = Value
                    DirtyFields("Payee2H") = "Payee2H"
                    AssignmentParams("@param_Payee2H") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property AmtWord1X As Double
        Get
            If Not (IsAffected) Then
                Return m_AmtWord1X
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AmtWord1X")) Then
                    Throw New ExpressionFoundException("AmtWord1X")
                Else
                    m_AmtWord1X = Value
                    DirtyFields("AmtWord1X") = "AmtWord1X"
                    AssignmentParams("@param_AmtWord1X") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetProperties puts a boxed Double in the caller's table for AmtWord1Y. DirectCast of that
    ''' value to Integer throws InvalidCastException. CInt converts it instead, so 12.6 becomes 13.
    ''' </summary>
    Public Property AmtWord1Y As Double
        Get
            If Not (IsAffected) Then
                Return m_AmtWord1Y
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AmtWord1Y")) Then
                    Throw New ExpressionFoundException("AmtWord1Y")
                Else
                    m_AmtWord1Y = Value
                    DirtyFields("AmtWord1Y") = "AmtWord1Y"
                    AssignmentParams("@param_AmtWord1Y") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property AmtWord1W As Double
        Get
            If Not (IsAffected) Then
                Return m_AmtWord1W
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AmtWord1W")) Then
                    Throw New ExpressionFoundException("AmtWord1W")
                Else
                    m_AmtWord1W = Value
                    DirtyFields("AmtWord1W") = "AmtWord1W"
                    AssignmentParams("@param_AmtWord1W") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property AmtWord1H As Double
        Get
            If Not (IsAffected) Then
                Return m_AmtWord1H
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AmtWord1H")) Then
                    Throw New ExpressionFoundException("AmtWord1H")
                Else
                    m_AmtWord1H = Value
                    DirtyFields("AmtWord1H") = "AmtWord1H"
                    AssignmentParams("@param_AmtWord1H") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property AmtWord2X As Double
        Get
            If Not (IsAffected) Then
                Return m_AmtWord2X
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AmtWord2X")) Then
                    Throw New ExpressionFoundException("AmtWord2X")
                Else
                    m_AmtWord2X = Value
                    DirtyFields("AmtWord2X") = "AmtWord2X"
                    AssignmentParams("@param_AmtWord2X") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property AmtWord2Y As Double
        Get
            If Not (IsAffected) Then
                Return m_AmtWord2Y
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AmtWord2Y")) Then
                    Throw New ExpressionFoundException("AmtWord2Y")
                Else
                    m_AmtWord2Y = Value
                    DirtyFields("AmtWord2Y") = "AmtWord2Y"
                    AssignmentParams("@param_AmtWord2Y") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property AmtWord2W As Double
        Get
            If Not (IsAffected) Then
                Return m_AmtWord2W
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AmtWord2W")) Then
                    Throw New ExpressionFoundException("AmtWord2W")
                Else
                    m_AmtWord2W = Value
                    DirtyFields("AmtWord2W") = "AmtWord2W"
                    AssignmentParams("@param_AmtWord2W") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property AmtWord2H As Double
        Get
            If Not (IsAffected) Then
                Return m_AmtWord2H
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AmtWord2H")) Then
                    Throw New ExpressionFoundException("AmtWord2H")
                Else
                    m_AmtWord2H = Value
                    DirtyFields("AmtWord2H") = "AmtWord2H"
                    AssignmentParams("@param_AmtWord2H") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SetProperties and this setter write the same staged key, so their order matters.
    ''' SetProperties with AmtX = 30 followed by AmtX = 40 stages 40, and the getter returns 40. In
    ''' the reverse order 30 is staged, but the field, and so the getter, still holds 40.
    ''' </summary>
    Public Property AmtX As Double
        Get
            If Not (IsAffected) Then
                Return m_AmtX
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AmtX")) Then
                    Throw New ExpressionFoundException("AmtX")
                Else
                    m_AmtX = Value
                    DirtyFields("AmtX") = "AmtX"
                    AssignmentParams("@param_AmtX") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property AmtY As Double
        Get
            If Not (IsAffected) Then
                Return m_AmtY
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AmtY")) Then
                    Throw New ExpressionFoundException("AmtY")
                Else
                    m_AmtY = Value
                    DirtyFields("AmtY") = "AmtY"
                    AssignmentParams("@param_AmtY") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property AmtW As Double
        Get
            If Not (IsAffected) Then
                Return m_AmtW
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AmtW")) Then
                    Throw New ExpressionFoundException("AmtW")
                Else
                    m_AmtW = Value
                    DirtyFields("AmtW") = "AmtW"
                    AssignmentParams("@param_AmtW") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property AmtH As Double
        Get
            If Not (IsAffected) Then
                Return m_AmtH
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AmtH")) Then
                    Throw New ExpressionFoundException("AmtH")
                Else
                    m_AmtH = Value
                    DirtyFields("AmtH") = "AmtH"
                    AssignmentParams("@param_AmtH") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Position-only property, with no matching width or height column.
    ''' </summary>
    Public Property AcPayOnlyX As Double
        Get
            If Not (IsAffected) Then
                Return m_AcPayOnlyX
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AcPayOnlyX")) Then
                    Throw New ExpressionFoundException("AcPayOnlyX")
                Else
                    m_AcPayOnlyX = Value
                    DirtyFields("AcPayOnlyX") = "AcPayOnlyX"
                    AssignmentParams("@param_AcPayOnlyX") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property AcPayOnlyY As Double
        Get
            If Not (IsAffected) Then
                Return m_AcPayOnlyY
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AcPayOnlyY")) Then
                    Throw New ExpressionFoundException("AcPayOnlyY")
                Else
                    m_AcPayOnlyY = Value
                    DirtyFields("AcPayOnlyY") = "AcPayOnlyY"
                    AssignmentParams("@param_AcPayOnlyY") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property PayableAtParX As Double
        Get
            If Not (IsAffected) Then
                Return m_PayableAtParX
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PayableAtParX")) Then
                    Throw New ExpressionFoundException("PayableAtParX")
                Else
                    m_PayableAtParX = Value
                    DirtyFields("PayableAtParX") = "PayableAtParX"
                    AssignmentParams("@param_PayableAtParX") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property PayableAtParY As Double
        Get
            If Not (IsAffected) Then
                Return m_PayableAtParY
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PayableAtParY")) Then
                    Throw New ExpressionFoundException("PayableAtParY")
                Else
                    m_PayableAtParY = Value
                    DirtyFields("PayableAtParY") = "PayableAtParY"
                    AssignmentParams("@param_PayableAtParY") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property NotAboveX As Double
        Get
            If Not (IsAffected) Then
                Return m_NotAboveX
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_NotAboveX")) Then
                    Throw New ExpressionFoundException("NotAboveX")
                Else
                    m_NotAboveX = Value
                    DirtyFields("NotAboveX") = "NotAboveX"
                    AssignmentParams("@param_NotAboveX") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property NotAboveY As Double
        Get
            If Not (IsAffected) Then
                Return m_NotAboveY
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_NotAboveY")) Then
                    Throw New ExpressionFoundException("NotAboveY")
                Else
                    m_NotAboveY = Value
                    DirtyFields("NotAboveY") = "NotAboveY"
                    AssignmentParams("@param_NotAboveY") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property AuthSignX As Double
        Get
            If Not (IsAffected) Then
                Return m_AuthSignX
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AuthSignX")) Then
                    Throw New ExpressionFoundException("AuthSignX")
                Else
                    m_AuthSignX = Value
                    DirtyFields("AuthSignX") = "AuthSignX"
                    AssignmentParams("@param_AuthSignX") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property AuthSignY As Double
        Get
            If Not (IsAffected) Then
                Return m_AuthSignY
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AuthSignY")) Then
                    Throw New ExpressionFoundException("AuthSignY")
                Else
                    m_AuthSignY = Value
                    DirtyFields("AuthSignY") = "AuthSignY"
                    AssignmentParams("@param_AuthSignY") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SetFieldValuesToFieldMembers writes fields only and clears neither DirtyFields nor
    ''' AssignmentParams. If StrikeX is set to 3 and that method then loads a row whose StrikeX is
    ''' 7, the getter returns 7 while 3 stays staged.
    ''' </summary>
    Public Property StrikeX As Double
        Get
            If Not (IsAffected) Then
                Return m_StrikeX
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_StrikeX")) Then
                    Throw New ExpressionFoundException("StrikeX")
                Else
                    m_StrikeX = Value
                    DirtyFields("StrikeX") = "StrikeX"
                    AssignmentParams("@param_StrikeX") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property StrikeY As Double
        Get
            If Not (IsAffected) Then
                Return m_StrikeY
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_StrikeY")) Then
                    Throw New ExpressionFoundException("StrikeY")
                Else
                    m_StrikeY = Value
                    DirtyFields("StrikeY") = "StrikeY"
                    AssignmentParams("@param_StrikeY") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' With Option Strict Off, a String passed to a Double property is converted at the call. A
    ''' String that is not a number, such as "abc", throws InvalidCastException before the setter
    ''' body runs, so neither the field nor the staged values change.
    ''' </summary>
    Public Property StrikeW As Double
        Get
            If Not (IsAffected) Then
                Return m_StrikeW
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_StrikeW")) Then
                    Throw New ExpressionFoundException("StrikeW")
                Else
                    m_StrikeW = Value
                    DirtyFields("StrikeW") = "StrikeW"
                    AssignmentParams("@param_StrikeW") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property StrikeH As Double
        Get
            If Not (IsAffected) Then
                Return m_StrikeH
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_StrikeH")) Then
                    Throw New ExpressionFoundException("StrikeH")
                Else
                    m_StrikeH = Value
                    DirtyFields("StrikeH") = "StrikeH"
                    AssignmentParams("@param_StrikeH") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BottomX and BBottomX are different properties. GetProperties removes only spaces before the
    ''' lookup, so the key "B Bottom X" reaches BBottomX while "Bottom X" reaches BottomX.
    ''' </summary>
    Public Property BottomX As Double
        Get
            If Not (IsAffected) Then
                Return m_BottomX
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_BottomX")) Then
                    Throw New ExpressionFoundException("BottomX")
                Else
                    m_BottomX = Value
                    DirtyFields("BottomX") = "BottomX"
                    AssignmentParams("@param_BottomX") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property BottomY As Double
        Get
            If Not (IsAffected) Then
                Return m_BottomY
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_BottomY")) Then
                    Throw New ExpressionFoundException("BottomY")
                Else
                    m_BottomY = Value
                    DirtyFields("BottomY") = "BottomY"
                    AssignmentParams("@param_BottomY") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Orientation is free text. Nothing here restricts it to particular values.
    ''' </summary>
    Public Property Orientation As String
        Get
            If Not (IsAffected) Then
                Return m_Orientation
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Orientation")) Then
                    Throw New ExpressionFoundException("Orientation")
                Else
                    ' With Option Strict Off, a numeric argument such as 90 is converted to the
                    ' String "90" before the setter runs, and that text is what gets stored and
                    ' staged.
                    m_Orientation = Value
                    DirtyFields("Orientation") = "Orientation"
                    AssignmentParams("@param_Orientation") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FontName, FontSize and FontStyle are stored separately and not checked against each
    ''' other or against installed fonts.
    ''' </summary>
    Public Property FontName As String
        Get
            If Not (IsAffected) Then
                Return m_FontName
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_FontName")) Then
                    Throw New ExpressionFoundException("FontName")
                Else
                    m_FontName = Value
                    DirtyFields("FontName") = "FontName"
                    AssignmentParams("@param_FontName") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' FontSize is a Double with no lower bound. Zero or negative values are kept as given.
    ''' </summary>
    Public Property FontSize As Double
        Get
            If Not (IsAffected) Then
                Return m_FontSize
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_FontSize")) Then
                    Throw New ExpressionFoundException("FontSize")
                Else
                    ' A fractional size such as 10.5 is stored and staged as the Double 10.5. No
                    ' rounding to whole sizes happens here.
                    m_FontSize = Value
                    DirtyFields("FontSize") = "FontSize"
                    AssignmentParams("@param_FontSize") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Nothing value is stored and staged as Nothing. This class does not turn it into
    ''' DBNull.Value, so how a Nothing parameter is written depends on the code that consumes
    ''' AssignmentParams.
    ''' </summary>
    Public Property FontStyle As String
        Get
            If Not (IsAffected) Then
                Return m_FontStyle
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_FontStyle")) Then
                    Throw New ExpressionFoundException("FontStyle")
                Else
                    m_FontStyle = Value
                    DirtyFields("FontStyle") = "FontStyle"
                    AssignmentParams("@param_FontStyle") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ImgPath is kept as text. Nothing here checks that the path exists or can be read.
    ''' </summary>
    Public Property ImgPath As String
        Get
            If Not (IsAffected) Then
                Return m_ImgPath
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ImgPath")) Then
                    Throw New ExpressionFoundException("ImgPath")
                Else
                    m_ImgPath = Value
                    DirtyFields("ImgPath") = "ImgPath"
                    AssignmentParams("@param_ImgPath") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PaperH and PaperW are plain Doubles. They are not compared with the positions of the
    ''' other fields, so a layout value can exceed the paper size.
    ''' </summary>
    Public Property PaperH As Double
        Get
            If Not (IsAffected) Then
                Return m_PaperH
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PaperH")) Then
                    Throw New ExpressionFoundException("PaperH")
                Else
                    m_PaperH = Value
                    DirtyFields("PaperH") = "PaperH"
                    AssignmentParams("@param_PaperH") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PaperW and PaperH are independent columns. Setting only PaperW stages just that one and
    ''' leaves PaperH out of DirtyFields, so the height that goes with the new width is whatever is
    ''' already stored.
    ''' </summary>
    Public Property PaperW As Double
        Get
            If Not (IsAffected) Then
                Return m_PaperW
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PaperW")) Then
                    Throw New ExpressionFoundException("PaperW")
                Else
                    m_PaperW = Value
                    DirtyFields("PaperW") = "PaperW"
                    AssignmentParams("@param_PaperW") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Desc0 to Desc7 each have their own X, Y, W and H columns and properties, all following
    ''' the same pattern. Adding a ninth description block takes a field, a property and a
    ''' loader entry for each of the four values.
    ''' </summary>
    Public Property Desc0X As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc0X
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc0X")) Then
                    Throw New ExpressionFoundException("Desc0X")
                Else
                    m_Desc0X = Value
                    DirtyFields("Desc0X") = "Desc0X"
                    AssignmentParams("@param_Desc0X") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc0Y As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc0Y
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc0Y")) Then
                    Throw New ExpressionFoundException("Desc0Y")
                Else
                    m_Desc0Y = Value
                    DirtyFields("Desc0Y") = "Desc0Y"
                    AssignmentParams("@param_Desc0Y") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc0W As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc0W
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc0W")) Then
                    Throw New ExpressionFoundException("Desc0W")
                Else
                    m_Desc0W = Value
                    DirtyFields("Desc0W") = "Desc0W"
                    AssignmentParams("@param_Desc0W") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc0H As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc0H
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc0H")) Then
                    Throw New ExpressionFoundException("Desc0H")
                Else
                    m_Desc0H = Value
                    DirtyFields("Desc0H") = "Desc0H"
                    AssignmentParams("@param_Desc0H") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc1X As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc1X
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc1X")) Then
                    Throw New ExpressionFoundException("Desc1X")
                Else
                    m_Desc1X = Value
                    DirtyFields("Desc1X") = "Desc1X"
                    AssignmentParams("@param_Desc1X") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc1Y As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc1Y
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc1Y")) Then
                    Throw New ExpressionFoundException("Desc1Y")
                Else
                    m_Desc1Y = Value
                    DirtyFields("Desc1Y") = "Desc1Y"
                    AssignmentParams("@param_Desc1Y") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc1W As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc1W
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc1W")) Then
                    Throw New ExpressionFoundException("Desc1W")
                Else
                    m_Desc1W = Value
                    DirtyFields("Desc1W") = "Desc1W"
                    AssignmentParams("@param_Desc1W") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc1H As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc1H
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc1H")) Then
                    Throw New ExpressionFoundException("Desc1H")
                Else
                    m_Desc1H = Value
                    DirtyFields("Desc1H") = "Desc1H"
                    AssignmentParams("@param_Desc1H") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc2X As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc2X
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc2X")) Then
                    Throw New ExpressionFoundException("Desc2X")
                Else
                    m_Desc2X = Value
                    DirtyFields("Desc2X") = "Desc2X"
                    AssignmentParams("@param_Desc2X") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc2Y As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc2Y
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc2Y")) Then
                    Throw New ExpressionFoundException("Desc2Y")
                Else
                    m_Desc2Y = Value
                    DirtyFields("Desc2Y") = "Desc2Y"
                    AssignmentParams("@param_Desc2Y") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc2W As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc2W
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc2W")) Then
                    Throw New ExpressionFoundException("Desc2W")
                Else
                    m_Desc2W = Value
                    DirtyFields("Desc2W") = "Desc2W"
                    AssignmentParams("@param_Desc2W") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc2H As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc2H
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc2H")) Then
                    Throw New ExpressionFoundException("Desc2H")
                Else
                    m_Desc2H = Value
                    DirtyFields("Desc2H") = "Desc2H"
                    AssignmentParams("@param_Desc2H") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc3X As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc3X
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc3X")) Then
                    Throw New ExpressionFoundException("Desc3X")
                Else
                    m_Desc3X = Value
                    DirtyFields("Desc3X") = "Desc3X"
                    AssignmentParams("@param_Desc3X") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc3Y As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc3Y
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc3Y")) Then
                    Throw New ExpressionFoundException("Desc3Y")
                Else
                    m_Desc3Y = Value
                    DirtyFields("Desc3Y") = "Desc3Y"
                    AssignmentParams("@param_Desc3Y") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc3W As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc3W
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc3W")) Then
                    Throw New ExpressionFoundException("Desc3W")
                Else
                    m_Desc3W = Value
                    DirtyFields("Desc3W") = "Desc3W"
                    AssignmentParams("@param_Desc3W") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc3H As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc3H
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc3H")) Then
                    Throw New ExpressionFoundException("Desc3H")
                Else
                    m_Desc3H = Value
                    DirtyFields("Desc3H") = "Desc3H"
                    AssignmentParams("@param_Desc3H") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc4X As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc4X
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc4X")) Then
                    Throw New ExpressionFoundException("Desc4X")
                Else
                    m_Desc4X = Value
                    DirtyFields("Desc4X") = "Desc4X"
                    AssignmentParams("@param_Desc4X") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc4Y As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc4Y
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc4Y")) Then
                    Throw New ExpressionFoundException("Desc4Y")
                Else
                    m_Desc4Y = Value
                    DirtyFields("Desc4Y") = "Desc4Y"
                    AssignmentParams("@param_Desc4Y") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc4W As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc4W
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc4W")) Then
                    Throw New ExpressionFoundException("Desc4W")
                Else
                    m_Desc4W = Value
                    DirtyFields("Desc4W") = "Desc4W"
                    AssignmentParams("@param_Desc4W") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc4H As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc4H
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc4H")) Then
                    Throw New ExpressionFoundException("Desc4H")
                Else
                    m_Desc4H = Value
                    DirtyFields("Desc4H") = "Desc4H"
                    AssignmentParams("@param_Desc4H") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc5X As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc5X
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc5X")) Then
                    Throw New ExpressionFoundException("Desc5X")
                Else
                    m_Desc5X = Value
                    DirtyFields("Desc5X") = "Desc5X"
                    AssignmentParams("@param_Desc5X") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc5Y As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc5Y
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc5Y")) Then
                    Throw New ExpressionFoundException("Desc5Y")
                Else
                    m_Desc5Y = Value
                    DirtyFields("Desc5Y") = "Desc5Y"
                    AssignmentParams("@param_Desc5Y") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc5W As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc5W
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc5W")) Then
                    Throw New ExpressionFoundException("Desc5W")
                Else
                    m_Desc5W = Value
                    DirtyFields("Desc5W") = "Desc5W"
                    AssignmentParams("@param_Desc5W") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc5H As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc5H
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc5H")) Then
                    Throw New ExpressionFoundException("Desc5H")
                Else
                    m_Desc5H = Value
                    DirtyFields("Desc5H") = "Desc5H"
                    AssignmentParams("@param_Desc5H") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc6X As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc6X
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc6X")) Then
                    Throw New ExpressionFoundException("Desc6X")
                Else
                    m_Desc6X = Value
                    DirtyFields("Desc6X") = "Desc6X"
                    AssignmentParams("@param_Desc6X") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc6Y As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc6Y
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc6Y")) Then
                    Throw New ExpressionFoundException("Desc6Y")
                Else
                    m_Desc6Y = Value
                    DirtyFields("Desc6Y") = "Desc6Y"
                    AssignmentParams("@param_Desc6Y") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc6W As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc6W
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc6W")) Then
                    Throw New ExpressionFoundException("Desc6W")
                Else
                    m_Desc6W = Value
                    DirtyFields("Desc6W") = "Desc6W"
                    AssignmentParams("@param_Desc6W") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc6H As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc6H
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc6H")) Then
                    Throw New ExpressionFoundException("Desc6H")
                Else
                    m_Desc6H = Value
                    DirtyFields("Desc6H") = "Desc6H"
                    AssignmentParams("@param_Desc6H") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Desc7 is the highest description block. A key such as "Desc8X" makes GetProperties throw
    ''' PropertyNotFoundException, while SetProperties would stage it without complaint.
    ''' </summary>
    Public Property Desc7X As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc7X
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc7X")) Then
                    Throw New ExpressionFoundException("Desc7X")
                Else
                    m_Desc7X = Value
                    DirtyFields("Desc7X") = "Desc7X"
                    AssignmentParams("@param_Desc7X") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc7Y As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc7Y
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc7Y")) Then
                    Throw New ExpressionFoundException("Desc7Y")
                Else
                    m_Desc7Y = Value
                    DirtyFields("Desc7Y") = "Desc7Y"
                    AssignmentParams("@param_Desc7Y") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc7W As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc7W
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc7W")) Then
                    Throw New ExpressionFoundException("Desc7W")
                Else
                    m_Desc7W = Value
                    DirtyFields("Desc7W") = "Desc7W"
                    AssignmentParams("@param_Desc7W") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property Desc7H As Double
        Get
            If Not (IsAffected) Then
                Return m_Desc7H
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Desc7H")) Then
                    Throw New ExpressionFoundException("Desc7H")
                Else
                    m_Desc7H = Value
                    DirtyFields("Desc7H") = "Desc7H"
                    AssignmentParams("@param_Desc7H") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BBottom and BTop store a position only, each as an X and Y pair.
    ''' </summary>
    Public Property BBottomX As Double
        Get
            If Not (IsAffected) Then
                Return m_BBottomX
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_BBottomX")) Then
                    Throw New ExpressionFoundException("BBottomX")
                Else
                    m_BBottomX = Value
                    DirtyFields("BBottomX") = "BBottomX"
                    AssignmentParams("@param_BBottomX") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property BBottomY As Double
        Get
            If Not (IsAffected) Then
                Return m_BBottomY
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_BBottomY")) Then
                    Throw New ExpressionFoundException("BBottomY")
                Else
                    m_BBottomY = Value
                    DirtyFields("BBottomY") = "BBottomY"
                    AssignmentParams("@param_BBottomY") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property BTopX As Double
        Get
            If Not (IsAffected) Then
                Return m_BTopX
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_BTopX")) Then
                    Throw New ExpressionFoundException("BTopX")
                Else
                    m_BTopX = Value
                    DirtyFields("BTopX") = "BTopX"
                    AssignmentParams("@param_BTopX") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property BTopY As Double
        Get
            If Not (IsAffected) Then
                Return m_BTopY
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_BTopY")) Then
                    Throw New ExpressionFoundException("BTopY")
                Else
                    m_BTopY = Value
                    DirtyFields("BTopY") = "BTopY"
                    AssignmentParams("@param_BTopY") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The date block has its own X, Y and W properties, following the same pattern as the
    ''' other layout fields.
    ''' </summary>
    Public Property DateX As Double
        Get
            If Not (IsAffected) Then
                Return m_DateX
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DateX")) Then
                    Throw New ExpressionFoundException("DateX")
                Else
                    m_DateX = Value
                    DirtyFields("DateX") = "DateX"
                    AssignmentParams("@param_DateX") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    Public Property DateY As Double
        Get
            If Not (IsAffected) Then
                Return m_DateY
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DateY")) Then
                    Throw New ExpressionFoundException("DateY")
                Else
                    m_DateY = Value
                    DirtyFields("DateY") = "DateY"
                    AssignmentParams("@param_DateY") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' GetProperties returns a boxed Double for DateX, DateY and DateW but a String for DateH. Code
    ''' that unboxes all four with DirectCast to Double throws InvalidCastException on DateH.
    ''' </summary>
    Public Property DateW As Double
        Get
            If Not (IsAffected) Then
                Return m_DateW
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DateW")) Then
                    Throw New ExpressionFoundException("DateW")
                Else
                    m_DateW = Value
                    DirtyFields("DateW") = "DateW"
                    AssignmentParams("@param_DateW") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateH is declared As String, so its value is loaded and queued as text, unlike the other
    ''' height properties.
    ''' </summary>
    Public Property DateH As String
        Get
            If Not (IsAffected) Then
                Return m_DateH
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DateH")) Then
                    Throw New ExpressionFoundException("DateH")
                Else
                    ' Any text is accepted, including text that is not a number, such as "abc".
                    ' Nothing here parses or checks it.
                    m_DateH = Value
                    DirtyFields("DateH") = "DateH"
                    AssignmentParams("@param_DateH") = Value
                End If
            Else
                Throw New NoCurrentChequePrintTemplateException
            End If
        End Set
    End Property

#End Region


#Region "Constructors"

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns. Anything the base constructor does runs
    ''' before Table holds "ChequePrintTemplate".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Connection and Transaction go to the base constructor unchanged. This class keeps no
        ' reference of its own to either.
        MyBase.New(Connection, Transaction)
        ' Table is the base-class member that the loader's error message reads. Within this class
        ' it is assigned only in the two constructors.
        Table = "ChequePrintTemplate"
    End Sub
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed through unchanged. Transaction
    ''' defaults to Nothing and IsLockRequired defaults to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Table must be set here in both constructors. The loader's error message and any
        ' base-class use of Table depend on it.
        Table = "ChequePrintTemplate"
    End Sub
#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Copies one row from Reader into the m_ fields. The fields are assigned directly, not
    ''' through the setters, so loading marks nothing dirty, adds nothing to AssignmentParams
    ''' and ignores IsAffected and ExpressionParams. A derived class that overrides this without
    ''' calling MyBase leaves every field below unloaded. The reader must already be positioned
    ''' on a row, because nothing here calls Read.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' The IndexOutOfRangeException handler must come before the general Exception handler. VB
        ' tries Catch clauses in order, so a general clause placed first would take the
        ' missing-column case, and the ApplicationException would never be raised.
        Try
            ' A NULL column skips the assignment, so the field keeps whatever it held before.
            ' On a new object that is the type default: 0 for numbers, Nothing for strings. On
            ' an object that already held a row, the earlier value stays. Every column named
            ' below must be in the result set, even when it is NULL.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TemplateId")) Then
                ' GetValue returns Object, and the assignment converts it implicitly to the
                ' field's type. A value that cannot convert, such as text in a numeric column,
                ' throws InvalidCastException, and the general Catch handles it.
                m_TemplateId = Reader.GetValue(Reader.GetOrdinal("TemplateId"))
            End If
            ' A NULL TempName leaves m_TempName as it was. An empty string in the column is not
            ' NULL, so it is loaded and replaces any earlier value with "".
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempName")) Then
                m_TempName = Reader.GetValue(Reader.GetOrdinal("TempName"))
            End If
            ' The IsDBNull test is what keeps NULL columns from failing. Converting DBNull.Value
            ' to Integer or Double with the implicit conversion throws InvalidCastException, which
            ' would close the reader through the general Catch.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BankId")) Then
                ' The Object-to-Integer conversion is checked. A bigint value of 3000000000, above
                ' Integer.MaxValue of 2147483647, throws OverflowException here instead of being
                ' truncated, and the general Catch then closes the reader.
                m_BankId = Reader.GetValue(Reader.GetOrdinal("BankId"))
            End If
            ' The layout columns from here on are loaded into Double fields. Any numeric
            ' column type the implicit conversion accepts will load, but values are not
            ' checked for range or sign.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Payee1X")) Then
                ' Each column is looked up by name, so the position of columns in the result set
                ' does not matter. Columns the query returns beyond those named here are ignored.
                m_Payee1X = Reader.GetValue(Reader.GetOrdinal("Payee1X"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Payee1Y")) Then
                m_Payee1Y = Reader.GetValue(Reader.GetOrdinal("Payee1Y"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Payee1W")) Then
                m_Payee1W = Reader.GetValue(Reader.GetOrdinal("Payee1W"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Payee1H")) Then
                m_Payee1H = Reader.GetValue(Reader.GetOrdinal("Payee1H"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Payee2X")) Then
                m_Payee2X = Reader.GetValue(Reader.GetOrdinal("Payee2X"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Payee2Y")) Then
                m_Payee2Y = Reader.GetValue(Reader.GetOrdinal("Payee2Y"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Payee2W")) Then
                m_Payee2W = Reader.GetValue(Reader.GetOrdinal("Payee2W"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Payee2H")) Then
                m_Payee2H = Reader.GetValue(Reader.GetOrdinal("Payee2H"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmtWord1X")) Then
                m_AmtWord1X = Reader.GetValue(Reader.GetOrdinal("AmtWord1X"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmtWord1Y")) Then
                m_AmtWord1Y = Reader.GetValue(Reader.GetOrdinal("AmtWord1Y"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmtWord1W")) Then
                m_AmtWord1W = Reader.GetValue(Reader.GetOrdinal("AmtWord1W"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmtWord1H")) Then
                m_AmtWord1H = Reader.GetValue(Reader.GetOrdinal("AmtWord1H"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmtWord2X")) Then
                m_AmtWord2X = Reader.GetValue(Reader.GetOrdinal("AmtWord2X"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmtWord2Y")) Then
                m_AmtWord2Y = Reader.GetValue(Reader.GetOrdinal("AmtWord2Y"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmtWord2W")) Then
                m_AmtWord2W = Reader.GetValue(Reader.GetOrdinal("AmtWord2W"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmtWord2H")) Then
                m_AmtWord2H = Reader.GetValue(Reader.GetOrdinal("AmtWord2H"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmtX")) Then
                m_AmtX = Reader.GetValue(Reader.GetOrdinal("AmtX"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmtY")) Then
                m_AmtY = Reader.GetValue(Reader.GetOrdinal("AmtY"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmtW")) Then
                m_AmtW = Reader.GetValue(Reader.GetOrdinal("AmtW"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AmtH")) Then
                m_AmtH = Reader.GetValue(Reader.GetOrdinal("AmtH"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AcPayOnlyX")) Then
                m_AcPayOnlyX = Reader.GetValue(Reader.GetOrdinal("AcPayOnlyX"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AcPayOnlyY")) Then
                m_AcPayOnlyY = Reader.GetValue(Reader.GetOrdinal("AcPayOnlyY"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PayableAtParX")) Then
                m_PayableAtParX = Reader.GetValue(Reader.GetOrdinal("PayableAtParX"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PayableAtParY")) Then
                m_PayableAtParY = Reader.GetValue(Reader.GetOrdinal("PayableAtParY"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NotAboveX")) Then
                m_NotAboveX = Reader.GetValue(Reader.GetOrdinal("NotAboveX"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NotAboveY")) Then
                m_NotAboveY = Reader.GetValue(Reader.GetOrdinal("NotAboveY"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AuthSignX")) Then
                m_AuthSignX = Reader.GetValue(Reader.GetOrdinal("AuthSignX"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AuthSignY")) Then
                m_AuthSignY = Reader.GetValue(Reader.GetOrdinal("AuthSignY"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StrikeX")) Then
                m_StrikeX = Reader.GetValue(Reader.GetOrdinal("StrikeX"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StrikeY")) Then
                m_StrikeY = Reader.GetValue(Reader.GetOrdinal("StrikeY"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StrikeW")) Then
                m_StrikeW = Reader.GetValue(Reader.GetOrdinal("StrikeW"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StrikeH")) Then
                m_StrikeH = Reader.GetValue(Reader.GetOrdinal("StrikeH"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BottomX")) Then
                m_BottomX = Reader.GetValue(Reader.GetOrdinal("BottomX"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BottomY")) Then
                m_BottomY = Reader.GetValue(Reader.GetOrdinal("BottomY"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Orientation")) Then
                ' Orientation, FontName, FontStyle and ImgPath are stored exactly as read,
                ' with no trimming or validation.
                m_Orientation = Reader.GetValue(Reader.GetOrdinal("Orientation"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FontName")) Then
                m_FontName = Reader.GetValue(Reader.GetOrdinal("FontName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FontSize")) Then
                ' A real column arrives as Single and widens to Double exactly. A stored 10.1
                ' therefore loads as 10.100000381469727, the Single's true value, rather than
                ' 10.1.
                m_FontSize = Reader.GetValue(Reader.GetOrdinal("FontSize"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FontStyle")) Then
                m_FontStyle = Reader.GetValue(Reader.GetOrdinal("FontStyle"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ImgPath")) Then
                m_ImgPath = Reader.GetValue(Reader.GetOrdinal("ImgPath"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaperH")) Then
                ' The load is not atomic, because columns are assigned one by one. For example, if
                ' PaperH is missing from the result set, every non-NULL column from TemplateId
                ' through ImgPath has already been copied, while PaperH and every field after it
                ' keep their previous values.
                m_PaperH = Reader.GetValue(Reader.GetOrdinal("PaperH"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaperW")) Then
                m_PaperW = Reader.GetValue(Reader.GetOrdinal("PaperW"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc0X")) Then
                m_Desc0X = Reader.GetValue(Reader.GetOrdinal("Desc0X"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc0Y")) Then
                m_Desc0Y = Reader.GetValue(Reader.GetOrdinal("Desc0Y"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc0W")) Then
                m_Desc0W = Reader.GetValue(Reader.GetOrdinal("Desc0W"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc0H")) Then
                m_Desc0H = Reader.GetValue(Reader.GetOrdinal("Desc0H"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc1X")) Then
                m_Desc1X = Reader.GetValue(Reader.GetOrdinal("Desc1X"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc1Y")) Then
                m_Desc1Y = Reader.GetValue(Reader.GetOrdinal("Desc1Y"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc1W")) Then
                m_Desc1W = Reader.GetValue(Reader.GetOrdinal("Desc1W"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc1H")) Then
                m_Desc1H = Reader.GetValue(Reader.GetOrdinal("Desc1H"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc2X")) Then
                m_Desc2X = Reader.GetValue(Reader.GetOrdinal("Desc2X"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc2Y")) Then
                m_Desc2Y = Reader.GetValue(Reader.GetOrdinal("Desc2Y"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc2W")) Then
                m_Desc2W = Reader.GetValue(Reader.GetOrdinal("Desc2W"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc2H")) Then
                m_Desc2H = Reader.GetValue(Reader.GetOrdinal("Desc2H"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc3X")) Then
                m_Desc3X = Reader.GetValue(Reader.GetOrdinal("Desc3X"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc3Y")) Then
                m_Desc3Y = Reader.GetValue(Reader.GetOrdinal("Desc3Y"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc3W")) Then
                m_Desc3W = Reader.GetValue(Reader.GetOrdinal("Desc3W"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc3H")) Then
                m_Desc3H = Reader.GetValue(Reader.GetOrdinal("Desc3H"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc4X")) Then
                m_Desc4X = Reader.GetValue(Reader.GetOrdinal("Desc4X"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc4Y")) Then
                m_Desc4Y = Reader.GetValue(Reader.GetOrdinal("Desc4Y"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc4W")) Then
                m_Desc4W = Reader.GetValue(Reader.GetOrdinal("Desc4W"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc4H")) Then
                m_Desc4H = Reader.GetValue(Reader.GetOrdinal("Desc4H"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc5X")) Then
                m_Desc5X = Reader.GetValue(Reader.GetOrdinal("Desc5X"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc5Y")) Then
                m_Desc5Y = Reader.GetValue(Reader.GetOrdinal("Desc5Y"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc5W")) Then
                m_Desc5W = Reader.GetValue(Reader.GetOrdinal("Desc5W"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc5H")) Then
                m_Desc5H = Reader.GetValue(Reader.GetOrdinal("Desc5H"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc6X")) Then
                m_Desc6X = Reader.GetValue(Reader.GetOrdinal("Desc6X"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc6Y")) Then
                m_Desc6Y = Reader.GetValue(Reader.GetOrdinal("Desc6Y"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc6W")) Then
                m_Desc6W = Reader.GetValue(Reader.GetOrdinal("Desc6W"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc6H")) Then
                m_Desc6H = Reader.GetValue(Reader.GetOrdinal("Desc6H"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc7X")) Then
                m_Desc7X = Reader.GetValue(Reader.GetOrdinal("Desc7X"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc7Y")) Then
                m_Desc7Y = Reader.GetValue(Reader.GetOrdinal("Desc7Y"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc7W")) Then
                m_Desc7W = Reader.GetValue(Reader.GetOrdinal("Desc7W"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Desc7H")) Then
                m_Desc7H = Reader.GetValue(Reader.GetOrdinal("Desc7H"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BBottomX")) Then
                m_BBottomX = Reader.GetValue(Reader.GetOrdinal("BBottomX"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BBottomY")) Then
                m_BBottomY = Reader.GetValue(Reader.GetOrdinal("BBottomY"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BTopX")) Then
                m_BTopX = Reader.GetValue(Reader.GetOrdinal("BTopX"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BTopY")) Then
                m_BTopY = Reader.GetValue(Reader.GetOrdinal("BTopY"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DateX")) Then
                m_DateX = Reader.GetValue(Reader.GetOrdinal("DateX"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DateY")) Then
                m_DateY = Reader.GetValue(Reader.GetOrdinal("DateY"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DateW")) Then
                m_DateW = Reader.GetValue(Reader.GetOrdinal("DateW"))
            End If
            ' A numeric DateH column is accepted as well, so an int value of 25 loads as the text
            ' "25".
            If Not Reader.IsDBNull(Reader.GetOrdinal("DateH")) Then
                ' DateH is read into a String field, so the column's value is converted to
                ' text when loaded.
                m_DateH = Reader.GetValue(Reader.GetOrdinal("DateH"))
            End If
        Catch E As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException when a column is missing from the
            ' result set. The reader is closed before rethrowing, so a failed load never
            ' leaves it open. On success the reader is left open for the caller.
            Reader.Close()
            ' The message joins E.Message with Table, which the constructors set to
            ' "ChequePrintTemplate". Any column removed from the query or the table surfaces
            ' here as an ApplicationException, not as the original exception type.
            Throw New ApplicationException("The Field " & E.Message & " does not exist in table " & Table)
        Catch E As Exception
            ' Conversion errors and any other failure also close the reader before the
            ' exception is passed on.
            Reader.Close()
            ' The reader is already closed when this exception leaves, so a caller that catches it
            ' cannot read further rows from the same reader.
            Throw E
        End Try
    End Sub
#End Region

#Region "Public Methods"

    ' Set a bunch of properties in one call passed as a hashtable with names as keys
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' Marks each named column as changed and queues its value, without touching the loaded
        ' fields.
        Dim PropertyName As String
        ' Hashtable enumeration order is not the order in which entries were added. If the loop
        ' fails partway, which entries were already staged cannot be predicted from how the caller
        ' filled the table. Values are also staged as given, with no conversion: a "FontSize"
        ' entry holding the String "12" is staged as that String, while the FontSize setter takes
        ' only a Double.
        Try
            ' Entries are written straight into DirtyFields and AssignmentParams, bypassing
            ' the property setters. So there is no IsAffected check and no ExpressionParams
            ' check, and the m_ fields stay unchanged. A getter called afterwards still
            ' returns the old value even though the new one is queued for saving. Names are
            ' not checked against the properties of this class.
            For Each PropertyName In PropertyTable.Keys
                ' The DirtyFields key drops any spaces in the name, so "Font Size" is recorded as
                ' "FontSize", like its parameter below, "@param_FontSize".
                DirtyFields(Replace(PropertyName.ToString(), " ", "")) = Replace(PropertyName.ToString(), " ", "")
                ' Spaces are stripped to form the parameter name, so it matches the "@param_"
                ' + column form the setters use. Hashtable keys are Object. A key that is not
                ' a String fails the conversion to PropertyName and throws
                ' InvalidCastException. An empty table changes nothing.
                AssignmentParams("@param_" & Replace(PropertyName.ToString(), " ", "")) = PropertyTable(PropertyName)
            Next
        Catch E As Exception
            ' Any failure while queuing is passed on unchanged. Entries already written to
            ' DirtyFields and AssignmentParams before the failure stay in place.
            Throw E
        End Try
    End Sub
    'gets a bunch of properties in one call passed as a hashtable with names as keys
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' Reads many properties in one call. On success every key of PropertyTable maps to the
        ' current value of the property with that name, spaces removed.
        Dim iProperty As System.Reflection.PropertyInfo
        ' The lookup uses the object's runtime type, so properties added by a derived class
        ' are found as well.
        Dim t As Type = Me.GetType
        Dim PropertyName As String
        ' LocalTable holds only the copied keys for enumeration and is dropped when the method
        ' returns.
        Dim LocalTable As New Hashtable

        ' Keys are copied into LocalTable first because the loop below writes back into
        ' PropertyTable. Assigning a value to a Hashtable while enumerating its Keys makes the
        ' enumerator throw InvalidOperationException on the next step. Only the keys matter
        ' for the lookup. The values the caller passed in are overwritten.
        Try
            ' PropertyTable is ByRef, but the method only replaces entries in the table it was
            ' given and never assigns a new one, so the caller's variable still refers to the same
            ' table afterward. A Nothing table makes the Keys access throw NullReferenceException.
            ' An empty table returns with nothing read.
            For Each PropertyName In PropertyTable.Keys
                ' The values are copied along with the keys but are never read again. Only
                ' LocalTable.Keys is used by the loop below.
                LocalTable.Add(PropertyName, PropertyTable(PropertyName))
            Next
            ' Enumerating the copy leaves PropertyTable free to change inside the loop. The
            ' copy has no duplicate keys because it was filled from another Hashtable.
            For Each PropertyName In LocalTable.Keys
                ' Spaces are removed only for the lookup, and the result is written back under
                ' the caller's original key. For example, the key "Font Size" is read from the
                ' FontSize property and stored in PropertyTable("Font Size"). Type.GetProperty
                ' matches names case-sensitively by default, so "fontsize" is not found.
                ' Me.GetType is the runtime type, so properties declared on a derived class
                ' can be read as well.
                iProperty = t.GetProperty(Replace(PropertyName, " ", ""))
                ' GetProperty with only a name searches public instance and static properties,
                ' including those inherited from the base class. A key naming a public base-class
                ' property is therefore read too, while private fields such as m_BankId are not
                ' found.
                If Not iProperty Is Nothing Then
                    ' The read goes through the public getter, so it throws while IsAffected
                    ' is True. Reflection wraps that exception in a TargetInvocationException,
                    ' so callers see the wrapper, not NoCurrentChequePrintTemplateException
                    ' directly.
                    PropertyTable(PropertyName) = iProperty.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop here. Entries processed before it have
                    ' already been replaced with property values, so the caller's table can
                    ' come back partly updated. The message always names ChequePrintTemplate,
                    ' even when Me is a derived type.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type ChequePrintTemplate", Replace(PropertyName, " ", ""), "ChequePrintTemplate")
                End If
            Next
        Catch E As Exception
            ' Failures reach the caller with their original type, so a missing name arrives as
            ' PropertyNotFoundException.
            Throw E
        End Try
    End Sub

#End Region

End Class
