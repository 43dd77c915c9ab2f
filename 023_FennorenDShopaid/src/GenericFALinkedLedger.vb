<Serializable()> Public MustInherit Class GenericFALinkedLedger
Inherits GenericWrapper

''' <summary>
''' Backing fields are written by three paths: the typed setters, SetFieldValuesToFieldMembers and
''' SetProperties through reflection. Until one of these runs, each field keeps its type's default
''' value (0, Nothing, False or the default DateTime).
''' </summary>
Private m_ID As Decimal
''' <summary>
''' Byte, so only 0 to 255 can be held here; a reader value outside that range makes CByte throw
''' while loading.
''' </summary>
Private m_LinkID As Byte
Private m_LedgerId As String
Private m_SubID As Byte
''' <summary>
''' SetProperties finds these fields by building the name "m_" plus the key with spaces removed.
''' Renaming a field therefore silently stops SetProperties from updating it, while AssignmentParams
''' still receives the value.
''' </summary>
Private m_LedgerName As String
Private m_GroupId As Integer
Private m_Hierarchy As String
Private m_TPB As String
''' <summary>
''' The balance fields and the monthly pairs below are stored independently; nothing in this class
''' computes one from another.
''' </summary>
Private m_OpeningBalance As Double
''' <summary>
''' Twelve month pairs follow, JanCr/JanDb through DecCr/DecDb. Each pair is handled in the same way
''' as every other column; no month is treated specially.
''' </summary>
Private m_JanCr As Double
Private m_JanDb As Double
Private m_FebCr As Double
Private m_FebDb As Double
Private m_MarCr As Double
Private m_MarDb As Double
Private m_AprCr As Double
Private m_AprDb As Double
Private m_MayCr As Double
Private m_MayDb As Double
Private m_JunCr As Double
Private m_JunDb As Double
Private m_JulCr As Double
Private m_JulDb As Double
Private m_AugCr As Double
Private m_AugDb As Double
Private m_SepCr As Double
Private m_SepDb As Double
Private m_OctCr As Double
Private m_OctDb As Double
Private m_NovCr As Double
Private m_NovDb As Double
Private m_DecCr As Double
Private m_DecDb As Double
''' <summary>
''' YearlyCr and YearlyDb are plain stored values, not sums of the month fields; see the YearlyCr
''' property.
''' </summary>
Private m_YearlyCr As Double
Private m_YearlyDb As Double
Private m_IsActive As Boolean
Private m_CreatedByUser As String
''' <summary>
''' Only the setters or a load change the audit fields; no setter stamps CreationDate or
''' ModifiedDate.
''' </summary>
Private m_CreationDate As DateTime
Private m_ModifiedByUser As String
Private m_ModifiedDate As DateTime
Private m_ClosingBalance As Double
''' <summary>
''' The two financial dates are never compared with each other, so a start date after the end date
''' is accepted.
''' </summary>
Private m_FinancialStartDate As DateTime
Private m_FinancialEndDate As DateTime


''' <summary>
''' Every property in this class follows this pattern. The getter returns the field unless
''' IsAffected is True, in which case it throws NoCurrentFALinkedLedgerException. The setter runs
''' the same IsAffected check, then the ExpressionParams check, and only then stores the value and
''' records it for the update.
''' </summary>
Public Property ID() As Decimal
   Get
      ' This guard also applies to reads, so code that calls GetProperties while IsAffected is
      ' True fails on the first key it reads.
      If Not IsAffected Then
         Return m_ID
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Decimal)
      If Not IsAffected Then
         ' The column is rejected when ExpressionParams already has its parameter key. Because
         ' this check comes before the field assignment, a rejected value leaves m_ID, DirtyFields
         ' and AssignmentParams exactly as they were.
         If ExpressionParams.ContainsKey("@param_ID") Then
            Throw New ExpressionFoundException("ID")
         End If
         ' Field, DirtyFields and AssignmentParams are updated together, so the getter returns the
         ' value that will be sent. There is no comparison with the old value, so assigning the
         ' current value still marks the column dirty.
         m_ID = Value
         ' DirtyFields is keyed by column name, so a second assignment overwrites the entry
         ' instead of adding a duplicate; AssignmentParams keeps only the latest value.
         DirtyFields("ID") = "ID"
         AssignmentParams("@param_ID") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

''' <summary>
''' A Byte parameter means the caller must already have a value from 0 to 255. For example, 300
''' fails in the caller's conversion and never reaches this setter.
''' </summary>
Public Property LinkID() As Byte
   Get
      If Not IsAffected Then
         Return m_LinkID
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Byte)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_LinkID") Then
            Throw New ExpressionFoundException("LinkID")
         End If
         m_LinkID = Value
         DirtyFields("LinkID") = "LinkID"
         AssignmentParams("@param_LinkID") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

''' <summary>
''' A String column accepts Nothing; that is stored and passed to AssignmentParams unchanged, with
''' no check for empty or blank text.
''' </summary>
Public Property LedgerId() As String
   Get
      If Not IsAffected Then
         Return m_LedgerId
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As String)
      ' Because both checks run before the assignment, an exception from either check leaves the
      ' previous LedgerId readable.
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_LedgerId") Then
            Throw New ExpressionFoundException("LedgerId")
         End If
         m_LedgerId = Value
         DirtyFields("LedgerId") = "LedgerId"
         AssignmentParams("@param_LedgerId") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

''' <summary>
''' Same Byte range rule as LinkID: only 0 to 255.
''' </summary>
Public Property SubID() As Byte
   Get
      If Not IsAffected Then
         Return m_SubID
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Byte)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_SubID") Then
            Throw New ExpressionFoundException("SubID")
         End If
         m_SubID = Value
         DirtyFields("SubID") = "SubID"
         AssignmentParams("@param_SubID") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property LedgerName() As String
   Get
      If Not IsAffected Then
         Return m_LedgerName
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As String)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_LedgerName") Then
            Throw New ExpressionFoundException("LedgerName")
         End If
         m_LedgerName = Value
         DirtyFields("LedgerName") = "LedgerName"
         AssignmentParams("@param_LedgerName") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

''' <summary>
''' Integer column. When it is loaded, CInt rounds a fractional database value to the nearest even
''' integer; for example, 2.5 becomes 2.
''' </summary>
Public Property GroupId() As Integer
   Get
      If Not IsAffected Then
         Return m_GroupId
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Integer)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_GroupId") Then
            Throw New ExpressionFoundException("GroupId")
         End If
         m_GroupId = Value
         DirtyFields("GroupId") = "GroupId"
         AssignmentParams("@param_GroupId") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

''' <summary>
''' Stored as given, with no parsing or validation of the text.
''' </summary>
Public Property Hierarchy() As String
   Get
      If Not IsAffected Then
         Return m_Hierarchy
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As String)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_Hierarchy") Then
            Throw New ExpressionFoundException("Hierarchy")
         End If
         m_Hierarchy = Value
         DirtyFields("Hierarchy") = "Hierarchy"
         AssignmentParams("@param_Hierarchy") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

''' <summary>
''' Handled exactly like the other String columns; its value is not interpreted here.
''' </summary>
Public Property TPB() As String
   Get
      If Not IsAffected Then
         Return m_TPB
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As String)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_TPB") Then
            Throw New ExpressionFoundException("TPB")
         End If
         m_TPB = Value
         DirtyFields("TPB") = "TPB"
         AssignmentParams("@param_TPB") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

''' <summary>
''' Setting OpeningBalance does not adjust ClosingBalance or any month value; each must be assigned
''' on its own if they should agree.
''' </summary>
Public Property OpeningBalance() As Double
   Get
      If Not IsAffected Then
         Return m_OpeningBalance
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_OpeningBalance") Then
            Throw New ExpressionFoundException("OpeningBalance")
         End If
         m_OpeningBalance = Value
         DirtyFields("OpeningBalance") = "OpeningBalance"
         AssignmentParams("@param_OpeningBalance") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property JanCr() As Double
   Get
      If Not IsAffected Then
         Return m_JanCr
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_JanCr") Then
            Throw New ExpressionFoundException("JanCr")
         End If
         m_JanCr = Value
         DirtyFields("JanCr") = "JanCr"
         AssignmentParams("@param_JanCr") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

''' <summary>
''' The Db half of each month pair is independent of the Cr half; setting one leaves the other
''' untouched.
''' </summary>
Public Property JanDb() As Double
   Get
      If Not IsAffected Then
         Return m_JanDb
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_JanDb") Then
            Throw New ExpressionFoundException("JanDb")
         End If
         m_JanDb = Value
         DirtyFields("JanDb") = "JanDb"
         AssignmentParams("@param_JanDb") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property FebCr() As Double
   Get
      If Not IsAffected Then
         Return m_FebCr
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_FebCr") Then
            Throw New ExpressionFoundException("FebCr")
         End If
         m_FebCr = Value
         DirtyFields("FebCr") = "FebCr"
         AssignmentParams("@param_FebCr") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property FebDb() As Double
   Get
      If Not IsAffected Then
         Return m_FebDb
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_FebDb") Then
            Throw New ExpressionFoundException("FebDb")
         End If
         m_FebDb = Value
         DirtyFields("FebDb") = "FebDb"
         AssignmentParams("@param_FebDb") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property MarCr() As Double
   Get
      If Not IsAffected Then
         Return m_MarCr
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_MarCr") Then
            Throw New ExpressionFoundException("MarCr")
         End If
         m_MarCr = Value
         DirtyFields("MarCr") = "MarCr"
         AssignmentParams("@param_MarCr") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property MarDb() As Double
   Get
      If Not IsAffected Then
         Return m_MarDb
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_MarDb") Then
            Throw New ExpressionFoundException("MarDb")
         End If
         m_MarDb = Value
         DirtyFields("MarDb") = "MarDb"
         AssignmentParams("@param_MarDb") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property AprCr() As Double
   Get
      If Not IsAffected Then
         Return m_AprCr
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_AprCr") Then
            Throw New ExpressionFoundException("AprCr")
         End If
         m_AprCr = Value
         DirtyFields("AprCr") = "AprCr"
         AssignmentParams("@param_AprCr") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property AprDb() As Double
   Get
      If Not IsAffected Then
         Return m_AprDb
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_AprDb") Then
            Throw New ExpressionFoundException("AprDb")
         End If
         m_AprDb = Value
         DirtyFields("AprDb") = "AprDb"
         AssignmentParams("@param_AprDb") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property MayCr() As Double
   Get
      If Not IsAffected Then
         Return m_MayCr
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_MayCr") Then
            Throw New ExpressionFoundException("MayCr")
         End If
         m_MayCr = Value
         DirtyFields("MayCr") = "MayCr"
         AssignmentParams("@param_MayCr") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property MayDb() As Double
   Get
      If Not IsAffected Then
         Return m_MayDb
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_MayDb") Then
            Throw New ExpressionFoundException("MayDb")
         End If
         m_MayDb = Value
         DirtyFields("MayDb") = "MayDb"
         AssignmentParams("@param_MayDb") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property JunCr() As Double
   Get
      If Not IsAffected Then
         Return m_JunCr
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_JunCr") Then
            Throw New ExpressionFoundException("JunCr")
         End If
         m_JunCr = Value
         DirtyFields("JunCr") = "JunCr"
         AssignmentParams("@param_JunCr") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property JunDb() As Double
   Get
      If Not IsAffected Then
         Return m_JunDb
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_JunDb") Then
            Throw New ExpressionFoundException("JunDb")
         End If
         m_JunDb = Value
         DirtyFields("JunDb") = "JunDb"
         AssignmentParams("@param_JunDb") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property JulCr() As Double
   Get
      If Not IsAffected Then
         Return m_JulCr
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_JulCr") Then
            Throw New ExpressionFoundException("JulCr")
         End If
         m_JulCr = Value
         DirtyFields("JulCr") = "JulCr"
         AssignmentParams("@param_JulCr") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property JulDb() As Double
   Get
      If Not IsAffected Then
         Return m_JulDb
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_JulDb") Then
            Throw New ExpressionFoundException("JulDb")
         End If
         m_JulDb = Value
         DirtyFields("JulDb") = "JulDb"
         AssignmentParams("@param_JulDb") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property AugCr() As Double
   Get
      If Not IsAffected Then
         Return m_AugCr
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_AugCr") Then
            Throw New ExpressionFoundException("AugCr")
         End If
         m_AugCr = Value
         DirtyFields("AugCr") = "AugCr"
         AssignmentParams("@param_AugCr") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property AugDb() As Double
   Get
      If Not IsAffected Then
         Return m_AugDb
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_AugDb") Then
            Throw New ExpressionFoundException("AugDb")
         End If
         m_AugDb = Value
         DirtyFields("AugDb") = "AugDb"
         AssignmentParams("@param_AugDb") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

''' <summary>
''' The column name in ExpressionFoundException is the property name, which the caller can use to
''' find the conflicting expression.
''' </summary>
Public Property SepCr() As Double
   Get
      If Not IsAffected Then
         Return m_SepCr
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_SepCr") Then
            Throw New ExpressionFoundException("SepCr")
         End If
         m_SepCr = Value
         DirtyFields("SepCr") = "SepCr"
         AssignmentParams("@param_SepCr") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property SepDb() As Double
   Get
      If Not IsAffected Then
         Return m_SepDb
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_SepDb") Then
            Throw New ExpressionFoundException("SepDb")
         End If
         m_SepDb = Value
         DirtyFields("SepDb") = "SepDb"
         AssignmentParams("@param_SepDb") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property OctCr() As Double
   Get
      If Not IsAffected Then
         Return m_OctCr
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_OctCr") Then
            Throw New ExpressionFoundException("OctCr")
         End If
         m_OctCr = Value
         DirtyFields("OctCr") = "OctCr"
         AssignmentParams("@param_OctCr") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property OctDb() As Double
   Get
      If Not IsAffected Then
         Return m_OctDb
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_OctDb") Then
            Throw New ExpressionFoundException("OctDb")
         End If
         m_OctDb = Value
         DirtyFields("OctDb") = "OctDb"
         AssignmentParams("@param_OctDb") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property NovCr() As Double
   Get
      If Not IsAffected Then
         Return m_NovCr
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_NovCr") Then
            Throw New ExpressionFoundException("NovCr")
         End If
         m_NovCr = Value
         DirtyFields("NovCr") = "NovCr"
         AssignmentParams("@param_NovCr") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property NovDb() As Double
   Get
      If Not IsAffected Then
         Return m_NovDb
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_NovDb") Then
            Throw New ExpressionFoundException("NovDb")
         End If
         m_NovDb = Value
         DirtyFields("NovDb") = "NovDb"
         AssignmentParams("@param_NovDb") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property DecCr() As Double
   Get
      If Not IsAffected Then
         Return m_DecCr
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_DecCr") Then
            Throw New ExpressionFoundException("DecCr")
         End If
         m_DecCr = Value
         DirtyFields("DecCr") = "DecCr"
         AssignmentParams("@param_DecCr") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property DecDb() As Double
   Get
      If Not IsAffected Then
         Return m_DecDb
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_DecDb") Then
            Throw New ExpressionFoundException("DecDb")
         End If
         m_DecDb = Value
         DirtyFields("DecDb") = "DecDb"
         AssignmentParams("@param_DecDb") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

''' <summary>
''' Not derived from the months. For example, setting JanCr to 10 and FebCr to 5 leaves YearlyCr at
''' whatever it was loaded or set to.
''' </summary>
Public Property YearlyCr() As Double
   Get
      If Not IsAffected Then
         Return m_YearlyCr
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_YearlyCr") Then
            Throw New ExpressionFoundException("YearlyCr")
         End If
         m_YearlyCr = Value
         DirtyFields("YearlyCr") = "YearlyCr"
         AssignmentParams("@param_YearlyCr") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property YearlyDb() As Double
   Get
      If Not IsAffected Then
         Return m_YearlyDb
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_YearlyDb") Then
            Throw New ExpressionFoundException("YearlyDb")
         End If
         m_YearlyDb = Value
         DirtyFields("YearlyDb") = "YearlyDb"
         AssignmentParams("@param_YearlyDb") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

''' <summary>
''' When loaded, CBool turns any nonzero numeric column value into True.
''' </summary>
Public Property IsActive() As Boolean
   Get
      If Not IsAffected Then
         Return m_IsActive
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Boolean)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_IsActive") Then
            Throw New ExpressionFoundException("IsActive")
         End If
         m_IsActive = Value
         DirtyFields("IsActive") = "IsActive"
         AssignmentParams("@param_IsActive") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

''' <summary>
''' There is no automatic user stamping; the caller must set this and ModifiedByUser explicitly.
''' </summary>
Public Property CreatedByUser() As String
   Get
      If Not IsAffected Then
         Return m_CreatedByUser
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As String)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_CreatedByUser") Then
            Throw New ExpressionFoundException("CreatedByUser")
         End If
         m_CreatedByUser = Value
         DirtyFields("CreatedByUser") = "CreatedByUser"
         AssignmentParams("@param_CreatedByUser") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

''' <summary>
''' Fields that were never loaded or set still hold the default DateTime, and that value is returned
''' by this getter.
''' </summary>
Public Property CreationDate() As DateTime
   Get
      If Not IsAffected Then
         Return m_CreationDate
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As DateTime)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_CreationDate") Then
            Throw New ExpressionFoundException("CreationDate")
         End If
         m_CreationDate = Value
         DirtyFields("CreationDate") = "CreationDate"
         AssignmentParams("@param_CreationDate") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property ModifiedByUser() As String
   Get
      If Not IsAffected Then
         Return m_ModifiedByUser
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As String)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_ModifiedByUser") Then
            Throw New ExpressionFoundException("ModifiedByUser")
         End If
         m_ModifiedByUser = Value
         DirtyFields("ModifiedByUser") = "ModifiedByUser"
         AssignmentParams("@param_ModifiedByUser") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

''' <summary>
''' Not updated by other setters; a change to any other column does not touch ModifiedDate unless
''' the caller assigns it.
''' </summary>
Public Property ModifiedDate() As DateTime
   Get
      If Not IsAffected Then
         Return m_ModifiedDate
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As DateTime)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
            Throw New ExpressionFoundException("ModifiedDate")
         End If
         m_ModifiedDate = Value
         DirtyFields("ModifiedDate") = "ModifiedDate"
         AssignmentParams("@param_ModifiedDate") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

''' <summary>
''' A stored value; it is not computed from OpeningBalance and the month pairs.
''' </summary>
Public Property ClosingBalance() As Double
   Get
      If Not IsAffected Then
         Return m_ClosingBalance
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As Double)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_ClosingBalance") Then
            Throw New ExpressionFoundException("ClosingBalance")
         End If
         m_ClosingBalance = Value
         DirtyFields("ClosingBalance") = "ClosingBalance"
         AssignmentParams("@param_ClosingBalance") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

''' <summary>
''' No check against FinancialEndDate is made here or in FinancialEndDate's setter.
''' </summary>
Public Property FinancialStartDate() As DateTime
   Get
      If Not IsAffected Then
         Return m_FinancialStartDate
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As DateTime)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_FinancialStartDate") Then
            Throw New ExpressionFoundException("FinancialStartDate")
         End If
         m_FinancialStartDate = Value
         DirtyFields("FinancialStartDate") = "FinancialStartDate"
         AssignmentParams("@param_FinancialStartDate") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

Public Property FinancialEndDate() As DateTime
   Get
      If Not IsAffected Then
         Return m_FinancialEndDate
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Get
   Set(ByVal Value As DateTime)
      If Not IsAffected Then
         If ExpressionParams.ContainsKey("@param_FinancialEndDate") Then
            Throw New ExpressionFoundException("FinancialEndDate")
         End If
         m_FinancialEndDate = Value
         DirtyFields("FinancialEndDate") = "FinancialEndDate"
         AssignmentParams("@param_FinancialEndDate") = Value
      Else
         Throw New NoCurrentFALinkedLedgerException
      End If
   End Set
End Property

''' <summary>
''' Constructor for a record that is not read at construction. The Transaction parameter defaults to
''' Nothing and is passed on unchanged.
''' </summary>
Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

   MyBase.New(Connection, Transaction)
   ' Assigned after the base constructor returns, so the base constructor runs before the table
   ' name is set. The same name later appears in the missing-column error from
   ' SetFieldValuesToFieldMembers.
   MyClass.Table = "FALinkedLedgers"

End Sub

''' <summary>
''' Constructor that passes a Condition and a lock flag through to the base class; IsLockRequired
''' defaults to False.
''' </summary>
Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

   MyBase.New(Condition, Connection, Transaction, IsLockRequired)
   ' As in the other constructor, the table name is set only after the base call completes.
   MyClass.Table = "FALinkedLedgers"

End Sub

''' <summary>
''' Copies the reader's current row into the backing fields by column name; the reader must already
''' be positioned on a row. The fields are written directly, not through the setters, so loading
''' neither marks columns dirty nor adds assignment parameters. On success the reader stays open and
''' is left to the caller.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

   Try
      
      ' A NULL column is skipped rather than reset, so the field keeps its previous value. On a
      ' reused instance, a NULL after a non-null load leaves the old value in place.
      If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
         ' CDec accepts any numeric column type that converts to Decimal; a value that cannot
         ' convert throws and reaches the general Catch below.
         m_ID = CDec(Reader.GetValue(Reader.GetOrdinal("ID")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("LinkID")) Then
         ' CByte throws OverflowException for a value outside 0 to 255; for example, 256 stops the
         ' load at this column.
         m_LinkID = CByte(Reader.GetValue(Reader.GetOrdinal("LinkID")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("LedgerId")) Then
         ' Earlier columns are already assigned when a later column fails, so a failed load can
         ' leave the fields partly updated.
         m_LedgerId = CStr(Reader.GetValue(Reader.GetOrdinal("LedgerId")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("SubID")) Then
         m_SubID = CByte(Reader.GetValue(Reader.GetOrdinal("SubID")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("LedgerName")) Then
         m_LedgerName = CStr(Reader.GetValue(Reader.GetOrdinal("LedgerName")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("GroupId")) Then
         ' CInt rounds to even; for example, 3.5 becomes 4 and 2.5 becomes 2.
         m_GroupId = CInt(Reader.GetValue(Reader.GetOrdinal("GroupId")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("Hierarchy")) Then
         m_Hierarchy = CStr(Reader.GetValue(Reader.GetOrdinal("Hierarchy")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("TPB")) Then
         m_TPB = CStr(Reader.GetValue(Reader.GetOrdinal("TPB")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("OpeningBalance")) Then
         ' CDbl converts a Decimal or other numeric column to Double, so very precise decimal
         ' amounts may lose digits.
         m_OpeningBalance = CDbl(Reader.GetValue(Reader.GetOrdinal("OpeningBalance")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("JanCr")) Then
         m_JanCr = CDbl(Reader.GetValue(Reader.GetOrdinal("JanCr")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("JanDb")) Then
         m_JanDb = CDbl(Reader.GetValue(Reader.GetOrdinal("JanDb")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("FebCr")) Then
         m_FebCr = CDbl(Reader.GetValue(Reader.GetOrdinal("FebCr")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("FebDb")) Then
         m_FebDb = CDbl(Reader.GetValue(Reader.GetOrdinal("FebDb")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("MarCr")) Then
         m_MarCr = CDbl(Reader.GetValue(Reader.GetOrdinal("MarCr")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("MarDb")) Then
         m_MarDb = CDbl(Reader.GetValue(Reader.GetOrdinal("MarDb")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("AprCr")) Then
         m_AprCr = CDbl(Reader.GetValue(Reader.GetOrdinal("AprCr")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("AprDb")) Then
         m_AprDb = CDbl(Reader.GetValue(Reader.GetOrdinal("AprDb")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("MayCr")) Then
         m_MayCr = CDbl(Reader.GetValue(Reader.GetOrdinal("MayCr")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("MayDb")) Then
         m_MayDb = CDbl(Reader.GetValue(Reader.GetOrdinal("MayDb")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("JunCr")) Then
         m_JunCr = CDbl(Reader.GetValue(Reader.GetOrdinal("JunCr")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("JunDb")) Then
         m_JunDb = CDbl(Reader.GetValue(Reader.GetOrdinal("JunDb")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("JulCr")) Then
         m_JulCr = CDbl(Reader.GetValue(Reader.GetOrdinal("JulCr")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("JulDb")) Then
         m_JulDb = CDbl(Reader.GetValue(Reader.GetOrdinal("JulDb")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("AugCr")) Then
         m_AugCr = CDbl(Reader.GetValue(Reader.GetOrdinal("AugCr")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("AugDb")) Then
         m_AugDb = CDbl(Reader.GetValue(Reader.GetOrdinal("AugDb")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("SepCr")) Then
         m_SepCr = CDbl(Reader.GetValue(Reader.GetOrdinal("SepCr")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("SepDb")) Then
         m_SepDb = CDbl(Reader.GetValue(Reader.GetOrdinal("SepDb")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("OctCr")) Then
         m_OctCr = CDbl(Reader.GetValue(Reader.GetOrdinal("OctCr")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("OctDb")) Then
         m_OctDb = CDbl(Reader.GetValue(Reader.GetOrdinal("OctDb")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("NovCr")) Then
         m_NovCr = CDbl(Reader.GetValue(Reader.GetOrdinal("NovCr")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("NovDb")) Then
         m_NovDb = CDbl(Reader.GetValue(Reader.GetOrdinal("NovDb")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("DecCr")) Then
         m_DecCr = CDbl(Reader.GetValue(Reader.GetOrdinal("DecCr")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("DecDb")) Then
         m_DecDb = CDbl(Reader.GetValue(Reader.GetOrdinal("DecDb")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("YearlyCr")) Then
         m_YearlyCr = CDbl(Reader.GetValue(Reader.GetOrdinal("YearlyCr")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("YearlyDb")) Then
         m_YearlyDb = CDbl(Reader.GetValue(Reader.GetOrdinal("YearlyDb")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
         ' CBool accepts numeric and Boolean values, and the strings "True" and "False".
         m_IsActive = CBool(Reader.GetValue(Reader.GetOrdinal("IsActive")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) Then
         m_CreatedByUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedByUser")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
         ' CDate requires a date value or a string it can parse; anything else throws and ends the
         ' load.
         m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then
         m_ModifiedByUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
         m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("ClosingBalance")) Then
         m_ClosingBalance = CDbl(Reader.GetValue(Reader.GetOrdinal("ClosingBalance")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("FinancialStartDate")) Then
         m_FinancialStartDate = CDate(Reader.GetValue(Reader.GetOrdinal("FinancialStartDate")))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("FinancialEndDate")) Then
         m_FinancialEndDate = CDate(Reader.GetValue(Reader.GetOrdinal("FinancialEndDate")))
      End If

   Catch ex As System.IndexOutOfRangeException
      ' GetOrdinal throws IndexOutOfRangeException when the reader has no column of that name. The
      ' reader is closed before rethrowing, so the caller must not keep reading from it.
      Reader.Close()
      ' The wrapped message adds the table name; ex.Message itself comes from the data provider.
      Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
   Catch ex As Exception
      ' Every other failure, such as a cast or overflow, also closes the reader before the
      ' exception is rethrown.
      Reader.Close()
      Throw ex
   End Try

End Sub

''' <summary>
''' Applies a batch of column values keyed by column name. Each key is recorded for the update and,
''' where a matching backing field exists, copied into it. Spaces in a key are dropped when forming
''' the parameter and field names, but not in the DirtyFields entry.
''' </summary>
Public Sub SetProperties(ByVal PropertyTable As Hashtable)

   Try
      
      Dim key As String
      Dim fld As System.Reflection.FieldInfo
      Dim fieldValue As Object
      ' Unlike the typed setters, this checks neither IsAffected nor ExpressionParams. The m_
      ' member of that name, when there is one and the value is of its type, is updated as well,
      ' so the getters return the new value. Keys are not checked against real properties either.
      For Each key In PropertyTable.Keys
         ' The raw key, spaces included, becomes the DirtyFields entry. For example, "Ledger Name"
         ' and "LedgerName" give two entries here but share one parameter and one field.
         DirtyFields(key) = key
         ' The parameter gets the value exactly as supplied, DBNull included, even when the field
         ' below is not updated.
         AssignmentParams("@param_" & Replace(key.ToString(), " ", "")) = PropertyTable.Item(key)
         ' The lookup uses GenericFALinkedLedger, not the runtime type, so only private instance
         ' fields declared in this class can match. A key with no matching field still updates
         ' DirtyFields and AssignmentParams.
         fld = GetType(GenericFALinkedLedger).GetField("m_" & Replace(key.ToString(), " ", ""), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance)
         If Not fld Is Nothing Then
            fieldValue = PropertyTable.Item(key)
            ' DBNull is turned into Nothing before the type check, so a DBNull value always gets
            ' to SetValue.
            If IsDBNull(fieldValue) Then fieldValue = Nothing
            ' IsInstanceOfType needs the exact boxed type, with no widening. For example,
            ' OpeningBalance supplied as the Integer 100 is not a Double, so m_OpeningBalance
            ' keeps its old value while "@param_OpeningBalance" gets 100.
            If fieldValue Is Nothing OrElse fld.FieldType.IsInstanceOfType(fieldValue) Then fld.SetValue(Me, fieldValue)
         End If
      Next key
   
   Catch ex As Exception
      ' Any failure stops the loop, and the keys already processed stay applied.
      Throw ex
   End Try

End Sub

''' <summary>
''' Replaces each value in the caller's Hashtable with the current value of the public property
''' named by its key, with spaces removed. The keys themselves, spaces included, stay unchanged.
''' Lookup uses the runtime type, so properties declared in a subclass can also be read.
''' </summary>
Public Sub GetProperties(ByRef PropertyTable As Hashtable)

   Dim key As String
   Dim TempTable As New Hashtable
   Dim pInfo As System.Reflection.PropertyInfo
   Dim dataType As Type
   Try
      
      dataType = Me.GetType()
      
      ' The keys are copied first because replacing a Hashtable value while enumerating its own
      ' Keys invalidates the enumerator and throws InvalidOperationException.
      For Each key In PropertyTable.Keys
         TempTable.Add(key, PropertyTable.Item(key))
      Next key
      
      For Each key In TempTable.Keys
         ' GetProperty matches the name case-sensitively, so "ledgername" finds no property and
         ' leads to the exception below.
         pInfo = dataType.GetProperty(Replace(key, " ", ""))
         If Not pInfo Is Nothing Then
            ' Reading through reflection calls the getter, so while IsAffected is True the
            ' getter's exception comes back wrapped in a TargetInvocationException.
            PropertyTable.Item(key) = pInfo.GetValue(Me, Nothing)
         Else
            ' Hashtable order is not defined, so when a key is unknown, which other keys have
            ' already been overwritten cannot be predicted.
            Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type FALinkedLedger", Replace(key, " ", ""), "FALinkedLedger")
         End If
      Next key
   
   Catch ex As Exception
      ' Rethrows whatever stopped the loop; values written before the failure stay in the caller's
      ' table.
      Throw ex
   End Try

End Sub

End Class
