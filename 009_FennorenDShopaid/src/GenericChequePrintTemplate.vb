' Keeps the column values of one row as private fields for a wrapper whose Table is
' "ChequePrintTemplate", and records edits to them in collections inherited from
' Fennoren.GenericWrapper. SetFieldValuesToFieldMembers fills the fields from the current
' IDataReader row and copies only non-null columns. Each getter returns its field. Each setter
' stores the value, adds the property name to DirtyFields and puts the value in AssignmentParams
' under "@param_<Name>". Getters and setters both throw while the inherited IsAffected flag is
' True, and a setter also refuses when ExpressionParams already holds its key. SetProperties
' records many assignments at once from a Hashtable, and GetProperties fills a Hashtable by
' reading properties through reflection.
#Region "Imports"


Imports Fennoren

#End Region

''' <summary>
''' Because the class is MustInherit and both constructors are Protected, only derived types create
''' instances; Serializable lets the runtime's serializers include the private m_ fields below.
''' </summary>
<Serializable()>   _
Public MustInherit Class GenericChequePrintTemplate
  Inherits Fennoren.GenericWrapper

#Region "Class Member Declarations"

''' <summary>
''' Backing store for TemplateId. Like every m_ field it starts at its type default (0 for Integer
''' and Double, Nothing for String) and keeps that value whenever the matching column comes back
''' DBNull.
''' </summary>
Private m_TemplateId As Integer
''' <summary>
''' String fields are assigned straight from the reader's Object value, so a column of another type
''' is turned into its text form by VB's implicit conversion instead of being rejected.
''' </summary>
Private m_TempName As String
Private m_BankId As Integer
''' <summary>
''' First of several X, Y, W, H groups. The four members of a group are loaded, set and flagged on
''' their own, so nothing in this class keeps them consistent with each other or with PaperW and
''' PaperH.
''' </summary>
Private m_Payee1X As Double
Private m_Payee1Y As Double
Private m_Payee1W As Double
Private m_Payee1H As Double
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
''' The AcPayOnly, PayableAtPar, NotAbove and AuthSign groups have only X and Y, so they never put a
''' width or height key into DirtyFields or AssignmentParams.
''' </summary>
Private m_AcPayOnlyX As Double
Private m_AcPayOnlyY As Double
Private m_PayableAtParX As Double
Private m_PayableAtParY As Double
Private m_NotAboveX As Double
Private m_NotAboveY As Double
Private m_AuthSignX As Double
Private m_AuthSignY As Double
Private m_StrikeX As Double
Private m_StrikeY As Double
Private m_StrikeW As Double
Private m_StrikeH As Double
Private m_BottomX As Double
Private m_BottomY As Double
''' <summary>
''' Orientation, FontName and FontStyle are free text; neither the setters nor the load step compare
''' them against any list of allowed values.
''' </summary>
Private m_Orientation As String
Private m_FontName As String
''' <summary>
''' FontSize is the one Double among the font fields; a stored 10 loads as 10.0.
''' </summary>
Private m_FontSize As Double
Private m_FontStyle As String
''' <summary>
''' ImgPath is kept only as text, and nothing in this class opens, resolves or checks the path.
''' </summary>
Private m_ImgPath As String
Private m_PaperH As Double
Private m_PaperW As Double
''' <summary>
''' Desc0 through Desc7 repeat the X, Y, W, H pattern once per index, and each field maps to a
''' column named Desc&lt;n&gt;X, Desc&lt;n&gt;Y, Desc&lt;n&gt;W or Desc&lt;n&gt;H.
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
''' <summary>
''' BBottom and BTop are X and Y pairs kept apart from BottomX and BottomY above, each with its own
''' column and parameter key.
''' </summary>
Private m_BBottomX As Double
Private m_BBottomY As Double
Private m_BTopX As Double
Private m_BTopY As Double
''' <summary>
''' DateX, DateY and DateW are Double while DateH is String, so DateH's property, its copy from the
''' reader and its AssignmentParams entry all carry text.
''' </summary>
Private m_DateX As Double
Private m_DateY As Double
Private m_DateW As Double
Private m_DateH As String
#End Region

#Region "Class Property Declarations"

''' <summary>
''' Every property in this region follows the same pattern: both accessors check IsAffected, and the
''' setter writes the field, DirtyFields and AssignmentParams in that order. The name appears as a
''' literal five times (the ExpressionParams key, the exception argument, the DirtyFields key and
''' value, the AssignmentParams key) and once more as the reader column, so a rename has to change
''' every copy together.
''' </summary>
Public Property TemplateId() As Integer
  Get
    ' While IsAffected is True the getter throws NoCurrentChequePrintTemplateException instead of
    ' returning the field, so no value, not even the key, can be read in that state.
    If Not Me.IsAffected Then
      Return m_TemplateId
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Integer)
    
    ' IsAffected is checked before anything else, so in that state the setter throws and the
    ' field, DirtyFields and AssignmentParams all stay as they were.
    If Not Me.IsAffected Then
      ' A parameter already present in ExpressionParams blocks a plain assignment to the same
      ' column. ExpressionFoundException is raised before the field changes, so one property never
      ' holds both an expression and a literal value.
      If ExpressionParams.ContainsKey("@param_TemplateId") Then
        Throw New ExpressionFoundException("TemplateId")
      End If
      'Assign to member variable
    m_TemplateId = Value

      ' DirtyFields is indexed by the property name and gets that same name as its value, so
      ' setting the property twice reuses one key instead of adding a second entry.
      Me.DirtyFields("TemplateId") = "TemplateId"
      ' For example, TemplateId = 7 leaves m_TemplateId = 7, DirtyFields("TemplateId") =
      ' "TemplateId" and AssignmentParams("@param_TemplateId") = 7. The value queued here is the
      ' one just stored in the field.
      Me.AssignmentParams("@param_TemplateId") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

''' <summary>
''' Nothing and empty strings pass straight through. The setter stores and forwards Value with no
''' trimming, length check or null check.
''' </summary>
Public Property TempName() As String
  Get
    If Not Me.IsAffected Then
      Return m_TempName
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As String)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_TempName") Then
        Throw New ExpressionFoundException("TempName")
      End If
      'Assign to member variable
    m_TempName = Value

      Me.DirtyFields("TempName") = "TempName"
      Me.AssignmentParams("@param_TempName") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

''' <summary>
''' With Option Strict Off, a caller passing 2.5 gets 2, because VB's Integer conversion rounds
''' halves to the even neighbour before the setter runs. Nothing here looks the number up anywhere.
''' </summary>
Public Property BankId() As Integer
  Get
    If Not Me.IsAffected Then
      Return m_BankId
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Integer)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_BankId") Then
        Throw New ExpressionFoundException("BankId")
      End If
      'Assign to member variable
    m_BankId = Value

      Me.DirtyFields("BankId") = "BankId"
      Me.AssignmentParams("@param_BankId") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Payee1X() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Payee1X
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Payee1X") Then
        Throw New ExpressionFoundException("Payee1X")
      End If
      'Assign to member variable
    m_Payee1X = Value

      Me.DirtyFields("Payee1X") = "Payee1X"
      Me.AssignmentParams("@param_Payee1X") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Payee1Y() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Payee1Y
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Payee1Y") Then
        Throw New ExpressionFoundException("Payee1Y")
      End If
      'Assign to member variable
    m_Payee1Y = Value

      Me.DirtyFields("Payee1Y") = "Payee1Y"
      Me.AssignmentParams("@param_Payee1Y") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

''' <summary>
''' A W value is independent of its X. Setting Payee1W alone marks only "Payee1W" dirty, and Payee1X
''' keeps whatever it held.
''' </summary>
Public Property Payee1W() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Payee1W
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Payee1W") Then
        Throw New ExpressionFoundException("Payee1W")
      End If
      'Assign to member variable
    m_Payee1W = Value

      Me.DirtyFields("Payee1W") = "Payee1W"
      Me.AssignmentParams("@param_Payee1W") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Payee1H() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Payee1H
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Payee1H") Then
        Throw New ExpressionFoundException("Payee1H")
      End If
      'Assign to member variable
    m_Payee1H = Value

      Me.DirtyFields("Payee1H") = "Payee1H"
      Me.AssignmentParams("@param_Payee1H") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Payee2X() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Payee2X
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Payee2X") Then
        Throw New ExpressionFoundException("Payee2X")
      End If
      'Assign to member variable
    m_Payee2X = Value

      Me.DirtyFields("Payee2X") = "Payee2X"
      Me.AssignmentParams("@param_Payee2X") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Payee2Y() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Payee2Y
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Payee2Y") Then
        Throw New ExpressionFoundException("Payee2Y")
      End If
      'Assign to member variable
    m_Payee2Y = Value

      Me.DirtyFields("Payee2Y") = "Payee2Y"
      Me.AssignmentParams("@param_Payee2Y") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Payee2W() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Payee2W
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Payee2W") Then
        Throw New ExpressionFoundException("Payee2W")
      End If
      'Assign to member variable
    m_Payee2W = Value

      Me.DirtyFields("Payee2W") = "Payee2W"
      Me.AssignmentParams("@param_Payee2W") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Payee2H() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Payee2H
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Payee2H") Then
        Throw New ExpressionFoundException("Payee2H")
      End If
      'Assign to member variable
    m_Payee2H = Value

      Me.DirtyFields("Payee2H") = "Payee2H"
      Me.AssignmentParams("@param_Payee2H") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

''' <summary>
''' The AmtWord1 and AmtWord2 groups use separate keys, so an ExpressionFoundException for AmtWord1X
''' does not stop assignments to the other AmtWord properties.
''' </summary>
Public Property AmtWord1X() As Double
  Get
    If Not Me.IsAffected Then
      Return m_AmtWord1X
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_AmtWord1X") Then
        Throw New ExpressionFoundException("AmtWord1X")
      End If
      'Assign to member variable
    m_AmtWord1X = Value

      Me.DirtyFields("AmtWord1X") = "AmtWord1X"
      Me.AssignmentParams("@param_AmtWord1X") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property AmtWord1Y() As Double
  Get
    If Not Me.IsAffected Then
      Return m_AmtWord1Y
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_AmtWord1Y") Then
        Throw New ExpressionFoundException("AmtWord1Y")
      End If
      'Assign to member variable
    m_AmtWord1Y = Value

      Me.DirtyFields("AmtWord1Y") = "AmtWord1Y"
      Me.AssignmentParams("@param_AmtWord1Y") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property AmtWord1W() As Double
  Get
    If Not Me.IsAffected Then
      Return m_AmtWord1W
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_AmtWord1W") Then
        Throw New ExpressionFoundException("AmtWord1W")
      End If
      'Assign to member variable
    m_AmtWord1W = Value

      Me.DirtyFields("AmtWord1W") = "AmtWord1W"
      Me.AssignmentParams("@param_AmtWord1W") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property AmtWord1H() As Double
  Get
    If Not Me.IsAffected Then
      Return m_AmtWord1H
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_AmtWord1H") Then
        Throw New ExpressionFoundException("AmtWord1H")
      End If
      'Assign to member variable
    m_AmtWord1H = Value

      Me.DirtyFields("AmtWord1H") = "AmtWord1H"
      Me.AssignmentParams("@param_AmtWord1H") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property AmtWord2X() As Double
  Get
    If Not Me.IsAffected Then
      Return m_AmtWord2X
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_AmtWord2X") Then
        Throw New ExpressionFoundException("AmtWord2X")
      End If
      'Assign to member variable
    m_AmtWord2X = Value

      Me.DirtyFields("AmtWord2X") = "AmtWord2X"
      Me.AssignmentParams("@param_AmtWord2X") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property AmtWord2Y() As Double
  Get
    If Not Me.IsAffected Then
      Return m_AmtWord2Y
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_AmtWord2Y") Then
        Throw New ExpressionFoundException("AmtWord2Y")
      End If
      'Assign to member variable
    m_AmtWord2Y = Value

      Me.DirtyFields("AmtWord2Y") = "AmtWord2Y"
      Me.AssignmentParams("@param_AmtWord2Y") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property AmtWord2W() As Double
  Get
    If Not Me.IsAffected Then
      Return m_AmtWord2W
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_AmtWord2W") Then
        Throw New ExpressionFoundException("AmtWord2W")
      End If
      'Assign to member variable
    m_AmtWord2W = Value

      Me.DirtyFields("AmtWord2W") = "AmtWord2W"
      Me.AssignmentParams("@param_AmtWord2W") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property AmtWord2H() As Double
  Get
    If Not Me.IsAffected Then
      Return m_AmtWord2H
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_AmtWord2H") Then
        Throw New ExpressionFoundException("AmtWord2H")
      End If
      'Assign to member variable
    m_AmtWord2H = Value

      Me.DirtyFields("AmtWord2H") = "AmtWord2H"
      Me.AssignmentParams("@param_AmtWord2H") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property AmtX() As Double
  Get
    If Not Me.IsAffected Then
      Return m_AmtX
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_AmtX") Then
        Throw New ExpressionFoundException("AmtX")
      End If
      'Assign to member variable
    m_AmtX = Value

      Me.DirtyFields("AmtX") = "AmtX"
      Me.AssignmentParams("@param_AmtX") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property AmtY() As Double
  Get
    If Not Me.IsAffected Then
      Return m_AmtY
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_AmtY") Then
        Throw New ExpressionFoundException("AmtY")
      End If
      'Assign to member variable
    m_AmtY = Value

      Me.DirtyFields("AmtY") = "AmtY"
      Me.AssignmentParams("@param_AmtY") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property AmtW() As Double
  Get
    If Not Me.IsAffected Then
      Return m_AmtW
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_AmtW") Then
        Throw New ExpressionFoundException("AmtW")
      End If
      'Assign to member variable
    m_AmtW = Value

      Me.DirtyFields("AmtW") = "AmtW"
      Me.AssignmentParams("@param_AmtW") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property AmtH() As Double
  Get
    If Not Me.IsAffected Then
      Return m_AmtH
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_AmtH") Then
        Throw New ExpressionFoundException("AmtH")
      End If
      'Assign to member variable
    m_AmtH = Value

      Me.DirtyFields("AmtH") = "AmtH"
      Me.AssignmentParams("@param_AmtH") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

''' <summary>
''' With no W or H partner, this pair adds at most two entries to DirtyFields: "AcPayOnlyX" and
''' "AcPayOnlyY".
''' </summary>
Public Property AcPayOnlyX() As Double
  Get
    If Not Me.IsAffected Then
      Return m_AcPayOnlyX
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_AcPayOnlyX") Then
        Throw New ExpressionFoundException("AcPayOnlyX")
      End If
      'Assign to member variable
    m_AcPayOnlyX = Value

      Me.DirtyFields("AcPayOnlyX") = "AcPayOnlyX"
      Me.AssignmentParams("@param_AcPayOnlyX") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property AcPayOnlyY() As Double
  Get
    If Not Me.IsAffected Then
      Return m_AcPayOnlyY
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_AcPayOnlyY") Then
        Throw New ExpressionFoundException("AcPayOnlyY")
      End If
      'Assign to member variable
    m_AcPayOnlyY = Value

      Me.DirtyFields("AcPayOnlyY") = "AcPayOnlyY"
      Me.AssignmentParams("@param_AcPayOnlyY") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

''' <summary>
''' On a newly constructed object, before any load or assignment, the getter returns 0.0 (the Double
''' default) rather than an error.
''' </summary>
Public Property PayableAtParX() As Double
  Get
    If Not Me.IsAffected Then
      Return m_PayableAtParX
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_PayableAtParX") Then
        Throw New ExpressionFoundException("PayableAtParX")
      End If
      'Assign to member variable
    m_PayableAtParX = Value

      Me.DirtyFields("PayableAtParX") = "PayableAtParX"
      Me.AssignmentParams("@param_PayableAtParX") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property PayableAtParY() As Double
  Get
    If Not Me.IsAffected Then
      Return m_PayableAtParY
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_PayableAtParY") Then
        Throw New ExpressionFoundException("PayableAtParY")
      End If
      'Assign to member variable
    m_PayableAtParY = Value

      Me.DirtyFields("PayableAtParY") = "PayableAtParY"
      Me.AssignmentParams("@param_PayableAtParY") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

''' <summary>
''' The getter reports only m_NotAboveX. A value passed to SetProperties under "NotAboveX" does not
''' show up here, because SetProperties writes no m_ field.
''' </summary>
Public Property NotAboveX() As Double
  Get
    If Not Me.IsAffected Then
      Return m_NotAboveX
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_NotAboveX") Then
        Throw New ExpressionFoundException("NotAboveX")
      End If
      'Assign to member variable
    m_NotAboveX = Value

      Me.DirtyFields("NotAboveX") = "NotAboveX"
      Me.AssignmentParams("@param_NotAboveX") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property NotAboveY() As Double
  Get
    If Not Me.IsAffected Then
      Return m_NotAboveY
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_NotAboveY") Then
        Throw New ExpressionFoundException("NotAboveY")
      End If
      'Assign to member variable
    m_NotAboveY = Value

      Me.DirtyFields("NotAboveY") = "NotAboveY"
      Me.AssignmentParams("@param_NotAboveY") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property AuthSignX() As Double
  Get
    If Not Me.IsAffected Then
      Return m_AuthSignX
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_AuthSignX") Then
        Throw New ExpressionFoundException("AuthSignX")
      End If
      'Assign to member variable
    m_AuthSignX = Value

      Me.DirtyFields("AuthSignX") = "AuthSignX"
      Me.AssignmentParams("@param_AuthSignX") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property AuthSignY() As Double
  Get
    If Not Me.IsAffected Then
      Return m_AuthSignY
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_AuthSignY") Then
        Throw New ExpressionFoundException("AuthSignY")
      End If
      'Assign to member variable
    m_AuthSignY = Value

      Me.DirtyFields("AuthSignY") = "AuthSignY"
      Me.AssignmentParams("@param_AuthSignY") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

''' <summary>
''' Strike has a full four-value group. Setting only StrikeX marks just that column, and StrikeY,
''' StrikeW and StrikeH stay out of DirtyFields and AssignmentParams.
''' </summary>
Public Property StrikeX() As Double
  Get
    If Not Me.IsAffected Then
      Return m_StrikeX
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_StrikeX") Then
        Throw New ExpressionFoundException("StrikeX")
      End If
      'Assign to member variable
    m_StrikeX = Value

      Me.DirtyFields("StrikeX") = "StrikeX"
      Me.AssignmentParams("@param_StrikeX") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property StrikeY() As Double
  Get
    If Not Me.IsAffected Then
      Return m_StrikeY
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_StrikeY") Then
        Throw New ExpressionFoundException("StrikeY")
      End If
      'Assign to member variable
    m_StrikeY = Value

      Me.DirtyFields("StrikeY") = "StrikeY"
      Me.AssignmentParams("@param_StrikeY") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property StrikeW() As Double
  Get
    If Not Me.IsAffected Then
      Return m_StrikeW
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_StrikeW") Then
        Throw New ExpressionFoundException("StrikeW")
      End If
      'Assign to member variable
    m_StrikeW = Value

      Me.DirtyFields("StrikeW") = "StrikeW"
      Me.AssignmentParams("@param_StrikeW") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property StrikeH() As Double
  Get
    If Not Me.IsAffected Then
      Return m_StrikeH
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_StrikeH") Then
        Throw New ExpressionFoundException("StrikeH")
      End If
      'Assign to member variable
    m_StrikeH = Value

      Me.DirtyFields("StrikeH") = "StrikeH"
      Me.AssignmentParams("@param_StrikeH") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

''' <summary>
''' BottomX and BottomY are a pair with no link in code to BBottomX and BBottomY further down; the
''' names differ by one letter but map to different columns and keys.
''' </summary>
Public Property BottomX() As Double
  Get
    If Not Me.IsAffected Then
      Return m_BottomX
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_BottomX") Then
        Throw New ExpressionFoundException("BottomX")
      End If
      'Assign to member variable
    m_BottomX = Value

      Me.DirtyFields("BottomX") = "BottomX"
      Me.AssignmentParams("@param_BottomX") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property BottomY() As Double
  Get
    If Not Me.IsAffected Then
      Return m_BottomY
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_BottomY") Then
        Throw New ExpressionFoundException("BottomY")
      End If
      'Assign to member variable
    m_BottomY = Value

      Me.DirtyFields("BottomY") = "BottomY"
      Me.AssignmentParams("@param_BottomY") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Orientation() As String
  Get
    If Not Me.IsAffected Then
      Return m_Orientation
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As String)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Orientation") Then
        Throw New ExpressionFoundException("Orientation")
      End If
      'Assign to member variable
    m_Orientation = Value

      Me.DirtyFields("Orientation") = "Orientation"
      Me.AssignmentParams("@param_Orientation") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

''' <summary>
''' The font name is stored as given, with no check against installed fonts or a list of names.
''' </summary>
Public Property FontName() As String
  Get
    If Not Me.IsAffected Then
      Return m_FontName
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As String)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_FontName") Then
        Throw New ExpressionFoundException("FontName")
      End If
      'Assign to member variable
    m_FontName = Value

      Me.DirtyFields("FontName") = "FontName"
      Me.AssignmentParams("@param_FontName") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

''' <summary>
''' This class enforces no lower or upper bound, so a FontSize of 0 or -4 is stored and queued
''' unchanged.
''' </summary>
Public Property FontSize() As Double
  Get
    If Not Me.IsAffected Then
      Return m_FontSize
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_FontSize") Then
        Throw New ExpressionFoundException("FontSize")
      End If
      'Assign to member variable
    m_FontSize = Value

      Me.DirtyFields("FontSize") = "FontSize"
      Me.AssignmentParams("@param_FontSize") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

''' <summary>
''' FontStyle stays a string and is not converted to any enumeration here; the text is forwarded
''' exactly as assigned.
''' </summary>
Public Property FontStyle() As String
  Get
    If Not Me.IsAffected Then
      Return m_FontStyle
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As String)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_FontStyle") Then
        Throw New ExpressionFoundException("FontStyle")
      End If
      'Assign to member variable
    m_FontStyle = Value

      Me.DirtyFields("FontStyle") = "FontStyle"
      Me.AssignmentParams("@param_FontStyle") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property ImgPath() As String
  Get
    If Not Me.IsAffected Then
      Return m_ImgPath
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As String)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_ImgPath") Then
        Throw New ExpressionFoundException("ImgPath")
      End If
      'Assign to member variable
    m_ImgPath = Value

      Me.DirtyFields("ImgPath") = "ImgPath"
      Me.AssignmentParams("@param_ImgPath") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

''' <summary>
''' PaperH and PaperW are independent Double properties. This class never compares any X or Y value
''' against them, so a value beyond either one is stored without complaint.
''' </summary>
Public Property PaperH() As Double
  Get
    If Not Me.IsAffected Then
      Return m_PaperH
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_PaperH") Then
        Throw New ExpressionFoundException("PaperH")
      End If
      'Assign to member variable
    m_PaperH = Value

      Me.DirtyFields("PaperH") = "PaperH"
      Me.AssignmentParams("@param_PaperH") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property PaperW() As Double
  Get
    If Not Me.IsAffected Then
      Return m_PaperW
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_PaperW") Then
        Throw New ExpressionFoundException("PaperW")
      End If
      'Assign to member variable
    m_PaperW = Value

      Me.DirtyFields("PaperW") = "PaperW"
      Me.AssignmentParams("@param_PaperW") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc0X() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc0X
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc0X") Then
        Throw New ExpressionFoundException("Desc0X")
      End If
      'Assign to member variable
    m_Desc0X = Value

      Me.DirtyFields("Desc0X") = "Desc0X"
      Me.AssignmentParams("@param_Desc0X") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc0Y() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc0Y
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc0Y") Then
        Throw New ExpressionFoundException("Desc0Y")
      End If
      'Assign to member variable
    m_Desc0Y = Value

      Me.DirtyFields("Desc0Y") = "Desc0Y"
      Me.AssignmentParams("@param_Desc0Y") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc0W() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc0W
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc0W") Then
        Throw New ExpressionFoundException("Desc0W")
      End If
      'Assign to member variable
    m_Desc0W = Value

      Me.DirtyFields("Desc0W") = "Desc0W"
      Me.AssignmentParams("@param_Desc0W") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc0H() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc0H
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc0H") Then
        Throw New ExpressionFoundException("Desc0H")
      End If
      'Assign to member variable
    m_Desc0H = Value

      Me.DirtyFields("Desc0H") = "Desc0H"
      Me.AssignmentParams("@param_Desc0H") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

''' <summary>
''' Desc1 has its own four keys. Setting Desc1X does not touch Desc0X, even when both are given the
''' same number.
''' </summary>
Public Property Desc1X() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc1X
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc1X") Then
        Throw New ExpressionFoundException("Desc1X")
      End If
      'Assign to member variable
    m_Desc1X = Value

      Me.DirtyFields("Desc1X") = "Desc1X"
      Me.AssignmentParams("@param_Desc1X") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc1Y() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc1Y
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc1Y") Then
        Throw New ExpressionFoundException("Desc1Y")
      End If
      'Assign to member variable
    m_Desc1Y = Value

      Me.DirtyFields("Desc1Y") = "Desc1Y"
      Me.AssignmentParams("@param_Desc1Y") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc1W() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc1W
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc1W") Then
        Throw New ExpressionFoundException("Desc1W")
      End If
      'Assign to member variable
    m_Desc1W = Value

      Me.DirtyFields("Desc1W") = "Desc1W"
      Me.AssignmentParams("@param_Desc1W") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc1H() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc1H
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc1H") Then
        Throw New ExpressionFoundException("Desc1H")
      End If
      'Assign to member variable
    m_Desc1H = Value

      Me.DirtyFields("Desc1H") = "Desc1H"
      Me.AssignmentParams("@param_Desc1H") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc2X() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc2X
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc2X") Then
        Throw New ExpressionFoundException("Desc2X")
      End If
      'Assign to member variable
    m_Desc2X = Value

      Me.DirtyFields("Desc2X") = "Desc2X"
      Me.AssignmentParams("@param_Desc2X") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc2Y() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc2Y
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc2Y") Then
        Throw New ExpressionFoundException("Desc2Y")
      End If
      'Assign to member variable
    m_Desc2Y = Value

      Me.DirtyFields("Desc2Y") = "Desc2Y"
      Me.AssignmentParams("@param_Desc2Y") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc2W() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc2W
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc2W") Then
        Throw New ExpressionFoundException("Desc2W")
      End If
      'Assign to member variable
    m_Desc2W = Value

      Me.DirtyFields("Desc2W") = "Desc2W"
      Me.AssignmentParams("@param_Desc2W") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc2H() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc2H
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc2H") Then
        Throw New ExpressionFoundException("Desc2H")
      End If
      'Assign to member variable
    m_Desc2H = Value

      Me.DirtyFields("Desc2H") = "Desc2H"
      Me.AssignmentParams("@param_Desc2H") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc3X() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc3X
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc3X") Then
        Throw New ExpressionFoundException("Desc3X")
      End If
      'Assign to member variable
    m_Desc3X = Value

      Me.DirtyFields("Desc3X") = "Desc3X"
      Me.AssignmentParams("@param_Desc3X") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc3Y() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc3Y
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc3Y") Then
        Throw New ExpressionFoundException("Desc3Y")
      End If
      'Assign to member variable
    m_Desc3Y = Value

      Me.DirtyFields("Desc3Y") = "Desc3Y"
      Me.AssignmentParams("@param_Desc3Y") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc3W() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc3W
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc3W") Then
        Throw New ExpressionFoundException("Desc3W")
      End If
      'Assign to member variable
    m_Desc3W = Value

      Me.DirtyFields("Desc3W") = "Desc3W"
      Me.AssignmentParams("@param_Desc3W") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc3H() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc3H
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc3H") Then
        Throw New ExpressionFoundException("Desc3H")
      End If
      'Assign to member variable
    m_Desc3H = Value

      Me.DirtyFields("Desc3H") = "Desc3H"
      Me.AssignmentParams("@param_Desc3H") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc4X() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc4X
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc4X") Then
        Throw New ExpressionFoundException("Desc4X")
      End If
      'Assign to member variable
    m_Desc4X = Value

      Me.DirtyFields("Desc4X") = "Desc4X"
      Me.AssignmentParams("@param_Desc4X") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc4Y() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc4Y
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc4Y") Then
        Throw New ExpressionFoundException("Desc4Y")
      End If
      'Assign to member variable
    m_Desc4Y = Value

      Me.DirtyFields("Desc4Y") = "Desc4Y"
      Me.AssignmentParams("@param_Desc4Y") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc4W() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc4W
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc4W") Then
        Throw New ExpressionFoundException("Desc4W")
      End If
      'Assign to member variable
    m_Desc4W = Value

      Me.DirtyFields("Desc4W") = "Desc4W"
      Me.AssignmentParams("@param_Desc4W") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc4H() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc4H
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc4H") Then
        Throw New ExpressionFoundException("Desc4H")
      End If
      'Assign to member variable
    m_Desc4H = Value

      Me.DirtyFields("Desc4H") = "Desc4H"
      Me.AssignmentParams("@param_Desc4H") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc5X() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc5X
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc5X") Then
        Throw New ExpressionFoundException("Desc5X")
      End If
      'Assign to member variable
    m_Desc5X = Value

      Me.DirtyFields("Desc5X") = "Desc5X"
      Me.AssignmentParams("@param_Desc5X") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc5Y() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc5Y
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc5Y") Then
        Throw New ExpressionFoundException("Desc5Y")
      End If
      'Assign to member variable
    m_Desc5Y = Value

      Me.DirtyFields("Desc5Y") = "Desc5Y"
      Me.AssignmentParams("@param_Desc5Y") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc5W() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc5W
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc5W") Then
        Throw New ExpressionFoundException("Desc5W")
      End If
      'Assign to member variable
    m_Desc5W = Value

      Me.DirtyFields("Desc5W") = "Desc5W"
      Me.AssignmentParams("@param_Desc5W") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc5H() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc5H
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc5H") Then
        Throw New ExpressionFoundException("Desc5H")
      End If
      'Assign to member variable
    m_Desc5H = Value

      Me.DirtyFields("Desc5H") = "Desc5H"
      Me.AssignmentParams("@param_Desc5H") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc6X() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc6X
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc6X") Then
        Throw New ExpressionFoundException("Desc6X")
      End If
      'Assign to member variable
    m_Desc6X = Value

      Me.DirtyFields("Desc6X") = "Desc6X"
      Me.AssignmentParams("@param_Desc6X") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc6Y() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc6Y
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc6Y") Then
        Throw New ExpressionFoundException("Desc6Y")
      End If
      'Assign to member variable
    m_Desc6Y = Value

      Me.DirtyFields("Desc6Y") = "Desc6Y"
      Me.AssignmentParams("@param_Desc6Y") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc6W() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc6W
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc6W") Then
        Throw New ExpressionFoundException("Desc6W")
      End If
      'Assign to member variable
    m_Desc6W = Value

      Me.DirtyFields("Desc6W") = "Desc6W"
      Me.AssignmentParams("@param_Desc6W") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc6H() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc6H
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc6H") Then
        Throw New ExpressionFoundException("Desc6H")
      End If
      'Assign to member variable
    m_Desc6H = Value

      Me.DirtyFields("Desc6H") = "Desc6H"
      Me.AssignmentParams("@param_Desc6H") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

''' <summary>
''' Desc7 is the last Desc group. A further group would need a field, a guarded property and a
''' reader block for each of its four names, all spelled like the columns.
''' </summary>
Public Property Desc7X() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc7X
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc7X") Then
        Throw New ExpressionFoundException("Desc7X")
      End If
      'Assign to member variable
    m_Desc7X = Value

      Me.DirtyFields("Desc7X") = "Desc7X"
      Me.AssignmentParams("@param_Desc7X") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc7Y() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc7Y
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc7Y") Then
        Throw New ExpressionFoundException("Desc7Y")
      End If
      'Assign to member variable
    m_Desc7Y = Value

      Me.DirtyFields("Desc7Y") = "Desc7Y"
      Me.AssignmentParams("@param_Desc7Y") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc7W() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc7W
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc7W") Then
        Throw New ExpressionFoundException("Desc7W")
      End If
      'Assign to member variable
    m_Desc7W = Value

      Me.DirtyFields("Desc7W") = "Desc7W"
      Me.AssignmentParams("@param_Desc7W") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property Desc7H() As Double
  Get
    If Not Me.IsAffected Then
      Return m_Desc7H
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_Desc7H") Then
        Throw New ExpressionFoundException("Desc7H")
      End If
      'Assign to member variable
    m_Desc7H = Value

      Me.DirtyFields("Desc7H") = "Desc7H"
      Me.AssignmentParams("@param_Desc7H") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property BBottomX() As Double
  Get
    If Not Me.IsAffected Then
      Return m_BBottomX
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_BBottomX") Then
        Throw New ExpressionFoundException("BBottomX")
      End If
      'Assign to member variable
    m_BBottomX = Value

      Me.DirtyFields("BBottomX") = "BBottomX"
      Me.AssignmentParams("@param_BBottomX") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property BBottomY() As Double
  Get
    If Not Me.IsAffected Then
      Return m_BBottomY
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_BBottomY") Then
        Throw New ExpressionFoundException("BBottomY")
      End If
      'Assign to member variable
    m_BBottomY = Value

      Me.DirtyFields("BBottomY") = "BBottomY"
      Me.AssignmentParams("@param_BBottomY") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

''' <summary>
''' BTopX and BTopY hold X and Y only and follow the same guard and dirty-tracking steps as every
''' other Double property.
''' </summary>
Public Property BTopX() As Double
  Get
    If Not Me.IsAffected Then
      Return m_BTopX
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_BTopX") Then
        Throw New ExpressionFoundException("BTopX")
      End If
      'Assign to member variable
    m_BTopX = Value

      Me.DirtyFields("BTopX") = "BTopX"
      Me.AssignmentParams("@param_BTopX") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property BTopY() As Double
  Get
    If Not Me.IsAffected Then
      Return m_BTopY
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_BTopY") Then
        Throw New ExpressionFoundException("BTopY")
      End If
      'Assign to member variable
    m_BTopY = Value

      Me.DirtyFields("BTopY") = "BTopY"
      Me.AssignmentParams("@param_BTopY") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

''' <summary>
''' DateX, DateY and DateW use the Double pattern, so a stored 15 reads back as 15.0.
''' </summary>
Public Property DateX() As Double
  Get
    If Not Me.IsAffected Then
      Return m_DateX
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_DateX") Then
        Throw New ExpressionFoundException("DateX")
      End If
      'Assign to member variable
    m_DateX = Value

      Me.DirtyFields("DateX") = "DateX"
      Me.AssignmentParams("@param_DateX") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property DateY() As Double
  Get
    If Not Me.IsAffected Then
      Return m_DateY
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_DateY") Then
        Throw New ExpressionFoundException("DateY")
      End If
      'Assign to member variable
    m_DateY = Value

      Me.DirtyFields("DateY") = "DateY"
      Me.AssignmentParams("@param_DateY") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

Public Property DateW() As Double
  Get
    If Not Me.IsAffected Then
      Return m_DateW
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As Double)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_DateW") Then
        Throw New ExpressionFoundException("DateW")
      End If
      'Assign to member variable
    m_DateW = Value

      Me.DirtyFields("DateW") = "DateW"
      Me.AssignmentParams("@param_DateW") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

''' <summary>
''' The value is a String. A caller writing DateH = 5 with Option Strict Off stores the text "5",
''' and AssignmentParams receives that string rather than a number.
''' </summary>
Public Property DateH() As String
  Get
    If Not Me.IsAffected Then
      Return m_DateH
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If
  End Get
  Set(ByVal Value As String)
    
    If Not Me.IsAffected Then
      If ExpressionParams.ContainsKey("@param_DateH") Then
        Throw New ExpressionFoundException("DateH")
      End If
      'Assign to member variable
    m_DateH = Value

      Me.DirtyFields("DateH") = "DateH"
      Me.AssignmentParams("@param_DateH") = Value
    
    Else
      Throw New NoCurrentChequePrintTemplateException
    End If

  End Set
End Property

#End Region

#Region "Class Method Declarations"

  ''' <summary>
  ''' Passes the connection and optional transaction to GenericWrapper, then sets the table name. VB
  ''' requires MyBase.New to come first in a constructor, so Table is assigned only after the base
  ''' constructor has returned.
  ''' </summary>
  Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

  MyBase.New(Connection, Transaction)
        ' The table name is fixed at this point, so a derived class that needs another value has
        ' to assign Table again after calling this constructor.
        Table = "ChequePrintTemplate"

End Sub

''' <summary>
''' Also passes a Condition string and an IsLockRequired flag (default False) to the base
''' constructor. Condition is not inspected or changed here, and Transaction still defaults to
''' Nothing.
''' </summary>
Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

  MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Same table name as the other constructor, again set after the base call has run.
        Table = "ChequePrintTemplate"

End Sub

' *** New methods to reduce calls to the Reader ***
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

    ' Copies the current row of Reader into the m_ fields one column at a time, bypassing the
    ' property setters. DirtyFields, AssignmentParams, ExpressionParams and IsAffected are neither
    ' checked nor changed, so freshly loaded values carry no pending assignments. Reader must
    ' already be on a row from an earlier Read; only that row is read and the reader is never
    ' advanced.
    Try

  ' Each block looks its column up by name. GetOrdinal throws IndexOutOfRangeException when the
  ' result set lacks the column, so the first missing name stops the load and leaves the fields
  ' copied before it in place.
  If Not Reader.IsDBNull(Reader.GetOrdinal("TemplateId")) Then

    ' GetValue returns Object and the assignment relies on VB's implicit conversion. A TemplateId
    ' of 42 becomes Integer 42; a value that cannot convert raises InvalidCastException and stops
    ' the copy at this column.
    m_TemplateId = Reader.GetValue(Reader.GetOrdinal("TemplateId"))

  End If

  ' A DBNull TempName is skipped, not converted, so the field keeps its earlier value: Nothing on
  ' a new object, or the previous row's name on a reused one.
  If Not Reader.IsDBNull(Reader.GetOrdinal("TempName")) Then

    m_TempName = Reader.GetValue(Reader.GetOrdinal("TempName"))

  End If

  ' For an Integer field, a decimal column value such as 3.7 is rounded to 4 by the conversion
  ' rather than rejected.
  If Not Reader.IsDBNull(Reader.GetOrdinal("BankId")) Then

    m_BankId = Reader.GetValue(Reader.GetOrdinal("BankId"))

  End If

  ' For Double columns, an integer value of 45 loads as 45.0, and a DBNull leaves the field at its
  ' earlier value, which is 0.0 on a new object.
  If Not Reader.IsDBNull(Reader.GetOrdinal("Payee1X")) Then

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

  ' The two-value groups load the same way. Each column is independent, so a null AcPayOnlyY next
  ' to a filled AcPayOnlyX changes X and leaves Y at its old value.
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

  ' Strings are copied as stored, with no trimming, so trailing spaces from a fixed-width column
  ' stay in m_Orientation.
  If Not Reader.IsDBNull(Reader.GetOrdinal("Orientation")) Then

    m_Orientation = Reader.GetValue(Reader.GetOrdinal("Orientation"))

  End If

  If Not Reader.IsDBNull(Reader.GetOrdinal("FontName")) Then

    m_FontName = Reader.GetValue(Reader.GetOrdinal("FontName"))

  End If

  ' FontSize is the only numeric column among the font values and converts to Double like the
  ' coordinate columns.
  If Not Reader.IsDBNull(Reader.GetOrdinal("FontSize")) Then

    m_FontSize = Reader.GetValue(Reader.GetOrdinal("FontSize"))

  End If

  If Not Reader.IsDBNull(Reader.GetOrdinal("FontStyle")) Then

    m_FontStyle = Reader.GetValue(Reader.GetOrdinal("FontStyle"))

  End If

  If Not Reader.IsDBNull(Reader.GetOrdinal("ImgPath")) Then

    m_ImgPath = Reader.GetValue(Reader.GetOrdinal("ImgPath"))

  End If

  ' PaperH is read before PaperW, but the order has no effect because each block writes only its
  ' own field.
  If Not Reader.IsDBNull(Reader.GetOrdinal("PaperH")) Then

    m_PaperH = Reader.GetValue(Reader.GetOrdinal("PaperH"))

  End If

  If Not Reader.IsDBNull(Reader.GetOrdinal("PaperW")) Then

    m_PaperW = Reader.GetValue(Reader.GetOrdinal("PaperW"))

  End If

  ' The Desc0 to Desc7 blocks run in index order, four columns each. The order matters only for
  ' which fields are already overwritten if a later column is missing or fails to convert.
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

  ' BBottom and BTop load after the Desc groups; a DBNull in either leaves that field at its prior
  ' value.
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

  ' DateH goes into a String field, so a numeric value of 30 in the column becomes the text "30".
  If Not Reader.IsDBNull(Reader.GetOrdinal("DateH")) Then

    m_DateH = Reader.GetValue(Reader.GetOrdinal("DateH"))

  End If


    Catch ex As Exception

  ' Any failure above (a missing column, a cast error or a closed reader) goes back to the caller
  ' with no cleanup, and the fields assigned before it keep their new values.
  Throw ex

End Try

End Sub

''' <summary>
''' Records a batch of assignments from a Hashtable of name/value pairs. Unlike the setters, it
''' checks neither IsAffected nor ExpressionParams and writes no m_ field, so getters keep returning
''' their earlier values while the new ones wait in AssignmentParams. Keys are not checked against
''' the property names.
''' </summary>
Public Sub SetProperties(ByVal PropertyTable As Hashtable)

Dim Key As String


Try

  ' Hashtable enumeration order is unspecified, but each key writes only its own two entries, so
  ' the order does not change the result; an empty table changes nothing.
  For Each Key In PropertyTable.Keys

    ' The key is stored exactly as given, spaces included; the "" & Key & "" concatenation yields
    ' the same text as a String.
    DirtyFields(Key) = "" & Key & ""
    ' Only the parameter name has its spaces removed. A key "Payee 1X" with value 30 gives
    ' DirtyFields("Payee 1X") = "Payee 1X" but AssignmentParams("@param_Payee1X") = 30, so the two
    ' collections hold differently spelled names for one column.
    AssignmentParams("@param_" & [Replace](Key.ToString, " ", "")) = PropertyTable(Key)

  Next

Catch ex As Exception

  ' Errors from either collection reach the caller, and entries written for earlier keys remain.
  Throw ex

End Try

End Sub

''' <summary>
''' Fills PropertyTable in place. For each key, the property with that name (spaces removed) is read
''' through reflection and its value replaces the entry. A key that names no property raises
''' PropertyNotFoundException.
''' </summary>
Public Sub GetProperties(ByRef PropertyTable As Hashtable)

Dim Key As String
Dim PropertyInfo As System.Reflection.PropertyInfo
    Dim GenericChequePrintTemplateType As System.Type
    ' Properties is a snapshot of the caller's keys and values. The second loop walks this
    ' snapshot because writing PropertyTable(Key) while enumerating PropertyTable.Keys would make
    ' the Hashtable enumerator throw InvalidOperationException.
    Dim Properties As New Hashtable


Try

  ' GetType returns the runtime type, so a key can name a property declared on a derived class as
  ' well as one declared here.
  GenericChequePrintTemplateType = Me.GetType

  For Each Key In PropertyTable.Keys

    ' Add cannot meet a duplicate here, because the source is itself a Hashtable with unique keys.
    Properties.Add(Key, PropertyTable(Key))

  Next

  For Each Key In Properties.Keys

            ' The lookup uses the exact name with spaces removed and is case-sensitive: "Payee 1X"
            ' finds Payee1X, but "payee1x" finds nothing. Only public properties are searched by
            ' this overload.
            PropertyInfo = GenericChequePrintTemplateType.GetProperty([Replace](Key, " ", ""))
    If Not PropertyInfo Is Nothing Then

      ' GetValue runs the property getter, so the IsAffected guard still applies. An exception
      ' thrown there reaches the caller wrapped in TargetInvocationException, after earlier keys
      ' have already been overwritten.
      PropertyTable(Key) = PropertyInfo.GetValue(Me, Nothing)

    Else

      ' The message and the second argument use the name without spaces, and the type label is the
      ' literal "ChequePrintTemplate" even when Me is a derived type. Because Hashtable order is
      ' unspecified, which other keys were filled before this throw cannot be predicted.
      Throw New PropertyNotFoundException("Property Not Found : " & _
                                           [Replace](Key, " ", "") & _
                                           " in type ChequePrintTemplate", _
                                           [Replace](Key, " ", ""), _
                                           "ChequePrintTemplate")

    End If

  Next

Catch ex As Exception

  ' Rethrows the caught exception, so PropertyNotFoundException and reflection errors reach the
  ' caller with their original type.
  Throw ex

End Try

End Sub


#End Region


End Class
