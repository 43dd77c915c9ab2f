''' <summary>
''' Base record for one row of the pendingpoheader table; a derived class supplies the concrete
''' type. Each property keeps its value in a private field and records every assignment in
''' DirtyFields and AssignmentParams, so only the fields that were set are sent on save. The
''' same getter and setter pattern repeats for every column below.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPendingPOHeader : Inherits GenericWrapper

    ''' <summary>
    ''' Int32 field that holds 0 until a row is loaded or the setter runs. Only
    ''' SetFieldValuesToFieldMembers writes it directly. Every other write in this class goes
    ''' through the property, which keeps DirtyFields and AssignmentParams in step with the field.
    ''' </summary>
    Private m_SeriesTransId As System.Int32
    ''' <summary>
    ''' The getter never consults ExpressionParams. A column bound to an expression therefore still
    ''' returns whatever its field last held, such as the loaded value, even though its setter
    ''' refuses new values.
    ''' </summary>
    Public Property SeriesTransId() As System.Int32
        Get
            ' Every getter and setter throws NoCurrentPendingPOHeaderException while
            ' IsAffected is true, so no value can be read or written in that state, not even
            ' one already loaded.
            If Not IsAffected Then Return m_SeriesTransId Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.Int32)
            ' The IsAffected test runs before the expression test. When both apply, the caller
            ' gets NoCurrentPendingPOHeaderException, not ExpressionFoundException.
            If Not IsAffected Then
                ' A column already bound to an expression in ExpressionParams cannot also take
                ' a plain value. Setting it throws ExpressionFoundException before any state
                ' changes, so the field, DirtyFields and AssignmentParams stay as they were.
                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then Throw New ExpressionFoundException("SeriesTransId")
                ' The field, the dirty mark and the parameter are written together; keep them
                ' in step. The DirtyFields key and value are the column name, and the
                ' parameter name is "@param_" plus that name, for example
                ' "@param_SeriesTransId". Assigning the same value again still marks the
                ' column dirty.
                m_SeriesTransId = Value : DirtyFields("SeriesTransId") = "SeriesTransId" : AssignmentParams("@param_SeriesTransId") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' String fields start as Nothing, not as an empty string. A getter called before any load or
    ''' assignment returns Nothing, so callers that call string methods on the result must allow for
    ''' that.
    ''' </summary>
    Private m_Series As System.String
    Public Property Series() As System.String
        Get
            If Not IsAffected Then Return m_Series Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Series") Then Throw New ExpressionFoundException("Series")
                ' No trimming, length check or null check is made, so Nothing and "" both reach
                ' AssignmentParams as given. For example, Series = Nothing stores Nothing in
                ' m_Series and queues Nothing under "@param_Series".
                m_Series = Value : DirtyFields("Series") = "Series" : AssignmentParams("@param_Series") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' SupplierCode is held as a String, while CustomerCode further down is an Int32. Values of the
    ''' two cannot be compared or exchanged without a conversion.
    ''' </summary>
    Private m_SupplierCode As System.String
    Public Property SupplierCode() As System.String
        Get
            If Not IsAffected Then Return m_SupplierCode Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.String)
            If Not IsAffected Then
                ' The key tested here and the keys written on the next line are all built from the
                ' same name. Renaming a property means changing the field, the DirtyFields key and
                ' value, both "@param_" strings, the ExpressionFoundException text and the column
                ' name in SetFieldValuesToFieldMembers together.
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then Throw New ExpressionFoundException("SupplierCode")
                m_SupplierCode = Value : DirtyFields("SupplierCode") = "SupplierCode" : AssignmentParams("@param_SupplierCode") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' Int32 with no range check. Zero and negative numbers are accepted and queued like any other
    ''' value.
    ''' </summary>
    Private m_PONumber As System.Int32
    Public Property PONumber() As System.Int32
        Get
            If Not IsAffected Then Return m_PONumber Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PONumber") Then Throw New ExpressionFoundException("PONumber")
                ' Example: PONumber = 42 leaves m_PONumber at 42, DirtyFields("PONumber") at
                ' "PONumber" and AssignmentParams("@param_PONumber") at 42. A later read returns
                ' 42 until the row is loaded again.
                m_PONumber = Value : DirtyFields("PONumber") = "PONumber" : AssignmentParams("@param_PONumber") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' DateTime fields start at DateTime.MinValue. A getter called before loading returns that
    ''' value, the same value a freshly loaded row with a null PODate gives.
    ''' </summary>
    Private m_PODate As System.DateTime
    Public Property PODate() As System.DateTime
        Get
            If Not IsAffected Then Return m_PODate Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PODate") Then Throw New ExpressionFoundException("PODate")
                ' The whole DateTime is queued, time of day included. Nothing here strips or
                ' rounds the time part.
                m_PODate = Value : DirtyFields("PODate") = "PODate" : AssignmentParams("@param_PODate") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' TransNo is kept as text. No format or uniqueness rule is applied in this class.
    ''' </summary>
    Private m_TransNo As System.String
    Public Property TransNo() As System.String
        Get
            If Not IsAffected Then Return m_TransNo Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
                ' Both dictionaries are written by key, so setting a value twice keeps one
                ' DirtyFields entry and only the last value. For example, TransNo = "A" followed
                ' by TransNo = "B" leaves "B" queued under "@param_TransNo".
                m_TransNo = Value : DirtyFields("TransNo") = "TransNo" : AssignmentParams("@param_TransNo") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' TotalItems is an Int32 count, while the quantity and money totals below are Double.
    ''' </summary>
    Private m_TotalItems As System.Int32
    Public Property TotalItems() As System.Int32
        Get
            If Not IsAffected Then Return m_TotalItems Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalItems") Then Throw New ExpressionFoundException("TotalItems")
                m_TotalItems = Value : DirtyFields("TotalItems") = "TotalItems" : AssignmentParams("@param_TotalItems") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' TotalQty is a Double. Fractional quantities are kept as given, with no rounding in this
    ''' class.
    ''' </summary>
    Private m_TotalQty As System.Double
    Public Property TotalQty() As System.Double
        Get
            If Not IsAffected Then Return m_TotalQty Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalQty") Then Throw New ExpressionFoundException("TotalQty")
                ' Double values are queued unchecked, so NaN, infinity and negative quantities
                ' pass through exactly as assigned.
                m_TotalQty = Value : DirtyFields("TotalQty") = "TotalQty" : AssignmentParams("@param_TotalQty") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    Private m_TotalGross As System.Double
    Public Property TotalGross() As System.Double
        Get
            If Not IsAffected Then Return m_TotalGross Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalGross") Then Throw New ExpressionFoundException("TotalGross")
                m_TotalGross = Value : DirtyFields("TotalGross") = "TotalGross" : AssignmentParams("@param_TotalGross") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    Private m_TotalVat As System.Double
    Public Property TotalVat() As System.Double
        Get
            If Not IsAffected Then Return m_TotalVat Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalVat") Then Throw New ExpressionFoundException("TotalVat")
                m_TotalVat = Value : DirtyFields("TotalVat") = "TotalVat" : AssignmentParams("@param_TotalVat") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' The totals are independent fields. No setter recomputes or checks another one, so TotalNet
    ''' is not derived from TotalGross and TotalVat here, and setting one total leaves the others
    ''' and their dirty marks untouched.
    ''' </summary>
    Private m_TotalNet As System.Double
    Public Property TotalNet() As System.Double
        Get
            If Not IsAffected Then Return m_TotalNet Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalNet") Then Throw New ExpressionFoundException("TotalNet")
                m_TotalNet = Value : DirtyFields("TotalNet") = "TotalNet" : AssignmentParams("@param_TotalNet") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' Remarks is free text with no length limit enforced in this class. A value longer than the
    ''' column allows passes the setter and can only fail later, wherever AssignmentParams is used.
    ''' </summary>
    Private m_Remarks As System.String
    Public Property Remarks() As System.String
        Get
            If Not IsAffected Then Return m_Remarks Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then Throw New ExpressionFoundException("Remarks")
                m_Remarks = Value : DirtyFields("Remarks") = "Remarks" : AssignmentParams("@param_Remarks") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    Private m_UserName As System.String
    Public Property UserName() As System.String
        Get
            If Not IsAffected Then Return m_UserName Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then Throw New ExpressionFoundException("UserName")
                m_UserName = Value : DirtyFields("UserName") = "UserName" : AssignmentParams("@param_UserName") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' Boolean fields start as False. A header that was never loaded and one whose IsAutoPo column
    ''' was false or null read the same.
    ''' </summary>
    Private m_IsAutoPo As System.Boolean
    Public Property IsAutoPo() As System.Boolean
        Get
            If Not IsAffected Then Return m_IsAutoPo Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsAutoPo") Then Throw New ExpressionFoundException("IsAutoPo")
                m_IsAutoPo = Value : DirtyFields("IsAutoPo") = "IsAutoPo" : AssignmentParams("@param_IsAutoPo") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' TransactionValidity follows the same Boolean rules as IsAutoPo, including the False default
    ''' and the implicit conversion on load.
    ''' </summary>
    Private m_TransactionValidity As System.Boolean
    Public Property TransactionValidity() As System.Boolean
        Get
            If Not IsAffected Then Return m_TransactionValidity Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then Throw New ExpressionFoundException("TransactionValidity")
                m_TransactionValidity = Value : DirtyFields("TransactionValidity") = "TransactionValidity" : AssignmentParams("@param_TransactionValidity") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' CancelledDate and CancelledUser are set independently. Assigning one neither sets nor marks
    ''' the other, so a caller that wants both saved must assign both.
    ''' </summary>
    Private m_CancelledDate As System.DateTime
    Public Property CancelledDate() As System.DateTime
        Get
            If Not IsAffected Then Return m_CancelledDate Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancelledDate") Then Throw New ExpressionFoundException("CancelledDate")
                m_CancelledDate = Value : DirtyFields("CancelledDate") = "CancelledDate" : AssignmentParams("@param_CancelledDate") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    Private m_CancelledUser As System.String
    Public Property CancelledUser() As System.String
        Get
            If Not IsAffected Then Return m_CancelledUser Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CancelledUser") Then Throw New ExpressionFoundException("CancelledUser")
                m_CancelledUser = Value : DirtyFields("CancelledUser") = "CancelledUser" : AssignmentParams("@param_CancelledUser") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    Private m_ApprovedBy As System.String
    Public Property ApprovedBy() As System.String
        Get
            If Not IsAffected Then Return m_ApprovedBy Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ApprovedBy") Then Throw New ExpressionFoundException("ApprovedBy")
                m_ApprovedBy = Value : DirtyFields("ApprovedBy") = "ApprovedBy" : AssignmentParams("@param_ApprovedBy") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' POTime is a separate DateTime from PODate. Neither setter copies its value into the other,
    ''' so each must be assigned on its own to be queued.
    ''' </summary>
    Private m_POTime As System.DateTime
    Public Property POTime() As System.DateTime
        Get
            If Not IsAffected Then Return m_POTime Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POTime") Then Throw New ExpressionFoundException("POTime")
                m_POTime = Value : DirtyFields("POTime") = "POTime" : AssignmentParams("@param_POTime") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' No increment helper exists. A caller that counts prints must read, add and set, for example
    ''' read 2 and assign 3, which marks PrintCount dirty and queues 3.
    ''' </summary>
    Private m_PrintCount As System.Int32
    Public Property PrintCount() As System.Int32
        Get
            If Not IsAffected Then Return m_PrintCount Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintCount") Then Throw New ExpressionFoundException("PrintCount")
                m_PrintCount = Value : DirtyFields("PrintCount") = "PrintCount" : AssignmentParams("@param_PrintCount") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' NoOfSplits is spelt with a capital "Of", while ActualNoofSplits further down uses "of".
    ''' GetProperties matches names case-sensitively, so the two spellings are not interchangeable
    ''' as keys.
    ''' </summary>
    Private m_NoOfSplits As System.Int32
    Public Property NoOfSplits() As System.Int32
        Get
            If Not IsAffected Then Return m_NoOfSplits Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoOfSplits") Then Throw New ExpressionFoundException("NoOfSplits")
                m_NoOfSplits = Value : DirtyFields("NoOfSplits") = "NoOfSplits" : AssignmentParams("@param_NoOfSplits") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    Private m_DispatchDate As System.DateTime
    Public Property DispatchDate() As System.DateTime
        Get
            If Not IsAffected Then Return m_DispatchDate Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DispatchDate") Then Throw New ExpressionFoundException("DispatchDate")
                m_DispatchDate = Value : DirtyFields("DispatchDate") = "DispatchDate" : AssignmentParams("@param_DispatchDate") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    Private m_ChequeNo As System.String
    Public Property ChequeNo() As System.String
        Get
            If Not IsAffected Then Return m_ChequeNo Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeNo") Then Throw New ExpressionFoundException("ChequeNo")
                m_ChequeNo = Value : DirtyFields("ChequeNo") = "ChequeNo" : AssignmentParams("@param_ChequeNo") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' The lowercase "of" is part of the name. GetProperties finds this property from the key "Mode
    ''' of Transport", which becomes "ModeofTransport" once spaces are removed, but not from
    ''' "ModeOfTransport".
    ''' </summary>
    Private m_ModeofTransport As System.String
    Public Property ModeofTransport() As System.String
        Get
            If Not IsAffected Then Return m_ModeofTransport Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModeofTransport") Then Throw New ExpressionFoundException("ModeofTransport")
                m_ModeofTransport = Value : DirtyFields("ModeofTransport") = "ModeofTransport" : AssignmentParams("@param_ModeofTransport") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' PoMode is a plain Int32. The setter does not restrict it to any set of values.
    ''' </summary>
    Private m_PoMode As System.Int32
    Public Property PoMode() As System.Int32
        Get
            If Not IsAffected Then Return m_PoMode Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PoMode") Then Throw New ExpressionFoundException("PoMode")
                m_PoMode = Value : DirtyFields("PoMode") = "PoMode" : AssignmentParams("@param_PoMode") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    Private m_ActualTotalQty As System.Double
    Public Property ActualTotalQty() As System.Double
        Get
            If Not IsAffected Then Return m_ActualTotalQty Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ActualTotalQty") Then Throw New ExpressionFoundException("ActualTotalQty")
                m_ActualTotalQty = Value : DirtyFields("ActualTotalQty") = "ActualTotalQty" : AssignmentParams("@param_ActualTotalQty") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' ParentPO is held as a String, while ParentPODate is a DateTime. Each is queued only when it
    ''' is itself assigned.
    ''' </summary>
    Private m_ParentPO As System.String
    Public Property ParentPO() As System.String
        Get
            If Not IsAffected Then Return m_ParentPO Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ParentPO") Then Throw New ExpressionFoundException("ParentPO")
                m_ParentPO = Value : DirtyFields("ParentPO") = "ParentPO" : AssignmentParams("@param_ParentPO") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    Private m_ParentPODate As System.DateTime
    Public Property ParentPODate() As System.DateTime
        Get
            If Not IsAffected Then Return m_ParentPODate Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ParentPODate") Then Throw New ExpressionFoundException("ParentPODate")
                m_ParentPODate = Value : DirtyFields("ParentPODate") = "ParentPODate" : AssignmentParams("@param_ParentPODate") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' Example of the casing rule: the key "Actual No of Splits" becomes "ActualNoofSplits" and is
    ''' found by GetProperties, but "Actual No Of Splits" becomes "ActualNoOfSplits" and throws
    ''' PropertyNotFoundException.
    ''' </summary>
    Private m_ActualNoofSplits As System.Int32
    Public Property ActualNoofSplits() As System.Int32
        Get
            If Not IsAffected Then Return m_ActualNoofSplits Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ActualNoofSplits") Then Throw New ExpressionFoundException("ActualNoofSplits")
                m_ActualNoofSplits = Value : DirtyFields("ActualNoofSplits") = "ActualNoofSplits" : AssignmentParams("@param_ActualNoofSplits") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' PoReferenceNo and TempPoReferenceNo are separate columns. Setting one never changes or marks
    ''' the other.
    ''' </summary>
    Private m_PoReferenceNo As System.String
    Public Property PoReferenceNo() As System.String
        Get
            If Not IsAffected Then Return m_PoReferenceNo Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PoReferenceNo") Then Throw New ExpressionFoundException("PoReferenceNo")
                m_PoReferenceNo = Value : DirtyFields("PoReferenceNo") = "PoReferenceNo" : AssignmentParams("@param_PoReferenceNo") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' TempPoReferenceNo spells "Reference" with a capital R, unlike TempPoreferenceDate below. A
    ''' loop that builds keys for both from one pattern will miss one of them.
    ''' </summary>
    Private m_TempPoReferenceNo As System.String
    Public Property TempPoReferenceNo() As System.String
        Get
            If Not IsAffected Then Return m_TempPoReferenceNo Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TempPoReferenceNo") Then Throw New ExpressionFoundException("TempPoReferenceNo")
                m_TempPoReferenceNo = Value : DirtyFields("TempPoReferenceNo") = "TempPoReferenceNo" : AssignmentParams("@param_TempPoReferenceNo") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' PoGroupID ends in capital "ID". A GetProperties key of "Po Group Id" becomes "PoGroupId",
    ''' matches nothing and throws.
    ''' </summary>
    Private m_PoGroupID As System.Int32
    Public Property PoGroupID() As System.Int32
        Get
            If Not IsAffected Then Return m_PoGroupID Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PoGroupID") Then Throw New ExpressionFoundException("PoGroupID")
                m_PoGroupID = Value : DirtyFields("PoGroupID") = "PoGroupID" : AssignmentParams("@param_PoGroupID") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' CustomerCode is an Int32. A text customer code cannot be assigned to it, and a non-numeric
    ''' database value fails on load.
    ''' </summary>
    Private m_CustomerCode As System.Int32
    Public Property CustomerCode() As System.Int32
        Get
            If Not IsAffected Then Return m_CustomerCode Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then Throw New ExpressionFoundException("CustomerCode")
                m_CustomerCode = Value : DirtyFields("CustomerCode") = "CustomerCode" : AssignmentParams("@param_CustomerCode") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    Private m_CustomerName As System.String
    Public Property CustomerName() As System.String
        Get
            If Not IsAffected Then Return m_CustomerName Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerName") Then Throw New ExpressionFoundException("CustomerName")
                m_CustomerName = Value : DirtyFields("CustomerName") = "CustomerName" : AssignmentParams("@param_CustomerName") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' The delivery address is stored as one String. Line breaks or separators inside it are kept
    ''' as given.
    ''' </summary>
    Private m_CustomerDeliveryAddress As System.String
    Public Property CustomerDeliveryAddress() As System.String
        Get
            If Not IsAffected Then Return m_CustomerDeliveryAddress Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerDeliveryAddress") Then Throw New ExpressionFoundException("CustomerDeliveryAddress")
                m_CustomerDeliveryAddress = Value : DirtyFields("CustomerDeliveryAddress") = "CustomerDeliveryAddress" : AssignmentParams("@param_CustomerDeliveryAddress") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    Private m_PoReferenceDate As System.DateTime
    Public Property PoReferenceDate() As System.DateTime
        Get
            If Not IsAffected Then Return m_PoReferenceDate Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PoReferenceDate") Then Throw New ExpressionFoundException("PoReferenceDate")
                m_PoReferenceDate = Value : DirtyFields("PoReferenceDate") = "PoReferenceDate" : AssignmentParams("@param_PoReferenceDate") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' The lowercase "reference" here differs from PoReferenceDate above. The key "Temp Po
    ''' Reference Date" becomes "TempPoReferenceDate", which GetProperties does not find for this
    ''' property.
    ''' </summary>
    Private m_TempPoreferenceDate As System.DateTime
    Public Property TempPoreferenceDate() As System.DateTime
        Get
            If Not IsAffected Then Return m_TempPoreferenceDate Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TempPoreferenceDate") Then Throw New ExpressionFoundException("TempPoreferenceDate")
                m_TempPoreferenceDate = Value : DirtyFields("TempPoreferenceDate") = "TempPoreferenceDate" : AssignmentParams("@param_TempPoreferenceDate") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' SuppliedType is an Int32 with no validation of its values in this class.
    ''' </summary>
    Private m_SuppliedType As System.Int32
    Public Property SuppliedType() As System.Int32
        Get
            If Not IsAffected Then Return m_SuppliedType Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SuppliedType") Then Throw New ExpressionFoundException("SuppliedType")
                m_SuppliedType = Value : DirtyFields("SuppliedType") = "SuppliedType" : AssignmentParams("@param_SuppliedType") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' IsTempNo defaults to False like the other Boolean fields. Reading it before a load cannot
    ''' tell an unset header from one stored as false.
    ''' </summary>
    Private m_IsTempNo As System.Boolean
    Public Property IsTempNo() As System.Boolean
        Get
            If Not IsAffected Then Return m_IsTempNo Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsTempNo") Then Throw New ExpressionFoundException("IsTempNo")
                m_IsTempNo = Value : DirtyFields("IsTempNo") = "IsTempNo" : AssignmentParams("@param_IsTempNo") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' RefGroupNo is the last column-backed property. Adding a column means adding a field and
    ''' property like these and a matching read line in SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_RefGroupNo As System.String
    Public Property RefGroupNo() As System.String
        Get
            If Not IsAffected Then Return m_RefGroupNo Else Throw New NoCurrentPendingPOHeaderException()
        End Get
        Set(ByVal Value As System.String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RefGroupNo") Then Throw New ExpressionFoundException("RefGroupNo")
                m_RefGroupNo = Value : DirtyFields("RefGroupNo") = "RefGroupNo" : AssignmentParams("@param_RefGroupNo") = Value
            Else : Throw New NoCurrentPendingPOHeaderException() : End If
        End Set
    End Property


    ''' <summary>
    ''' Table is assigned only after the base constructor returns, so nothing run inside
    ''' MyBase.New can see it.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Every derived type inherits the fixed table name "pendingpoheader" from this line, so a
        ' derived class does not set Table itself.
        MyBase.New(Connection, Transaction) : Table = "pendingpoheader"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go straight to the base class; Table is set
    ''' afterwards, as in the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition is passed through unchanged, and IsLockRequired defaults to False when
        ' omitted.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired) : Table = "pendingpoheader"
    End Sub


    ''' <summary>
    ''' Copies one reader row into the private fields directly, so loaded values are not marked
    ''' dirty, create no parameters and skip the IsAffected and expression checks. Every listed
    ''' column must be in the result set; GetOrdinal fails on a missing name and stops the load
    ''' partway through.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Any failure goes to a Catch that rethrows the same object with Throw ex, so callers see
        ' the original type and message, with the stack trace starting at this method. Loading
        ' never touches DirtyFields or AssignmentParams, so a column set before a reload stays
        ' dirty and keeps its queued value while the field shows the loaded one.
        Try
            ' A DBNull column leaves the field unchanged rather than resetting it. On a new
            ' object that means 0, Nothing, False or DateTime.MinValue; on a reused object the
            ' previous row's value stays. GetValue returns Object and is converted implicitly,
            ' so a column whose type cannot convert to the field type throws
            ' InvalidCastException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then m_SeriesTransId = Reader.GetValue(Reader.GetOrdinal("SeriesTransId"))
            ' Each column name is looked up twice, once for the null test and once for the read.
            ' The name must be one the reader knows and must match the property it fills.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Series")) Then m_Series = Reader.GetValue(Reader.GetOrdinal("Series"))
            ' String fields accept any non-null column through implicit conversion, so a numeric
            ' column here would arrive as its text form rather than fail.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
            ' Int32 fields use Visual Basic's implicit integer conversion. A decimal 2.5 becomes 2
            ' and 3.5 becomes 4 by rounding to even, and a value outside the Int32 range, such as
            ' 3000000000, throws OverflowException and ends the load at this column.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then m_PONumber = Reader.GetValue(Reader.GetOrdinal("PONumber"))
            ' Dates are read into DateTime fields, so a null PODate cannot be told apart from
            ' DateTime.MinValue after loading. The same holds for every other DateTime column
            ' here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then m_PODate = Reader.GetValue(Reader.GetOrdinal("PODate"))
            ' Conversion failures stop the load the same way a missing column does. Fields read
            ' before the failing column hold the new row's values, and those after it keep their
            ' old ones.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then m_TotalItems = Reader.GetValue(Reader.GetOrdinal("TotalItems"))
            ' Double fields accept any numeric column. A decimal column is converted to the
            ' nearest Double, so a stored 0.1 may not come back as exactly 0.1 in later
            ' arithmetic.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then m_TotalQty = Reader.GetValue(Reader.GetOrdinal("TotalQty"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalGross")) Then m_TotalGross = Reader.GetValue(Reader.GetOrdinal("TotalGross"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalVat")) Then m_TotalVat = Reader.GetValue(Reader.GetOrdinal("TotalVat"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then m_TotalNet = Reader.GetValue(Reader.GetOrdinal("TotalNet"))
            ' Text is stored as returned, with no trimming. Any padding the provider returns stays
            ' in the field.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            ' Boolean columns rely on the implicit conversion of whatever the provider
            ' returns, for example an integer 0 or 1, into Boolean.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsAutoPo")) Then m_IsAutoPo = Reader.GetValue(Reader.GetOrdinal("IsAutoPo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = Reader.GetValue(Reader.GetOrdinal("TransactionValidity"))
            ' On a new object, a null CancelledDate loads as DateTime.MinValue. On a reused object
            ' it keeps the previous row's date, so a cancellation test on this field depends on
            ' how the object was obtained.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then m_CancelledDate = Reader.GetValue(Reader.GetOrdinal("CancelledDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then m_CancelledUser = Reader.GetValue(Reader.GetOrdinal("CancelledUser"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ApprovedBy")) Then m_ApprovedBy = Reader.GetValue(Reader.GetOrdinal("ApprovedBy"))
            ' POTime is read as a DateTime like PODate. A time-only column must convert to
            ' DateTime, or the load throws InvalidCastException here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("POTime")) Then m_POTime = Reader.GetValue(Reader.GetOrdinal("POTime"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then m_PrintCount = Reader.GetValue(Reader.GetOrdinal("PrintCount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfSplits")) Then m_NoOfSplits = Reader.GetValue(Reader.GetOrdinal("NoOfSplits"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DispatchDate")) Then m_DispatchDate = Reader.GetValue(Reader.GetOrdinal("DispatchDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) Then m_ChequeNo = Reader.GetValue(Reader.GetOrdinal("ChequeNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModeofTransport")) Then m_ModeofTransport = Reader.GetValue(Reader.GetOrdinal("ModeofTransport"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PoMode")) Then m_PoMode = Reader.GetValue(Reader.GetOrdinal("PoMode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ActualTotalQty")) Then m_ActualTotalQty = Reader.GetValue(Reader.GetOrdinal("ActualTotalQty"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParentPO")) Then m_ParentPO = Reader.GetValue(Reader.GetOrdinal("ParentPO"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParentPODate")) Then m_ParentPODate = Reader.GetValue(Reader.GetOrdinal("ParentPODate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ActualNoofSplits")) Then m_ActualNoofSplits = Reader.GetValue(Reader.GetOrdinal("ActualNoofSplits"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PoReferenceNo")) Then m_PoReferenceNo = Reader.GetValue(Reader.GetOrdinal("PoReferenceNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempPoReferenceNo")) Then m_TempPoReferenceNo = Reader.GetValue(Reader.GetOrdinal("TempPoReferenceNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PoGroupID")) Then m_PoGroupID = Reader.GetValue(Reader.GetOrdinal("PoGroupID"))
            ' CustomerCode is an Int32, so a non-numeric text value in this column throws
            ' InvalidCastException during conversion and ends the load.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then m_CustomerCode = Reader.GetValue(Reader.GetOrdinal("CustomerCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerName")) Then m_CustomerName = Reader.GetValue(Reader.GetOrdinal("CustomerName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerDeliveryAddress")) Then m_CustomerDeliveryAddress = Reader.GetValue(Reader.GetOrdinal("CustomerDeliveryAddress"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PoReferenceDate")) Then m_PoReferenceDate = Reader.GetValue(Reader.GetOrdinal("PoReferenceDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempPoreferenceDate")) Then m_TempPoreferenceDate = Reader.GetValue(Reader.GetOrdinal("TempPoreferenceDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SuppliedType")) Then m_SuppliedType = Reader.GetValue(Reader.GetOrdinal("SuppliedType"))
            ' IsTempNo goes through the same implicit Boolean conversion as IsAutoPo.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsTempNo")) Then m_IsTempNo = Reader.GetValue(Reader.GetOrdinal("IsTempNo"))
            ' After this last read, every field reflects the current row, except those whose
            ' columns were null.
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefGroupNo")) Then m_RefGroupNo = Reader.GetValue(Reader.GetOrdinal("RefGroupNo"))

        Catch ex As Exception : Throw ex : End Try
    End Sub


    ''' <summary>
    ''' Marks columns dirty and queues their values by name without going through the property
    ''' setters. The private fields are not updated, so getters keep returning the old values
    ''' until the row is loaded again. The IsAffected and ExpressionParams checks are also
    ''' skipped.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' Unlike the property setters, SetProperties accepts and queues a name that matches no
        ' property. A misspelt key reaches AssignmentParams instead of failing, whereas
        ' GetProperties throws for the same key.
        Try
            ' The table passed in is only read. Neither its keys nor its values are changed by
            ' this method.
            With PropertyTable
                ' Every key must be a String; any other key type throws InvalidCastException
                ' when the loop converts it. An empty table changes nothing.
                For Each Key As String In .Keys
                    ' Spaces are removed from both the parameter name and the DirtyFields entry. For
                    ' example, key "Total Qty" with value 5 sets DirtyFields("TotalQty") =
                    ' "TotalQty" and AssignmentParams("@param_TotalQty") = 5. The value is passed
                    ' through unchecked, including Nothing.
                    DirtyFields(Replace(Key.ToString, " ", "")) = String.Concat("", Replace(Key.ToString, " ", ""), "") : AssignmentParams(("@param_" + Replace(Key.ToString, " ", ""))) = PropertyTable(Key)
                Next
            End With
        Catch ex As Exception : Throw ex : End Try
    End Sub

    ''' <summary>
    ''' Fills each key already in PropertyTable with the current value of the property of the
    ''' same name, spaces removed. Keys select the properties, and the values passed in are
    ''' overwritten.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' sKey keeps the key being processed so that the exception thrown for an unknown name can
        ' include it.
        Dim sKey As String = "" : Dim MyBaseInfo As Reflection.PropertyInfo
        Dim MyBaseType As Type
        ' Holds a copy of the keys so the loop can write into PropertyTable. Writing into a
        ' Hashtable while enumerating its own Keys throws InvalidOperationException.
        Dim OutPropertyTable As New Hashtable
        ' Reflection errors, exceptions from a getter and the not-found case all leave through the
        ' rethrowing Catch with their type unchanged.
        Try
            ' The runtime type is used, so public properties declared in a derived class or in
            ' GenericWrapper are found as well as the ones in this class.
            MyBaseType = Me.GetType()
            ' Values are copied along with the keys but are never read again. Only the keys of
            ' OutPropertyTable drive the second loop.
            For Each Key As String In PropertyTable.Keys
                ' Add cannot meet a duplicate here, because the keys come from a Hashtable, which
                ' holds each key once.
                OutPropertyTable.Add(Key, PropertyTable(Key))
            Next

            ' Enumerating the copy makes writes into PropertyTable safe. PropertyTable gains no
            ' new keys, because every write targets a key it already has.
            For Each Key As String In OutPropertyTable.Keys
                sKey = Key
                ' Lookup is by exact, case-sensitive name after removing spaces. For example,
                ' "Supplier Code" finds SupplierCode, but "suppliercode" finds nothing.
                MyBaseInfo = MyBaseType.GetProperty(Replace(sKey, " ", ""))

                ' Example: for a header loaded with TotalNet 150.5 and PONumber 42, a table
                ' holding "Total Net" mapped to Nothing and "PONumber" mapped to 0 comes back with
                ' 150.5 and 42. For an unknown key, the thrown message names PendingPOHeader
                ' whatever the runtime type is.
                If Not MyBaseInfo Is Nothing Then
                    ' The value is read through the public getter, so this throws
                    ' NoCurrentPendingPOHeaderException while IsAffected is true.
                    PropertyTable(Key) = MyBaseInfo.GetValue(Me, Nothing)
                Else
                    ' The first unknown name stops the loop. Keys handled before it have
                    ' already been overwritten in PropertyTable, and the rest keep their old
                    ' values. Hashtable order is not defined, so which keys were updated is
                    ' not predictable.
                    Throw New Fennoren.PropertyNotFoundException("Property Not Found : " + Replace(sKey, " ", "") + " in type PendingPOHeader", Replace(sKey, " ", ""), "PendingPOHeader")
                End If
            Next
        Catch ex As Exception : Throw ex : End Try
    End Sub

End Class
