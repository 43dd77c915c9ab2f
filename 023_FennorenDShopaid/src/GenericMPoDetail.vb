<Serializable()> Public MustInherit Class GenericMPoDetail
    Inherits GenericWrapper

 ''' <summary>
 ''' Backing members start at the .NET defaults: 0 for numbers, Nothing for strings and
 ''' Date.MinValue for dates. They keep that value until a setter or SetFieldValuesToFieldMembers
 ''' overwrites them, and a database NULL never resets them.
 ''' </summary>
 Private m_SeriesTransId As Integer 
 Private m_Series As String 
 Private m_SupplierCode As String 
 Private m_PONumber As Integer 
 Private m_PODate As Date 
 Private m_TransNo As String 
 Private m_ProductCode As Integer 
 Private m_AutoPoQty As Double 
 Private m_OrderedQty As Double 
 Private m_FreeQty As Double 
 Private m_DiscAmt As Double 
 Private m_DiscPer As Double 
 ''' <summary>
 ''' Unlike the neighbouring quantity members, which are Double, this one is Integer and so cannot
 ''' hold a fraction.
 ''' </summary>
 Private m_BulkQty As Integer 
 Private m_LooseQty As Double 
 Private m_bulkwithFraction As Double 
 Private m_Rate As Double 
 Private m_PurchaseUnit As Double 
 Private m_Purchasetax As Integer 
 Private m_Gross As Double 
 Private m_Tax As Double 
 Private m_Net As Double 
 Private m_Id As Integer 
 Private m_POTime As Date 
 Private m_MRP As Double 
 Private m_POId As Integer 
 Private m_Savetag As Integer 
 Private m_sysname As String 
 Private m_MiD As Integer 
 Private m_AutoPoMode As Integer 
 Private m_ActualQty As Double 
 Private m_ActualFreeQty As Double 
 Private m_BCode As Integer 
 Private m_BDesc As String 
 ''' <summary>
 ''' On a fresh object whose row has a NULL ExpDate, this stays at Date.MinValue, and callers cannot
 ''' tell that apart from a stored value.
 ''' </summary>
 Private m_ExpDate As Date 
 Private m_SPrice As Double 
 Private m_SUnit As Integer 
 Private m_STax As Integer 
 ''' <summary>
 ''' Kept separately from m_SupplierCode; setting SupplierCode does not copy the previous code into
 ''' this member.
 ''' </summary>
 Private m_OldSupplierCode As String 
 Private m_DivisionCode As String 

  #Region " Simple Properties "

      ''' <summary>
      ''' Every property below follows the same pattern. The getter returns the member only while
      ''' IsAffected is False, and the setter refuses a value for any column already bound in
      ''' ExpressionParams.
      ''' </summary>
      Public Property SeriesTransId() As Integer
       Get
           ' Reads are blocked as well as writes, so even inspecting the value after IsAffected
           ' turns True throws.
           If Not Me.IsAffected Then
              Return m_SeriesTransId
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Integer)
           If Not Me.IsAffected Then
              ' This check runs before anything changes, so when ExpressionFoundException is
              ' thrown the member, DirtyFields and AssignmentParams all keep their previous state.
              ' The key must match the spelling used for AssignmentParams below exactly, or the
              ' guard never fires.
              if ExpressionParams.ContainsKey("@param_SeriesTransId") Then Throw New ExpressionFoundException("SeriesTransId")
              m_SeriesTransId = Value
              ' The name string must match the column name exactly, because
              ' SetFieldValuesToFieldMembers reads the column by that same spelling.
              DirtyFields("SeriesTransId") = "SeriesTransId"
              ' The member and this entry receive the same Value, so after each successful set the
              ' getter and the value queued for the database agree.
              AssignmentParams.Item("@param_SeriesTransId") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      ''' <summary>
      ''' Nothing and empty strings are accepted and stored as they are, because the setter does no
      ''' validation beyond the IsAffected and expression checks.
      ''' </summary>
      Public Property Series() As String
       Get
           If Not Me.IsAffected Then
              Return m_Series
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As String)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_Series") Then Throw New ExpressionFoundException("Series")
              m_Series = Value
              DirtyFields("Series") = "Series"
              AssignmentParams.Item("@param_Series") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      ''' <summary>
      ''' Changing this does not touch OldSupplierCode, and each is marked dirty only when its own
      ''' setter runs.
      ''' </summary>
      Public Property SupplierCode() As String
       Get
           If Not Me.IsAffected Then
              Return m_SupplierCode
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As String)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_SupplierCode") Then Throw New ExpressionFoundException("SupplierCode")
              m_SupplierCode = Value
              DirtyFields("SupplierCode") = "SupplierCode"
              AssignmentParams.Item("@param_SupplierCode") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property PONumber() As Integer
       Get
           If Not Me.IsAffected Then
              Return m_PONumber
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Integer)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_PONumber") Then Throw New ExpressionFoundException("PONumber")
              m_PONumber = Value
              DirtyFields("PONumber") = "PONumber"
              AssignmentParams.Item("@param_PONumber") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      ''' <summary>
      ''' The whole Date is stored, time part included; nothing here strips the time or keeps it in
      ''' step with POTime.
      ''' </summary>
      Public Property PODate() As Date
       Get
           If Not Me.IsAffected Then
              Return m_PODate
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Date)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_PODate") Then Throw New ExpressionFoundException("PODate")
              m_PODate = Value
              DirtyFields("PODate") = "PODate"
              AssignmentParams.Item("@param_PODate") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property TransNo() As String
       Get
           If Not Me.IsAffected Then
              Return m_TransNo
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As String)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
              m_TransNo = Value
              DirtyFields("TransNo") = "TransNo"
              AssignmentParams.Item("@param_TransNo") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property ProductCode() As Integer
       Get
           If Not Me.IsAffected Then
              Return m_ProductCode
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Integer)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_ProductCode") Then Throw New ExpressionFoundException("ProductCode")
              m_ProductCode = Value
              DirtyFields("ProductCode") = "ProductCode"
              AssignmentParams.Item("@param_ProductCode") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property AutoPoQty() As Double
       Get
           If Not Me.IsAffected Then
              Return m_AutoPoQty
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Double)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_AutoPoQty") Then Throw New ExpressionFoundException("AutoPoQty")
              m_AutoPoQty = Value
              DirtyFields("AutoPoQty") = "AutoPoQty"
              AssignmentParams.Item("@param_AutoPoQty") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      ''' <summary>
      ''' Quantity setters accept any Double, including zero, negative values and NaN, with no range
      ''' check before the value is queued in AssignmentParams.
      ''' </summary>
      Public Property OrderedQty() As Double
       Get
           If Not Me.IsAffected Then
              Return m_OrderedQty
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Double)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_OrderedQty") Then Throw New ExpressionFoundException("OrderedQty")
              m_OrderedQty = Value
              DirtyFields("OrderedQty") = "OrderedQty"
              AssignmentParams.Item("@param_OrderedQty") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property FreeQty() As Double
       Get
           If Not Me.IsAffected Then
              Return m_FreeQty
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Double)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_FreeQty") Then Throw New ExpressionFoundException("FreeQty")
              m_FreeQty = Value
              DirtyFields("FreeQty") = "FreeQty"
              AssignmentParams.Item("@param_FreeQty") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property DiscAmt() As Double
       Get
           If Not Me.IsAffected Then
              Return m_DiscAmt
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Double)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_DiscAmt") Then Throw New ExpressionFoundException("DiscAmt")
              m_DiscAmt = Value
              DirtyFields("DiscAmt") = "DiscAmt"
              AssignmentParams.Item("@param_DiscAmt") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      ''' <summary>
      ''' DiscAmt and DiscPer are separate members, and setting one does not recompute the other. A
      ''' caller that changes the percentage must update the amount itself if the two should agree.
      ''' </summary>
      Public Property DiscPer() As Double
       Get
           If Not Me.IsAffected Then
              Return m_DiscPer
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Double)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_DiscPer") Then Throw New ExpressionFoundException("DiscPer")
              m_DiscPer = Value
              DirtyFields("DiscPer") = "DiscPer"
              AssignmentParams.Item("@param_DiscPer") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      ''' <summary>
      ''' This property is Integer-typed. A Double that the caller converts with CInt or implicitly
      ''' is rounded to nearest with ties to even, so 2.5 is stored as 2 and 3.5 as 4.
      ''' </summary>
      Public Property BulkQty() As Integer
       Get
           If Not Me.IsAffected Then
              Return m_BulkQty
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Integer)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_BulkQty") Then Throw New ExpressionFoundException("BulkQty")
              m_BulkQty = Value
              DirtyFields("BulkQty") = "BulkQty"
              AssignmentParams.Item("@param_BulkQty") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property LooseQty() As Double
       Get
           If Not Me.IsAffected Then
              Return m_LooseQty
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Double)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_LooseQty") Then Throw New ExpressionFoundException("LooseQty")
              m_LooseQty = Value
              DirtyFields("LooseQty") = "LooseQty"
              AssignmentParams.Item("@param_LooseQty") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property bulkwithFraction() As Double
       Get
           If Not Me.IsAffected Then
              Return m_bulkwithFraction
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Double)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_bulkwithFraction") Then Throw New ExpressionFoundException("bulkwithFraction")
              m_bulkwithFraction = Value
              DirtyFields("bulkwithFraction") = "bulkwithFraction"
              AssignmentParams.Item("@param_bulkwithFraction") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property Rate() As Double
       Get
           If Not Me.IsAffected Then
              Return m_Rate
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Double)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_Rate") Then Throw New ExpressionFoundException("Rate")
              m_Rate = Value
              DirtyFields("Rate") = "Rate"
              AssignmentParams.Item("@param_Rate") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property PurchaseUnit() As Double
       Get
           If Not Me.IsAffected Then
              Return m_PurchaseUnit
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Double)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_PurchaseUnit") Then Throw New ExpressionFoundException("PurchaseUnit")
              m_PurchaseUnit = Value
              DirtyFields("PurchaseUnit") = "PurchaseUnit"
              AssignmentParams.Item("@param_PurchaseUnit") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      ''' <summary>
      ''' Integer-typed, while Tax is Double; nothing in this class links the two values.
      ''' </summary>
      Public Property Purchasetax() As Integer
       Get
           If Not Me.IsAffected Then
              Return m_Purchasetax
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Integer)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_Purchasetax") Then Throw New ExpressionFoundException("Purchasetax")
              m_Purchasetax = Value
              DirtyFields("Purchasetax") = "Purchasetax"
              AssignmentParams.Item("@param_Purchasetax") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      ''' <summary>
      ''' Gross, Tax and Net are each set on their own, and the class never recalculates Net. For
      ''' example, setting Gross to 100 and Tax to 5 leaves Net at whatever value it already held.
      ''' </summary>
      Public Property Gross() As Double
       Get
           If Not Me.IsAffected Then
              Return m_Gross
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Double)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_Gross") Then Throw New ExpressionFoundException("Gross")
              m_Gross = Value
              DirtyFields("Gross") = "Gross"
              AssignmentParams.Item("@param_Gross") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property Tax() As Double
       Get
           If Not Me.IsAffected Then
              Return m_Tax
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Double)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_Tax") Then Throw New ExpressionFoundException("Tax")
              m_Tax = Value
              DirtyFields("Tax") = "Tax"
              AssignmentParams.Item("@param_Tax") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property Net() As Double
       Get
           If Not Me.IsAffected Then
              Return m_Net
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Double)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_Net") Then Throw New ExpressionFoundException("Net")
              m_Net = Value
              DirtyFields("Net") = "Net"
              AssignmentParams.Item("@param_Net") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      ''' <summary>
      ''' Id can be written like any data column. Setting it marks it dirty and queues it in
      ''' AssignmentParams in exactly the same way.
      ''' </summary>
      Public Property Id() As Integer
       Get
           If Not Me.IsAffected Then
              Return m_Id
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Integer)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_Id") Then Throw New ExpressionFoundException("Id")
              m_Id = Value
              DirtyFields("Id") = "Id"
              AssignmentParams.Item("@param_Id") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property POTime() As Date
       Get
           If Not Me.IsAffected Then
              Return m_POTime
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Date)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_POTime") Then Throw New ExpressionFoundException("POTime")
              m_POTime = Value
              DirtyFields("POTime") = "POTime"
              AssignmentParams.Item("@param_POTime") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property MRP() As Double
       Get
           If Not Me.IsAffected Then
              Return m_MRP
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Double)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_MRP") Then Throw New ExpressionFoundException("MRP")
              m_MRP = Value
              DirtyFields("MRP") = "MRP"
              AssignmentParams.Item("@param_MRP") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      ''' <summary>
      ''' Set separately from PONumber; nothing here ties the two together.
      ''' </summary>
      Public Property POId() As Integer
       Get
           If Not Me.IsAffected Then
              Return m_POId
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Integer)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_POId") Then Throw New ExpressionFoundException("POId")
              m_POId = Value
              DirtyFields("POId") = "POId"
              AssignmentParams.Item("@param_POId") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property Savetag() As Integer
       Get
           If Not Me.IsAffected Then
              Return m_Savetag
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Integer)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_Savetag") Then Throw New ExpressionFoundException("Savetag")
              m_Savetag = Value
              DirtyFields("Savetag") = "Savetag"
              AssignmentParams.Item("@param_Savetag") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      ''' <summary>
      ''' Stored as given. The class never fills it in by itself, so it stays Nothing unless it is
      ''' loaded or set.
      ''' </summary>
      Public Property sysname() As String
       Get
           If Not Me.IsAffected Then
              Return m_sysname
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As String)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_sysname") Then Throw New ExpressionFoundException("sysname")
              m_sysname = Value
              DirtyFields("sysname") = "sysname"
              AssignmentParams.Item("@param_sysname") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property MiD() As Integer
       Get
           If Not Me.IsAffected Then
              Return m_MiD
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Integer)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_MiD") Then Throw New ExpressionFoundException("MiD")
              m_MiD = Value
              DirtyFields("MiD") = "MiD"
              AssignmentParams.Item("@param_MiD") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property AutoPoMode() As Integer
       Get
           If Not Me.IsAffected Then
              Return m_AutoPoMode
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Integer)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_AutoPoMode") Then Throw New ExpressionFoundException("AutoPoMode")
              m_AutoPoMode = Value
              DirtyFields("AutoPoMode") = "AutoPoMode"
              AssignmentParams.Item("@param_AutoPoMode") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      ''' <summary>
      ''' ActualQty and ActualFreeQty are kept apart from OrderedQty and FreeQty, and nothing in
      ''' this class copies or compares them.
      ''' </summary>
      Public Property ActualQty() As Double
       Get
           If Not Me.IsAffected Then
              Return m_ActualQty
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Double)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_ActualQty") Then Throw New ExpressionFoundException("ActualQty")
              m_ActualQty = Value
              DirtyFields("ActualQty") = "ActualQty"
              AssignmentParams.Item("@param_ActualQty") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property ActualFreeQty() As Double
       Get
           If Not Me.IsAffected Then
              Return m_ActualFreeQty
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Double)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_ActualFreeQty") Then Throw New ExpressionFoundException("ActualFreeQty")
              m_ActualFreeQty = Value
              DirtyFields("ActualFreeQty") = "ActualFreeQty"
              AssignmentParams.Item("@param_ActualFreeQty") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property BCode() As Integer
       Get
           If Not Me.IsAffected Then
              Return m_BCode
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Integer)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_BCode") Then Throw New ExpressionFoundException("BCode")
              m_BCode = Value
              DirtyFields("BCode") = "BCode"
              AssignmentParams.Item("@param_BCode") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property BDesc() As String
       Get
           If Not Me.IsAffected Then
              Return m_BDesc
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As String)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_BDesc") Then Throw New ExpressionFoundException("BDesc")
              m_BDesc = Value
              DirtyFields("BDesc") = "BDesc"
              AssignmentParams.Item("@param_BDesc") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      ''' <summary>
      ''' In Visual Basic, assigning Nothing to a Date gives Date.MinValue, so that value, not a
      ''' NULL, is what reaches AssignmentParams.
      ''' </summary>
      Public Property ExpDate() As Date
       Get
           If Not Me.IsAffected Then
              Return m_ExpDate
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Date)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_ExpDate") Then Throw New ExpressionFoundException("ExpDate")
              m_ExpDate = Value
              DirtyFields("ExpDate") = "ExpDate"
              AssignmentParams.Item("@param_ExpDate") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      ''' <summary>
      ''' SPrice and MRP are separate Doubles, and no relation between them is enforced on set or on
      ''' load.
      ''' </summary>
      Public Property SPrice() As Double
       Get
           If Not Me.IsAffected Then
              Return m_SPrice
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Double)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_SPrice") Then Throw New ExpressionFoundException("SPrice")
              m_SPrice = Value
              DirtyFields("SPrice") = "SPrice"
              AssignmentParams.Item("@param_SPrice") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property SUnit() As Integer
       Get
           If Not Me.IsAffected Then
              Return m_SUnit
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Integer)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_SUnit") Then Throw New ExpressionFoundException("SUnit")
              m_SUnit = Value
              DirtyFields("SUnit") = "SUnit"
              AssignmentParams.Item("@param_SUnit") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property STax() As Integer
       Get
           If Not Me.IsAffected Then
              Return m_STax
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As Integer)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_STax") Then Throw New ExpressionFoundException("STax")
              m_STax = Value
              DirtyFields("STax") = "STax"
              AssignmentParams.Item("@param_STax") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      Public Property OldSupplierCode() As String
       Get
           If Not Me.IsAffected Then
              Return m_OldSupplierCode
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As String)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_OldSupplierCode") Then Throw New ExpressionFoundException("OldSupplierCode")
              m_OldSupplierCode = Value
              DirtyFields("OldSupplierCode") = "OldSupplierCode"
              AssignmentParams.Item("@param_OldSupplierCode") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
      ''' <summary>
      ''' Like every property, the IsAffected test runs before the ExpressionParams lookup. When
      ''' both conditions hold, NoCurrentMPoDetailException is thrown rather than
      ''' ExpressionFoundException.
      ''' </summary>
      Public Property DivisionCode() As String
       Get
           If Not Me.IsAffected Then
              Return m_DivisionCode
           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Get
          Set(ByVal Value As String)
           If Not Me.IsAffected Then
              if ExpressionParams.ContainsKey("@param_DivisionCode") Then Throw New ExpressionFoundException("DivisionCode")
              m_DivisionCode = Value
              DirtyFields("DivisionCode") = "DivisionCode"
              AssignmentParams.Item("@param_DivisionCode") = Value

           Else
                Throw New NoCurrentMPoDetailException
           End If
      End Set
    End Property
  #End Region

  #Region " CTors "
      ''' <summary>
      ''' Builds an unloaded wrapper, passing only the connection and optional transaction to
      ''' GenericWrapper. Table is assigned after the base constructor returns, so any base
      ''' constructor code runs before Table holds "MPoDetail".
      ''' </summary>
      Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction _
          As System.Data.IDbTransaction = Nothing)
          MyBase.New(Connection, Transaction)
          Me.Table = "MPoDetail"
      End Sub
      ''' <summary>
      ''' Also takes a Condition string and a lock flag and forwards them unchanged to
      ''' GenericWrapper, where their use is decided. Transaction defaults to Nothing and
      ''' IsLockRequired to False.
      ''' </summary>
      Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, _
                        Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, _
                        Optional ByVal IsLockRequired As Boolean = False)
          MyBase.New(Condition, Connection, Transaction, IsLockRequired)
          ' Both constructors must set Table, because the error text in
          ' SetFieldValuesToFieldMembers quotes Me.Table.
          Me.Table = "MPoDetail"
      End Sub
  #End Region

  #Region " Methods "
''' <summary>
''' Copies the current row of an already-positioned reader into the backing members by column name,
''' without going through the setters, so no column ends up in DirtyFields or AssignmentParams.
''' Every column named here must be present in the result set, or the method fails partway through.
''' It is Overridable, so a subclass can replace or extend the loading.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
  Try
      ' Each column is looked up by name twice, once for the NULL test and once for the value. A
      ' NULL leaves the member unchanged, so if the object is reused for a second row, any column
      ' that is NULL there keeps the first row's value.
      If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
               ' CType from Object converts rather than only unboxing, so a numeric column of
               ' another type, such as a decimal 12.0, still becomes the Integer 12.
               m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")),Integer) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("Series")) Then
               ' A non-string column read into a String member is converted to its text form by
               ' CType instead of failing.
               m_Series = CType(Reader.GetValue(Reader.GetOrdinal("Series")),String) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
               m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")),String) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then
               m_PONumber = CType(Reader.GetValue(Reader.GetOrdinal("PONumber")),Integer) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then
               ' A value that CType cannot turn into a Date raises InvalidCastException, which is
               ' caught by the general Catch below.
               m_PODate = CType(Reader.GetValue(Reader.GetOrdinal("PODate")),Date) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
               m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")),String) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
               m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")),Integer) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("AutoPoQty")) Then
               m_AutoPoQty = CType(Reader.GetValue(Reader.GetOrdinal("AutoPoQty")),Double) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("OrderedQty")) Then
               m_OrderedQty = CType(Reader.GetValue(Reader.GetOrdinal("OrderedQty")),Double) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
               m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")),Double) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) Then
               m_DiscAmt = CType(Reader.GetValue(Reader.GetOrdinal("DiscAmt")),Double) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) Then
               m_DiscPer = CType(Reader.GetValue(Reader.GetOrdinal("DiscPer")),Double) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("BulkQty")) Then
               ' A fractional column value is rounded to the nearest integer with ties to even, so
               ' 2.5 loads as 2 and 3.5 as 4.
               m_BulkQty = CType(Reader.GetValue(Reader.GetOrdinal("BulkQty")),Integer) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQty")) Then
               m_LooseQty = CType(Reader.GetValue(Reader.GetOrdinal("LooseQty")),Double) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("bulkwithFraction")) Then
               m_bulkwithFraction = CType(Reader.GetValue(Reader.GetOrdinal("bulkwithFraction")),Double) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
               m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")),Double) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
               m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")),Double) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasetax")) Then
               m_Purchasetax = CType(Reader.GetValue(Reader.GetOrdinal("Purchasetax")),Integer) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("Gross")) Then
               m_Gross = CType(Reader.GetValue(Reader.GetOrdinal("Gross")),Double) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("Tax")) Then
               m_Tax = CType(Reader.GetValue(Reader.GetOrdinal("Tax")),Double) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("Net")) Then
               m_Net = CType(Reader.GetValue(Reader.GetOrdinal("Net")),Double) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
               m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")),Integer) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("POTime")) Then
               m_POTime = CType(Reader.GetValue(Reader.GetOrdinal("POTime")),Date) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
               m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")),Double) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("POId")) Then
               m_POId = CType(Reader.GetValue(Reader.GetOrdinal("POId")),Integer) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("Savetag")) Then
               m_Savetag = CType(Reader.GetValue(Reader.GetOrdinal("Savetag")),Integer) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("sysname")) Then
               m_sysname = CType(Reader.GetValue(Reader.GetOrdinal("sysname")),String) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("MiD")) Then
               m_MiD = CType(Reader.GetValue(Reader.GetOrdinal("MiD")),Integer) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("AutoPoMode")) Then
               m_AutoPoMode = CType(Reader.GetValue(Reader.GetOrdinal("AutoPoMode")),Integer) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("ActualQty")) Then
               m_ActualQty = CType(Reader.GetValue(Reader.GetOrdinal("ActualQty")),Double) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("ActualFreeQty")) Then
               m_ActualFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("ActualFreeQty")),Double) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("BCode")) Then
               m_BCode = CType(Reader.GetValue(Reader.GetOrdinal("BCode")),Integer) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("BDesc")) Then
               m_BDesc = CType(Reader.GetValue(Reader.GetOrdinal("BDesc")),String) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("ExpDate")) Then
               m_ExpDate = CType(Reader.GetValue(Reader.GetOrdinal("ExpDate")),Date) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("SPrice")) Then
               m_SPrice = CType(Reader.GetValue(Reader.GetOrdinal("SPrice")),Double) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("SUnit")) Then
               m_SUnit = CType(Reader.GetValue(Reader.GetOrdinal("SUnit")),Integer) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("STax")) Then
               m_STax = CType(Reader.GetValue(Reader.GetOrdinal("STax")),Integer) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("OldSupplierCode")) Then
               m_OldSupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("OldSupplierCode")),String) 
            End If

      If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
               m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")),String) 
            End If

  Catch IndexOutOfRangeException As IndexOutOfRangeException
    ' GetOrdinal raises IndexOutOfRangeException when a column name is missing from the result
    ' set. This specific Catch must come before the general one to be reached. The reader is
    ' closed first, so the caller gets back a closed reader and cannot read further rows from it.
    Reader.Close()
    ' The message joins the exception's own text with Me.Table. Members assigned before the
    ' missing column keep their new values, because nothing is rolled back.
    Throw New ApplicationException("The Field " & IndexOutOfRangeException.Message & " does not exist in table " & Me.Table)
  Catch Exception As Exception
    ' Any other failure, such as an InvalidCastException from a CType above, also closes the
    ' reader before the same exception object is thrown again to the caller.
    Reader.Close()
    Throw Exception
  End Try
End Sub
  #End Region
  
End Class
