<Serializable()> _
Public MustInherit Class GenericMPoDetail
    Inherits GenericWrapper

#Region " Generated Class Custom Exceptions "
''' <summary>
''' Thrown by every getter and setter below when IsAffected is true, so code cannot read or change
''' column values in that state.
''' </summary>
Class NoCurrentMPoDetailException
    Inherits ApplicationException
    ''' <summary>
    ''' Overridden so the message is always the same fixed text, whatever was passed when the
    ''' exception was created.
    ''' </summary>
    Public Overrides ReadOnly Property Message() As String
        Get
            Return "No current MPoDetail object to perform this operation on."
        End Get
    End Property
End Class

#End Region

#Region " Generated Class Property Accessors and Method Declarations"

    ''' <summary>
    ''' Holds the SeriesTransId column, which is 0 until the reader load or the setter assigns it.
    ''' </summary>
    Private m_SeriesTransId As Integer

#Region " SeriesTransId "
    ''' <summary>
    ''' Every property in this class follows the same pattern, so changing the guard or the
    ''' bookkeeping here means changing it in every property to keep them consistent.
    ''' </summary>
    Public Property [SeriesTransId]() As Integer
        Get
            ' The field is returned only while IsAffected is false; otherwise the getter throws
            ' instead of returning a possibly stale value.
            If Not IsAffected Then Return m_SeriesTransId Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Integer)
            ' The setter runs its guard, the store and the two dictionary updates as one sequence,
            ' and the IsAffected test comes first so none of them runs in that state.
            If Not IsAffected Then
                ' The expression check comes before the assignment, so a refused write leaves the
                ' field, DirtyFields and AssignmentParams exactly as they were.
                If Me.ExpressionParams.ContainsKey("@param_SeriesTransId") Then Throw New ExpressionFoundException("SeriesTransId")
                m_SeriesTransId = Value

                ' The column name is both key and value, so repeated writes overwrite one entry:
                ' setting SeriesTransId to 5 and then 7 leaves one DirtyFields entry.
                DirtyFields("SeriesTransId") = "SeriesTransId"
                ' The key uses the same "@param_" form that the expression check looks up. In the
                ' example above, AssignmentParams("@param_SeriesTransId") ends up holding 7, the
                ' latest value.
                AssignmentParams("@param_SeriesTransId") = Value
            Else
                ' Writes made while IsAffected is true are rejected outright, and nothing is
                ' recorded.
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' String column; it stays Nothing when the row's value is NULL or was never loaded or set.
    ''' </summary>
    Private m_Series As String
#Region " Series "
    Public Property [Series]() As String
        Get
            If Not IsAffected Then Return m_Series Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As String)
            If Not IsAffected Then
                ' Only the key is checked, not the value, so assigning Nothing is accepted, marked
                ' dirty and stored as the assignment value.
                If Me.ExpressionParams.ContainsKey("@param_Series") Then Throw New ExpressionFoundException("Series")
                m_Series = Value

                DirtyFields("Series") = "Series"
                AssignmentParams("@param_Series") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Supplier code as text; it has no link to OldSupplierCode in this class.
    ''' </summary>
    Private m_SupplierCode As String
#Region " SupplierCode "
    Public Property [SupplierCode]() As String
        Get
            If Not IsAffected Then Return m_SupplierCode Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As String)
            If Not IsAffected Then
                ' A pending expression for SupplierCode blocks a plain value, so the column cannot
                ' carry both at once.
                If Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then Throw New ExpressionFoundException("SupplierCode")
                m_SupplierCode = Value

                ' Marking is unconditional, so writing the same value it already holds still marks
                ' the column dirty.
                DirtyFields("SupplierCode") = "SupplierCode"
                AssignmentParams("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Integer column, 0 by default.
    ''' </summary>
    Private m_PONumber As Integer
#Region " PONumber "
    Public Property [PONumber]() As Integer
        Get
            If Not IsAffected Then Return m_PONumber Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' Same guard as the other setters; only the "@param_PONumber" key matters here.
                If Me.ExpressionParams.ContainsKey("@param_PONumber") Then Throw New ExpressionFoundException("PONumber")
                m_PONumber = Value

                DirtyFields("PONumber") = "PONumber"
                AssignmentParams("@param_PONumber") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' DateTime column; until assigned it holds DateTime.MinValue, the default for the type.
    ''' </summary>
    Private m_PODate As DateTime
#Region " PODate "
    Public Property [PODate]() As DateTime
        Get
            If Not IsAffected Then Return m_PODate Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                ' The setter accepts any DateTime, including DateTime.MinValue, without range
                ' checks.
                If Me.ExpressionParams.ContainsKey("@param_PODate") Then Throw New ExpressionFoundException("PODate")
                m_PODate = Value

                DirtyFields("PODate") = "PODate"
                AssignmentParams("@param_PODate") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Text column kept apart from the integer PONumber; neither value is derived from the other.
    ''' </summary>
    Private m_TransNo As String
#Region " TransNo "
    Public Property [TransNo]() As String
        Get
            If Not IsAffected Then Return m_TransNo Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
                m_TransNo = Value

                DirtyFields("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Integer column. A reader value arriving as Decimal is rounded during conversion in the load
    ''' method.
    ''' </summary>
    Private m_ProductCode As Integer
#Region " ProductCode "
    Public Property [ProductCode]() As Integer
        Get
            If Not IsAffected Then Return m_ProductCode Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then Throw New ExpressionFoundException("ProductCode")
                m_ProductCode = Value

                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams("@param_ProductCode") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Double column; like every numeric property here, it accepts negative values and zero without
    ''' checks.
    ''' </summary>
    Private m_AutoPoQty As Double
#Region " AutoPoQty "
    Public Property [AutoPoQty]() As Double
        Get
            If Not IsAffected Then Return m_AutoPoQty Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AutoPoQty") Then Throw New ExpressionFoundException("AutoPoQty")
                m_AutoPoQty = Value

                DirtyFields("AutoPoQty") = "AutoPoQty"
                AssignmentParams("@param_AutoPoQty") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Stored independently of AutoPoQty, FreeQty and ActualQty; no quantity is computed from
    ''' another in this class.
    ''' </summary>
    Private m_OrderedQty As Double
#Region " OrderedQty "
    Public Property [OrderedQty]() As Double
        Get
            If Not IsAffected Then Return m_OrderedQty Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OrderedQty") Then Throw New ExpressionFoundException("OrderedQty")
                m_OrderedQty = Value

                DirtyFields("OrderedQty") = "OrderedQty"
                AssignmentParams("@param_OrderedQty") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Double column with default 0.
    ''' </summary>
    Private m_FreeQty As Double
#Region " FreeQty "
    Public Property [FreeQty]() As Double
        Get
            If Not IsAffected Then Return m_FreeQty Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FreeQty") Then Throw New ExpressionFoundException("FreeQty")
                m_FreeQty = Value

                DirtyFields("FreeQty") = "FreeQty"
                AssignmentParams("@param_FreeQty") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Setting DiscAmt does not update DiscPer, and the reverse holds too, so callers must keep the
    ''' pair consistent themselves.
    ''' </summary>
    Private m_DiscAmt As Double
#Region " DiscAmt "
    Public Property [DiscAmt]() As Double
        Get
            If Not IsAffected Then Return m_DiscAmt Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DiscAmt") Then Throw New ExpressionFoundException("DiscAmt")
                m_DiscAmt = Value

                DirtyFields("DiscAmt") = "DiscAmt"
                AssignmentParams("@param_DiscAmt") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Double column, default 0; no bound such as 0 to 100 is enforced.
    ''' </summary>
    Private m_DiscPer As Double
#Region " DiscPer "
    Public Property [DiscPer]() As Double
        Get
            If Not IsAffected Then Return m_DiscPer Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DiscPer") Then Throw New ExpressionFoundException("DiscPer")
                m_DiscPer = Value

                DirtyFields("DiscPer") = "DiscPer"
                AssignmentParams("@param_DiscPer") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Declared as Integer, unlike LooseQty and bulkwithFraction, which are Double.
    ''' </summary>
    Private m_BulkQty As Integer
#Region " BulkQty "
    Public Property [BulkQty]() As Integer
        Get
            If Not IsAffected Then Return m_BulkQty Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BulkQty") Then Throw New ExpressionFoundException("BulkQty")
                m_BulkQty = Value

                DirtyFields("BulkQty") = "BulkQty"
                AssignmentParams("@param_BulkQty") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Double column, so a fractional loose quantity such as 2.5 is kept as is.
    ''' </summary>
    Private m_LooseQty As Double
#Region " LooseQty "
    Public Property [LooseQty]() As Double
        Get
            If Not IsAffected Then Return m_LooseQty Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LooseQty") Then Throw New ExpressionFoundException("LooseQty")
                m_LooseQty = Value

                DirtyFields("LooseQty") = "LooseQty"
                AssignmentParams("@param_LooseQty") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Uses the column name exactly as it appears in the dictionaries and in the reader lookup; the
    ''' casing must match what GetOrdinal accepts.
    ''' </summary>
    Private m_bulkwithFraction As Double
#Region " bulkwithFraction "
    Public Property [bulkwithFraction]() As Double
        Get
            If Not IsAffected Then Return m_bulkwithFraction Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_bulkwithFraction") Then Throw New ExpressionFoundException("bulkwithFraction")
                m_bulkwithFraction = Value

                DirtyFields("bulkwithFraction") = "bulkwithFraction"
                AssignmentParams("@param_bulkwithFraction") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Double column; it is not multiplied with any quantity here.
    ''' </summary>
    Private m_Rate As Double
#Region " Rate "
    Public Property [Rate]() As Double
        Get
            If Not IsAffected Then Return m_Rate Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Rate") Then Throw New ExpressionFoundException("Rate")
                m_Rate = Value

                DirtyFields("Rate") = "Rate"
                AssignmentParams("@param_Rate") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Declared as Double, while SUnit is Integer.
    ''' </summary>
    Private m_PurchaseUnit As Double
#Region " PurchaseUnit "
    Public Property [PurchaseUnit]() As Double
        Get
            If Not IsAffected Then Return m_PurchaseUnit Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PurchaseUnit") Then Throw New ExpressionFoundException("PurchaseUnit")
                m_PurchaseUnit = Value

                DirtyFields("PurchaseUnit") = "PurchaseUnit"
                AssignmentParams("@param_PurchaseUnit") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Integer column, separate from the Double Tax amount below.
    ''' </summary>
    Private m_Purchasetax As Integer
#Region " Purchasetax "
    Public Property [Purchasetax]() As Integer
        Get
            If Not IsAffected Then Return m_Purchasetax Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Purchasetax") Then Throw New ExpressionFoundException("Purchasetax")
                m_Purchasetax = Value

                DirtyFields("Purchasetax") = "Purchasetax"
                AssignmentParams("@param_Purchasetax") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Gross, Tax and Net are each stored as given. For example, setting Gross to 100 and Tax to 5
    ''' leaves Net unchanged until it is set itself.
    ''' </summary>
    Private m_Gross As Double
#Region " Gross "
    Public Property [Gross]() As Double
        Get
            If Not IsAffected Then Return m_Gross Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Gross") Then Throw New ExpressionFoundException("Gross")
                m_Gross = Value

                DirtyFields("Gross") = "Gross"
                AssignmentParams("@param_Gross") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Double column, default 0.
    ''' </summary>
    Private m_Tax As Double
#Region " Tax "
    Public Property [Tax]() As Double
        Get
            If Not IsAffected Then Return m_Tax Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Tax") Then Throw New ExpressionFoundException("Tax")
                m_Tax = Value

                DirtyFields("Tax") = "Tax"
                AssignmentParams("@param_Tax") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Double column, never recalculated by this class.
    ''' </summary>
    Private m_Net As Double
#Region " Net "
    Public Property [Net]() As Double
        Get
            If Not IsAffected Then Return m_Net Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Net") Then Throw New ExpressionFoundException("Net")
                m_Net = Value

                DirtyFields("Net") = "Net"
                AssignmentParams("@param_Net") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' The Id column gets no special handling: setting it marks it dirty and records an assignment
    ''' like any other column.
    ''' </summary>
    Private m_Id As Integer
#Region " Id "
    Public Property [Id]() As Integer
        Get
            If Not IsAffected Then Return m_Id Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The same expression guard applies to Id as to every other column.
                If Me.ExpressionParams.ContainsKey("@param_Id") Then Throw New ExpressionFoundException("Id")
                m_Id = Value

                DirtyFields("Id") = "Id"
                AssignmentParams("@param_Id") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' A second DateTime column kept apart from PODate; loading one never fills the other.
    ''' </summary>
    Private m_POTime As DateTime
#Region " POTime "
    Public Property [POTime]() As DateTime
        Get
            If Not IsAffected Then Return m_POTime Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_POTime") Then Throw New ExpressionFoundException("POTime")
                m_POTime = Value

                DirtyFields("POTime") = "POTime"
                AssignmentParams("@param_POTime") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Double column with default 0.
    ''' </summary>
    Private m_MRP As Double
#Region " MRP "
    Public Property [MRP]() As Double
        Get
            If Not IsAffected Then Return m_MRP Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MRP") Then Throw New ExpressionFoundException("MRP")
                m_MRP = Value

                DirtyFields("MRP") = "MRP"
                AssignmentParams("@param_MRP") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Integer column, filled by the reader load or by the setter only.
    ''' </summary>
    Private m_POId As Integer
#Region " POId "
    Public Property [POId]() As Integer
        Get
            If Not IsAffected Then Return m_POId Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_POId") Then Throw New ExpressionFoundException("POId")
                m_POId = Value

                DirtyFields("POId") = "POId"
                AssignmentParams("@param_POId") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Integer column with no range check in the setter.
    ''' </summary>
    Private m_Savetag As Integer
#Region " Savetag "
    Public Property [Savetag]() As Integer
        Get
            If Not IsAffected Then Return m_Savetag Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Savetag") Then Throw New ExpressionFoundException("Savetag")
                m_Savetag = Value

                DirtyFields("Savetag") = "Savetag"
                AssignmentParams("@param_Savetag") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' String column, Nothing when NULL or unset.
    ''' </summary>
    Private m_sysname As String
#Region " sysname "
    Public Property [sysname]() As String
        Get
            If Not IsAffected Then Return m_sysname Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_sysname") Then Throw New ExpressionFoundException("sysname")
                m_sysname = Value

                DirtyFields("sysname") = "sysname"
                AssignmentParams("@param_sysname") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Integer column; the property name keeps its mixed casing in the dictionary keys and the
    ''' reader lookup.
    ''' </summary>
    Private m_MiD As Integer
#Region " MiD "
    Public Property [MiD]() As Integer
        Get
            If Not IsAffected Then Return m_MiD Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MiD") Then Throw New ExpressionFoundException("MiD")
                m_MiD = Value

                DirtyFields("MiD") = "MiD"
                AssignmentParams("@param_MiD") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Integer column; any integer value is accepted.
    ''' </summary>
    Private m_AutoPoMode As Integer
#Region " AutoPoMode "
    Public Property [AutoPoMode]() As Integer
        Get
            If Not IsAffected Then Return m_AutoPoMode Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AutoPoMode") Then Throw New ExpressionFoundException("AutoPoMode")
                m_AutoPoMode = Value

                DirtyFields("AutoPoMode") = "AutoPoMode"
                AssignmentParams("@param_AutoPoMode") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Double column kept apart from OrderedQty; neither updates the other.
    ''' </summary>
    Private m_ActualQty As Double
#Region " ActualQty "
    Public Property [ActualQty]() As Double
        Get
            If Not IsAffected Then Return m_ActualQty Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ActualQty") Then Throw New ExpressionFoundException("ActualQty")
                m_ActualQty = Value

                DirtyFields("ActualQty") = "ActualQty"
                AssignmentParams("@param_ActualQty") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Double column with default 0.
    ''' </summary>
    Private m_ActualFreeQty As Double
#Region " ActualFreeQty "
    Public Property [ActualFreeQty]() As Double
        Get
            If Not IsAffected Then Return m_ActualFreeQty Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ActualFreeQty") Then Throw New ExpressionFoundException("ActualFreeQty")
                m_ActualFreeQty = Value

                DirtyFields("ActualFreeQty") = "ActualFreeQty"
                AssignmentParams("@param_ActualFreeQty") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Integer column.
    ''' </summary>
    Private m_BCode As Integer
#Region " BCode "
    Public Property [BCode]() As Integer
        Get
            If Not IsAffected Then Return m_BCode Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BCode") Then Throw New ExpressionFoundException("BCode")
                m_BCode = Value

                DirtyFields("BCode") = "BCode"
                AssignmentParams("@param_BCode") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' String column, Nothing when NULL or unset.
    ''' </summary>
    Private m_BDesc As String
#Region " BDesc "
    Public Property [BDesc]() As String
        Get
            If Not IsAffected Then Return m_BDesc Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BDesc") Then Throw New ExpressionFoundException("BDesc")
                m_BDesc = Value

                DirtyFields("BDesc") = "BDesc"
                AssignmentParams("@param_BDesc") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' DateTime column; a NULL value in the row leaves DateTime.MinValue, or whatever was assigned
    ''' before.
    ''' </summary>
    Private m_ExpDate As DateTime
#Region " ExpDate "
    Public Property [ExpDate]() As DateTime
        Get
            If Not IsAffected Then Return m_ExpDate Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ExpDate") Then Throw New ExpressionFoundException("ExpDate")
                m_ExpDate = Value

                DirtyFields("ExpDate") = "ExpDate"
                AssignmentParams("@param_ExpDate") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Double column with default 0.
    ''' </summary>
    Private m_SPrice As Double
#Region " SPrice "
    Public Property [SPrice]() As Double
        Get
            If Not IsAffected Then Return m_SPrice Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SPrice") Then Throw New ExpressionFoundException("SPrice")
                m_SPrice = Value

                DirtyFields("SPrice") = "SPrice"
                AssignmentParams("@param_SPrice") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Integer column, unlike the Double PurchaseUnit.
    ''' </summary>
    Private m_SUnit As Integer
#Region " SUnit "
    Public Property [SUnit]() As Integer
        Get
            If Not IsAffected Then Return m_SUnit Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SUnit") Then Throw New ExpressionFoundException("SUnit")
                m_SUnit = Value

                DirtyFields("SUnit") = "SUnit"
                AssignmentParams("@param_SUnit") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Integer column, like Purchasetax.
    ''' </summary>
    Private m_STax As Integer
#Region " STax "
    Public Property [STax]() As Integer
        Get
            If Not IsAffected Then Return m_STax Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_STax") Then Throw New ExpressionFoundException("STax")
                m_STax = Value

                DirtyFields("STax") = "STax"
                AssignmentParams("@param_STax") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' Plain string column; writing SupplierCode does not copy the previous supplier code into it.
    ''' </summary>
    Private m_OldSupplierCode As String
#Region " OldSupplierCode "
    Public Property [OldSupplierCode]() As String
        Get
            If Not IsAffected Then Return m_OldSupplierCode Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OldSupplierCode") Then Throw New ExpressionFoundException("OldSupplierCode")
                m_OldSupplierCode = Value

                DirtyFields("OldSupplierCode") = "OldSupplierCode"
                AssignmentParams("@param_OldSupplierCode") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region

    ''' <summary>
    ''' The last column property; it follows the same guard-store-mark-record sequence.
    ''' </summary>
    Private m_DivisionCode As String
#Region " DivisionCode "
    Public Property [DivisionCode]() As String
        Get
            If Not IsAffected Then Return m_DivisionCode Else Throw New NoCurrentMPoDetailException()
        End Get


        Set(ByVal Value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then Throw New ExpressionFoundException("DivisionCode")
                m_DivisionCode = Value

                DirtyFields("DivisionCode") = "DivisionCode"
                AssignmentParams("@param_DivisionCode") = Value
            Else
                Throw New NoCurrentMPoDetailException()
            End If
        End Set

    End Property
#End Region


#End Region


    ''' <summary>
    ''' Builds an empty record on the given connection and optional transaction; no row is read
    ''' here.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

        ' The CType calls convert to the types the parameters already have, so the base class
        ' receives the same objects.
        MyBase.New(CType(Connection, System.Data.IDbConnection), CType(Transaction, System.Data.IDbTransaction))
        ' Table is set only after the base constructor returns, and from then on the record is
        ' tied to "MPoDetail".
        Table = "MPoDetail"

    End Sub

    ''' <summary>
    ''' Passes the condition string and lock flag to the base class unchanged, along with the
    ''' connection and optional transaction.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, CType(Connection, System.Data.IDbConnection), CType(Transaction, System.Data.IDbTransaction), IsLockRequired)
        ' Set after the base constructor in this form as well, so both constructors leave Table
        ' the same.
        Table = "MPoDetail"

    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the private fields, bypassing the setters, so
    ''' IsAffected is not checked and DirtyFields and AssignmentParams are not touched. The reader
    ''' must already be on a row, and each column is found by name, so column order does not matter
    ''' but every name must exist.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        ' Any failure in a lookup or conversion stops the load at that column; fields assigned
        ' before it keep their new values.
        Try

            ' NULL columns are skipped, so the field keeps its earlier value instead of being
            ' reset. The same rule holds for every column below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
                ' CType converts the boxed value to Integer with rounding: a Decimal 2.5 becomes 2
                ' and 3.5 becomes 4, because halves round to the even number.
                Me.m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Series")) Then
                ' Values that are not already strings are converted to text, so an integer 12 in
                ' this column becomes "12".
                Me.m_Series = CType(Reader.GetValue(Reader.GetOrdinal("Series")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                Me.m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then
                ' Integer conversion again; a value outside the Integer range makes CType throw,
                ' which ends the load.
                Me.m_PONumber = CType(Reader.GetValue(Reader.GetOrdinal("PONumber")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then
                ' The column value is converted to DateTime, and text that parses as a date is
                ' also accepted.
                Me.m_PODate = CType(Reader.GetValue(Reader.GetOrdinal("PODate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                Me.m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                Me.m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoPoQty")) Then
                ' Numeric values widen to Double, so a Decimal 12.25 becomes the Double 12.25.
                Me.m_AutoPoQty = CType(Reader.GetValue(Reader.GetOrdinal("AutoPoQty")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderedQty")) Then
                Me.m_OrderedQty = CType(Reader.GetValue(Reader.GetOrdinal("OrderedQty")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
                Me.m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) Then
                Me.m_DiscAmt = CType(Reader.GetValue(Reader.GetOrdinal("DiscAmt")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) Then
                Me.m_DiscPer = CType(Reader.GetValue(Reader.GetOrdinal("DiscPer")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BulkQty")) Then
                ' Unlike LooseQty below, this column is converted to Integer, so a fractional
                ' stored value is rounded on load.
                Me.m_BulkQty = CType(Reader.GetValue(Reader.GetOrdinal("BulkQty")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQty")) Then
                Me.m_LooseQty = CType(Reader.GetValue(Reader.GetOrdinal("LooseQty")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("bulkwithFraction")) Then
                Me.m_bulkwithFraction = CType(Reader.GetValue(Reader.GetOrdinal("bulkwithFraction")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
                Me.m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
                Me.m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasetax")) Then
                Me.m_Purchasetax = CType(Reader.GetValue(Reader.GetOrdinal("Purchasetax")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Gross")) Then
                Me.m_Gross = CType(Reader.GetValue(Reader.GetOrdinal("Gross")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Tax")) Then
                Me.m_Tax = CType(Reader.GetValue(Reader.GetOrdinal("Tax")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Net")) Then
                Me.m_Net = CType(Reader.GetValue(Reader.GetOrdinal("Net")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                ' Id is loaded like any other column; nothing here treats it as a key.
                Me.m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("POTime")) Then
                ' POTime is read from its own column and is not merged with PODate.
                Me.m_POTime = CType(Reader.GetValue(Reader.GetOrdinal("POTime")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                Me.m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("POId")) Then
                Me.m_POId = CType(Reader.GetValue(Reader.GetOrdinal("POId")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Savetag")) Then
                ' Integer conversion; NULL keeps the previous value as above.
                Me.m_Savetag = CType(Reader.GetValue(Reader.GetOrdinal("Savetag")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("sysname")) Then
                Me.m_sysname = CType(Reader.GetValue(Reader.GetOrdinal("sysname")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MiD")) Then
                ' Looked up by the exact name "MiD"; if the reader has no such column, GetOrdinal
                ' throws.
                Me.m_MiD = CType(Reader.GetValue(Reader.GetOrdinal("MiD")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoPoMode")) Then
                Me.m_AutoPoMode = CType(Reader.GetValue(Reader.GetOrdinal("AutoPoMode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ActualQty")) Then
                Me.m_ActualQty = CType(Reader.GetValue(Reader.GetOrdinal("ActualQty")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ActualFreeQty")) Then
                Me.m_ActualFreeQty = CType(Reader.GetValue(Reader.GetOrdinal("ActualFreeQty")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BCode")) Then
                Me.m_BCode = CType(Reader.GetValue(Reader.GetOrdinal("BCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BDesc")) Then
                Me.m_BDesc = CType(Reader.GetValue(Reader.GetOrdinal("BDesc")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpDate")) Then
                ' NULL in this column leaves DateTime.MinValue on a fresh object.
                Me.m_ExpDate = CType(Reader.GetValue(Reader.GetOrdinal("ExpDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SPrice")) Then
                Me.m_SPrice = CType(Reader.GetValue(Reader.GetOrdinal("SPrice")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SUnit")) Then
                Me.m_SUnit = CType(Reader.GetValue(Reader.GetOrdinal("SUnit")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("STax")) Then
                Me.m_STax = CType(Reader.GetValue(Reader.GetOrdinal("STax")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OldSupplierCode")) Then
                ' Read as text; it is never filled from SupplierCode.
                Me.m_OldSupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("OldSupplierCode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                ' The last column read; any column added to the class needs a matching block here
                ' or it will never be loaded.
                Me.m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            End If


        Catch ex As Exception
            ' The exception is passed on unchanged to the caller, so a failed load is never
            ' silently ignored.
            Throw ex
        End Try

    End Sub


End Class
