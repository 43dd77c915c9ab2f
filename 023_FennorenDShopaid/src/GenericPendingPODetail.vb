' Maps one row of the pendingpoDetail table onto typed fields and tracks which columns a caller
' changes. SetFieldValuesToFieldMembers copies a reader's columns straight into the m_ fields and
' skips NULLs, without touching the change tables. Each property setter writes its field, puts the
' column name in DirtyFields and puts the new value under an "@param_" key in AssignmentParams,
' all inherited from GenericWrapper. SetProperties fills the same two tables from a Hashtable of
' names and values, and GetProperties reads properties back by name through reflection. Every
' getter and setter refuses to work while the inherited IsAffected flag is True.
Imports Fennoren
Imports System.Data
Imports System.Data.SqlClient
''' <summary>
''' Marked serializable so runtime serialization can copy the m_ fields, which requires
''' GenericWrapper to be serializable as well. MustInherit with only Protected constructors, so
''' callers create a derived type and never this class directly.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPendingPODetail
           Inherits GenericWrapper

    
#Region " FIELD MEMBERS "

          ''' <summary>
          ''' Each m_ field holds the value of the column with the same name, filled either by
          ''' SetFieldValuesToFieldMembers or by the matching setter. A field whose column was NULL
          ''' on load keeps its previous value. Before any load, that value is the type default: 0
          ''' for numbers, Nothing for strings, False for m_IsROF and DateTime.MinValue for the
          ''' dates.
          ''' </summary>
          Dim m_SeriesTransId As Int32

          Dim m_Series As String

          Dim m_SupplierCode As String

          Dim m_PONumber As Int32

          Dim m_PODate As DateTime

          Dim m_TransNo As String

          Dim m_ProductCode As Int32

          Dim m_AutoPoQty As Double

          Dim m_OrderedQty As Double

          Dim m_FreeQty As Double

          Dim m_DiscAmt As Double

          Dim m_DiscPer As Double

          ''' <summary>
          ''' BulkQty is the only quantity stored as Int32, while LooseQty, bulkwithFraction and the
          ''' other quantities are Double. A fractional column value loaded into this field goes
          ''' through VB's implicit conversion, which rounds half to even, so 2.5 becomes 2 and 3.5
          ''' becomes 4.
          ''' </summary>
          Dim m_BulkQty As Int32

          Dim m_LooseQty As Double

          Dim m_bulkwithFraction As Double

          Dim m_Rate As Double

          Dim m_PurchaseUnit As Double

          ''' <summary>
          ''' Purchasetax is also Int32, so a fractional value from the reader is rounded in the
          ''' same way as BulkQty.
          ''' </summary>
          Dim m_Purchasetax As Int32

          Dim m_Gross As Double

          Dim m_Tax As Double

          Dim m_Net As Double

          Dim m_Id As Int32

          Dim m_POTime As DateTime

          Dim m_MRP As Double

          Dim m_POId As Int32

          Dim m_AutoPoMode As Int32

          Dim m_ActualQty As Double

          Dim m_ActualFreeQty As Double

          Dim m_PendingPoQty As Double

          Dim m_IsROF As Boolean

          Dim m_PoGroupId As Int32

          Dim m_RefPOQty As Double

          Dim m_RefROFNos As String

          Dim m_PoReferenceNo As String

          Dim m_TempPoReferenceNo As String

          Dim m_PoReferenceDate As DateTime

          Dim m_TempPoReferenceDate As DateTime

          Dim m_ProductOrderId As Int32

#End Region
         
#Region "Properties For Fields "

    Public Property [SeriesTransId]() As Int32
        Get
            
        If IsAffected = False Then
            Return m_SeriesTransId
        Else
            ' The exception is raised from the getter itself, so even reading a value for display
            ' fails while IsAffected is True. GetProperties meets the same guard when it reads
            ' through reflection.
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                ' The ExpressionParams check runs before any write, so the throw leaves the field,
                ' DirtyFields and AssignmentParams exactly as they were. Through this setter, a
                ' column never ends up with the same @param_ name in both ExpressionParams and
                ' AssignmentParams.
                If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                        Throw New ExpressionFoundException("SeriesTransId")
                End If
                ' The key written to AssignmentParams must match the "@param_" plus column name
                ' that SetProperties builds and that ExpressionParams is checked against.
                ' Otherwise the same column would be tracked under two different names.
                m_SeriesTransId = value
                DirtyFields("SeriesTransId") = "SeriesTransId"
                AssignmentParams("@param_SeriesTransId") = value

            Else
                ' The Else branch throws before any write, so a set attempted while IsAffected is
                ' True changes neither the field nor the change tables.
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [Series]() As string
        Get
            
        If IsAffected = False Then
            Return m_Series
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Series") Then
                        Throw New ExpressionFoundException("Series")
                End If
                m_Series = value
                DirtyFields("Series") = "Series"
                AssignmentParams("@param_Series") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [SupplierCode]() As string
        Get
            
        If IsAffected = False Then
            Return m_SupplierCode
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                        Throw New ExpressionFoundException("SupplierCode")
                End If
                m_SupplierCode = value
                DirtyFields("SupplierCode") = "SupplierCode"
                AssignmentParams("@param_SupplierCode") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [PONumber]() As Int32
        Get
            
        If IsAffected = False Then
            Return m_PONumber
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PONumber") Then
                        Throw New ExpressionFoundException("PONumber")
                End If
                m_PONumber = value
                DirtyFields("PONumber") = "PONumber"
                AssignmentParams("@param_PONumber") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No range check runs on dates here, so DateTime.MinValue is stored and recorded like any
    ''' other value if a caller assigns it.
    ''' </summary>
    Public Property [PODate]() As DateTime
        Get
            
        If IsAffected = False Then
            Return m_PODate
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PODate") Then
                        Throw New ExpressionFoundException("PODate")
                End If
                m_PODate = value
                DirtyFields("PODate") = "PODate"
                AssignmentParams("@param_PODate") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [TransNo]() As string
        Get
            
        If IsAffected = False Then
            Return m_TransNo
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                        Throw New ExpressionFoundException("TransNo")
                End If
                m_TransNo = value
                DirtyFields("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [ProductCode]() As Int32
        Get
            
        If IsAffected = False Then
            Return m_ProductCode
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                        Throw New ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = value
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams("@param_ProductCode") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [AutoPoQty]() As Double
        Get
            
        If IsAffected = False Then
            Return m_AutoPoQty
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AutoPoQty") Then
                        Throw New ExpressionFoundException("AutoPoQty")
                End If
                m_AutoPoQty = value
                DirtyFields("AutoPoQty") = "AutoPoQty"
                AssignmentParams("@param_AutoPoQty") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [OrderedQty]() As Double
        Get
            
        If IsAffected = False Then
            Return m_OrderedQty
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OrderedQty") Then
                        Throw New ExpressionFoundException("OrderedQty")
                End If
                m_OrderedQty = value
                DirtyFields("OrderedQty") = "OrderedQty"
                AssignmentParams("@param_OrderedQty") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [FreeQty]() As Double
        Get
            
        If IsAffected = False Then
            Return m_FreeQty
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FreeQty") Then
                        Throw New ExpressionFoundException("FreeQty")
                End If
                m_FreeQty = value
                DirtyFields("FreeQty") = "FreeQty"
                AssignmentParams("@param_FreeQty") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [DiscAmt]() As Double
        Get
            
        If IsAffected = False Then
            Return m_DiscAmt
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DiscAmt") Then
                        Throw New ExpressionFoundException("DiscAmt")
                End If
                m_DiscAmt = value
                DirtyFields("DiscAmt") = "DiscAmt"
                AssignmentParams("@param_DiscAmt") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [DiscPer]() As Double
        Get
            
        If IsAffected = False Then
            Return m_DiscPer
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DiscPer") Then
                        Throw New ExpressionFoundException("DiscPer")
                End If
                m_DiscPer = value
                DirtyFields("DiscPer") = "DiscPer"
                AssignmentParams("@param_DiscPer") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The property takes Int32, so a Double that a caller assigns is converted before the setter
    ''' runs. Under VB's rounding, 3.5 arrives as 4 and 2.5 arrives as 2.
    ''' </summary>
    Public Property [BulkQty]() As Int32
        Get
            
        If IsAffected = False Then
            Return m_BulkQty
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BulkQty") Then
                        Throw New ExpressionFoundException("BulkQty")
                End If
                m_BulkQty = value
                DirtyFields("BulkQty") = "BulkQty"
                AssignmentParams("@param_BulkQty") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [LooseQty]() As Double
        Get
            
        If IsAffected = False Then
            Return m_LooseQty
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LooseQty") Then
                        Throw New ExpressionFoundException("LooseQty")
                End If
                m_LooseQty = value
                DirtyFields("LooseQty") = "LooseQty"
                AssignmentParams("@param_LooseQty") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [bulkwithFraction]() As Double
        Get
            
        If IsAffected = False Then
            Return m_bulkwithFraction
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_bulkwithFraction") Then
                        Throw New ExpressionFoundException("bulkwithFraction")
                End If
                m_bulkwithFraction = value
                DirtyFields("bulkwithFraction") = "bulkwithFraction"
                AssignmentParams("@param_bulkwithFraction") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [Rate]() As Double
        Get
            
        If IsAffected = False Then
            Return m_Rate
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Rate") Then
                        Throw New ExpressionFoundException("Rate")
                End If
                m_Rate = value
                DirtyFields("Rate") = "Rate"
                AssignmentParams("@param_Rate") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [PurchaseUnit]() As Double
        Get
            
        If IsAffected = False Then
            Return m_PurchaseUnit
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
                        Throw New ExpressionFoundException("PurchaseUnit")
                End If
                m_PurchaseUnit = value
                DirtyFields("PurchaseUnit") = "PurchaseUnit"
                AssignmentParams("@param_PurchaseUnit") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [Purchasetax]() As Int32
        Get
            
        If IsAffected = False Then
            Return m_Purchasetax
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Purchasetax") Then
                        Throw New ExpressionFoundException("Purchasetax")
                End If
                m_Purchasetax = value
                DirtyFields("Purchasetax") = "Purchasetax"
                AssignmentParams("@param_Purchasetax") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [Gross]() As Double
        Get
            
        If IsAffected = False Then
            Return m_Gross
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Gross") Then
                        Throw New ExpressionFoundException("Gross")
                End If
                m_Gross = value
                DirtyFields("Gross") = "Gross"
                AssignmentParams("@param_Gross") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [Tax]() As Double
        Get
            
        If IsAffected = False Then
            Return m_Tax
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Tax") Then
                        Throw New ExpressionFoundException("Tax")
                End If
                m_Tax = value
                DirtyFields("Tax") = "Tax"
                AssignmentParams("@param_Tax") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [Net]() As Double
        Get
            
        If IsAffected = False Then
            Return m_Net
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Net") Then
                        Throw New ExpressionFoundException("Net")
                End If
                m_Net = value
                DirtyFields("Net") = "Net"
                AssignmentParams("@param_Net") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Id gets the same dirty tracking as every other column; nothing in this setter keeps it from
    ''' being changed and recorded.
    ''' </summary>
    Public Property [Id]() As Int32
        Get
            
        If IsAffected = False Then
            Return m_Id
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Id") Then
                        Throw New ExpressionFoundException("Id")
                End If
                m_Id = value
                DirtyFields("Id") = "Id"
                AssignmentParams("@param_Id") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [POTime]() As DateTime
        Get
            
        If IsAffected = False Then
            Return m_POTime
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_POTime") Then
                        Throw New ExpressionFoundException("POTime")
                End If
                m_POTime = value
                DirtyFields("POTime") = "POTime"
                AssignmentParams("@param_POTime") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [MRP]() As Double
        Get
            
        If IsAffected = False Then
            Return m_MRP
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_MRP") Then
                        Throw New ExpressionFoundException("MRP")
                End If
                m_MRP = value
                DirtyFields("MRP") = "MRP"
                AssignmentParams("@param_MRP") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [POId]() As Int32
        Get
            
        If IsAffected = False Then
            Return m_POId
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_POId") Then
                        Throw New ExpressionFoundException("POId")
                End If
                m_POId = value
                DirtyFields("POId") = "POId"
                AssignmentParams("@param_POId") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [AutoPoMode]() As Int32
        Get
            
        If IsAffected = False Then
            Return m_AutoPoMode
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AutoPoMode") Then
                        Throw New ExpressionFoundException("AutoPoMode")
                End If
                m_AutoPoMode = value
                DirtyFields("AutoPoMode") = "AutoPoMode"
                AssignmentParams("@param_AutoPoMode") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [ActualQty]() As Double
        Get
            
        If IsAffected = False Then
            Return m_ActualQty
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ActualQty") Then
                        Throw New ExpressionFoundException("ActualQty")
                End If
                m_ActualQty = value
                DirtyFields("ActualQty") = "ActualQty"
                AssignmentParams("@param_ActualQty") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [ActualFreeQty]() As Double
        Get
            
        If IsAffected = False Then
            Return m_ActualFreeQty
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ActualFreeQty") Then
                        Throw New ExpressionFoundException("ActualFreeQty")
                End If
                m_ActualFreeQty = value
                DirtyFields("ActualFreeQty") = "ActualFreeQty"
                AssignmentParams("@param_ActualFreeQty") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [PendingPoQty]() As Double
        Get
            
        If IsAffected = False Then
            Return m_PendingPoQty
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PendingPoQty") Then
                        Throw New ExpressionFoundException("PendingPoQty")
                End If
                m_PendingPoQty = value
                DirtyFields("PendingPoQty") = "PendingPoQty"
                AssignmentParams("@param_PendingPoQty") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' AssignmentParams receives the Boolean itself. m_IsROF starts as False, so on an instance
    ''' that has not been loaded the getter reports False.
    ''' </summary>
    Public Property [IsROF]() As Boolean
        Get
            
        If IsAffected = False Then
            Return m_IsROF
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsROF") Then
                        Throw New ExpressionFoundException("IsROF")
                End If
                m_IsROF = value
                DirtyFields("IsROF") = "IsROF"
                AssignmentParams("@param_IsROF") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [PoGroupId]() As Int32
        Get
            
        If IsAffected = False Then
            Return m_PoGroupId
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PoGroupId") Then
                        Throw New ExpressionFoundException("PoGroupId")
                End If
                m_PoGroupId = value
                DirtyFields("PoGroupId") = "PoGroupId"
                AssignmentParams("@param_PoGroupId") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [RefPOQty]() As Double
        Get
            
        If IsAffected = False Then
            Return m_RefPOQty
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_RefPOQty") Then
                        Throw New ExpressionFoundException("RefPOQty")
                End If
                m_RefPOQty = value
                DirtyFields("RefPOQty") = "RefPOQty"
                AssignmentParams("@param_RefPOQty") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [RefROFNos]() As string
        Get
            
        If IsAffected = False Then
            Return m_RefROFNos
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_RefROFNos") Then
                        Throw New ExpressionFoundException("RefROFNos")
                End If
                m_RefROFNos = value
                DirtyFields("RefROFNos") = "RefROFNos"
                AssignmentParams("@param_RefROFNos") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [PoReferenceNo]() As string
        Get
            
        If IsAffected = False Then
            Return m_PoReferenceNo
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PoReferenceNo") Then
                        Throw New ExpressionFoundException("PoReferenceNo")
                End If
                m_PoReferenceNo = value
                DirtyFields("PoReferenceNo") = "PoReferenceNo"
                AssignmentParams("@param_PoReferenceNo") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [TempPoReferenceNo]() As string
        Get
            
        If IsAffected = False Then
            Return m_TempPoReferenceNo
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TempPoReferenceNo") Then
                        Throw New ExpressionFoundException("TempPoReferenceNo")
                End If
                m_TempPoReferenceNo = value
                DirtyFields("TempPoReferenceNo") = "TempPoReferenceNo"
                AssignmentParams("@param_TempPoReferenceNo") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [PoReferenceDate]() As DateTime
        Get
            
        If IsAffected = False Then
            Return m_PoReferenceDate
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PoReferenceDate") Then
                        Throw New ExpressionFoundException("PoReferenceDate")
                End If
                m_PoReferenceDate = value
                DirtyFields("PoReferenceDate") = "PoReferenceDate"
                AssignmentParams("@param_PoReferenceDate") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [TempPoReferenceDate]() As DateTime
        Get
            
        If IsAffected = False Then
            Return m_TempPoReferenceDate
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TempPoReferenceDate") Then
                        Throw New ExpressionFoundException("TempPoReferenceDate")
                End If
                m_TempPoReferenceDate = value
                DirtyFields("TempPoReferenceDate") = "TempPoReferenceDate"
                AssignmentParams("@param_TempPoReferenceDate") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

    Public Property [ProductOrderId]() As Int32
        Get
            
        If IsAffected = False Then
            Return m_ProductOrderId
        Else
            Throw New NoCurrentPendingPODetailException
        End If
    
        End Get
        Set
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ProductOrderId") Then
                        Throw New ExpressionFoundException("ProductOrderId")
                End If
                m_ProductOrderId = value
                DirtyFields("ProductOrderId") = "ProductOrderId"
                AssignmentParams("@param_ProductOrderId") = value

            Else
                Throw New NoCurrentPendingPODetailException
            End If
        End Set
    End Property

#End Region
    
    
#Region "Constructors"
    
    ''' <summary>
    ''' Takes no condition: it passes the connection and optional transaction to the base
    ''' constructor and then names the table.
    ''' </summary>
    Protected Sub New(Connection As IDbConnection, Optional [Transaction] As IDbTransaction = Nothing)
        MyBase.New(Connection, [Transaction])
        ' Table is assigned after MyBase.New returns, so anything the base constructor does runs
        ' before Table holds "pendingpoDetail".
        MyBase.Table = "pendingpoDetail"
    End Sub

    ''' <summary>
    ''' Passes Condition, the transaction and IsLockRequired on to the base constructor unchanged,
    ''' then sets Table in the same order as the constructor above.
    ''' </summary>
    Protected Sub New(Condition As String, Connection As IDbConnection, Optional [Transaction] As IDbTransaction = Nothing, Optional IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, [Transaction], IsLockRequired)
        MyBase.Table = "pendingpoDetail"
    End Sub

    ''' <summary>
    ''' Copies the row the reader is positioned on into the m_ fields. It writes the fields
    ''' directly, so the setters' IsAffected and ExpressionParams checks don't run, and loading adds
    ''' no entries to DirtyFields or AssignmentParams. It is Overridable, so a derived type can
    ''' replace or extend the column reads.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(Reader As IDataReader)
        Try
            
        ' Columns are found by name, and a name missing from the reader's result makes GetOrdinal
        ' throw. The query that feeds this reader must therefore return every column read below. A
        ' NULL skips the assignment and leaves the field's earlier value.
        If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) = False Then
            ' GetValue returns Object, and VB converts it to the field's type on assignment. A
            ' value that can't convert, such as non-numeric text in a column read into an Int32
            ' field, throws InvalidCastException.
            m_SeriesTransId = Reader.GetValue(Reader.GetOrdinal("SeriesTransId"))
        End If

        ' String fields take the value as the reader returns it; a non-string value is converted
        ' to its text on assignment.
        If Reader.IsDBNull(Reader.GetOrdinal("Series")) = False Then
            m_Series = Reader.GetValue(Reader.GetOrdinal("Series"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) = False Then
            m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("PONumber")) = False Then
            m_PONumber = Reader.GetValue(Reader.GetOrdinal("PONumber"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("PODate")) = False Then
            m_PODate = Reader.GetValue(Reader.GetOrdinal("PODate"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("TransNo")) = False Then
            m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) = False Then
            m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
        End If

        ' Because NULLs are skipped per column, reusing one instance for a second row can mix
        ' values. If the second row fills AutoPoQty and leaves OrderedQty NULL, m_AutoPoQty
        ' changes and m_OrderedQty keeps the first row's value.
        If Reader.IsDBNull(Reader.GetOrdinal("AutoPoQty")) = False Then
            m_AutoPoQty = Reader.GetValue(Reader.GetOrdinal("AutoPoQty"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("OrderedQty")) = False Then
            m_OrderedQty = Reader.GetValue(Reader.GetOrdinal("OrderedQty"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) = False Then
            m_FreeQty = Reader.GetValue(Reader.GetOrdinal("FreeQty"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) = False Then
            m_DiscAmt = Reader.GetValue(Reader.GetOrdinal("DiscAmt"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) = False Then
            m_DiscPer = Reader.GetValue(Reader.GetOrdinal("DiscPer"))
        End If

        ' This is where the half-to-even rounding described at m_BulkQty happens for loaded rows.
        If Reader.IsDBNull(Reader.GetOrdinal("BulkQty")) = False Then
            m_BulkQty = Reader.GetValue(Reader.GetOrdinal("BulkQty"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("LooseQty")) = False Then
            m_LooseQty = Reader.GetValue(Reader.GetOrdinal("LooseQty"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("bulkwithFraction")) = False Then
            m_bulkwithFraction = Reader.GetValue(Reader.GetOrdinal("bulkwithFraction"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("Rate")) = False Then
            m_Rate = Reader.GetValue(Reader.GetOrdinal("Rate"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) = False Then
            m_PurchaseUnit = Reader.GetValue(Reader.GetOrdinal("PurchaseUnit"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("Purchasetax")) = False Then
            m_Purchasetax = Reader.GetValue(Reader.GetOrdinal("Purchasetax"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("Gross")) = False Then
            m_Gross = Reader.GetValue(Reader.GetOrdinal("Gross"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("Tax")) = False Then
            m_Tax = Reader.GetValue(Reader.GetOrdinal("Tax"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("Net")) = False Then
            m_Net = Reader.GetValue(Reader.GetOrdinal("Net"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("Id")) = False Then
            m_Id = Reader.GetValue(Reader.GetOrdinal("Id"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("POTime")) = False Then
            m_POTime = Reader.GetValue(Reader.GetOrdinal("POTime"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("MRP")) = False Then
            m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("POId")) = False Then
            m_POId = Reader.GetValue(Reader.GetOrdinal("POId"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("AutoPoMode")) = False Then
            m_AutoPoMode = Reader.GetValue(Reader.GetOrdinal("AutoPoMode"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("ActualQty")) = False Then
            m_ActualQty = Reader.GetValue(Reader.GetOrdinal("ActualQty"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("ActualFreeQty")) = False Then
            m_ActualFreeQty = Reader.GetValue(Reader.GetOrdinal("ActualFreeQty"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("PendingPoQty")) = False Then
            m_PendingPoQty = Reader.GetValue(Reader.GetOrdinal("PendingPoQty"))
        End If

        ' A bit column arrives as Boolean. A numeric value converts with 0 giving False and any
        ' other number giving True.
        If Reader.IsDBNull(Reader.GetOrdinal("IsROF")) = False Then
            m_IsROF = Reader.GetValue(Reader.GetOrdinal("IsROF"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("PoGroupId")) = False Then
            m_PoGroupId = Reader.GetValue(Reader.GetOrdinal("PoGroupId"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("RefPOQty")) = False Then
            m_RefPOQty = Reader.GetValue(Reader.GetOrdinal("RefPOQty"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("RefROFNos")) = False Then
            m_RefROFNos = Reader.GetValue(Reader.GetOrdinal("RefROFNos"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("PoReferenceNo")) = False Then
            m_PoReferenceNo = Reader.GetValue(Reader.GetOrdinal("PoReferenceNo"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("TempPoReferenceNo")) = False Then
            m_TempPoReferenceNo = Reader.GetValue(Reader.GetOrdinal("TempPoReferenceNo"))
        End If

        ' Dates arrive as DateTime. A NULL date on a new instance leaves the field at
        ' DateTime.MinValue, which the getter then returns.
        If Reader.IsDBNull(Reader.GetOrdinal("PoReferenceDate")) = False Then
            m_PoReferenceDate = Reader.GetValue(Reader.GetOrdinal("PoReferenceDate"))
        End If

        If Reader.IsDBNull(Reader.GetOrdinal("TempPoReferenceDate")) = False Then
            m_TempPoReferenceDate = Reader.GetValue(Reader.GetOrdinal("TempPoReferenceDate"))
        End If

        ' A new column also needs a read here. Without it, the property keeps returning the type
        ' default, or the previous row's value, after a load.
        If Reader.IsDBNull(Reader.GetOrdinal("ProductOrderId")) = False Then
            m_ProductOrderId = Reader.GetValue(Reader.GetOrdinal("ProductOrderId"))
        End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    
#End Region
    
#Region "METHODS"

    ''' <summary>
    ''' Records changes from a Hashtable of column names to values. Unlike the property setters, it
    ''' writes only DirtyFields and AssignmentParams, so the m_ fields keep their loaded values and
    ''' a getter called after this still returns the old value. Neither IsAffected nor
    ''' ExpressionParams is checked here.
    ''' </summary>
    Public Sub SetProperties(PropertyTable as Hashtable)
        Try
            Dim key As String
            ' Keys are read as strings. Two keys that differ only by spaces, such as "Net" and "N
            ' et", land on the same entries, and the one enumerated last wins; Hashtable
            ' enumeration order is not defined.
            For Each key in PropertyTable.Keys
                ' The DirtyFields key and the parameter name below both have the caller's spaces
                ' removed. For "Ordered Qty", the dirty entry is "OrderedQty" and the parameter is
                ' "@param_OrderedQty".
                DirtyFields(Replace(key.ToString(), " ", "")) = "" + Replace(key.ToString(), " ", "") + ""
                ' The caller's value is stored unchanged, with no conversion to the property's
                ' type. A string "5" given for OrderedQty stays a string here, where the
                ' OrderedQty setter would have required a Double.
                AssignmentParams("@param_" + Replace(key.ToString(), " ", "")) = PropertyTable(key)
            Next key
        Catch ex as Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills in the values of a Hashtable whose keys name properties, reading each property through
    ''' reflection on the runtime type, so properties that a derived type adds are found too. Keys
    ''' keep their original spelling; only the lookup drops spaces. Passing a table with the key
    ''' "Ordered Qty" returns with PropertyTable("Ordered Qty") set to OrderedQty's current value.
    ''' The table is changed in place.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable as Hashtable)
        Try
            Dim key As String
            Dim ObjectType As System.Type
            
            ' The entries are first copied into a separate table. Assigning through
            ' PropertyTable's indexer while enumerating PropertyTable.Keys would make that
            ' enumerator throw InvalidOperationException.
            Dim htProperties as New Hashtable
            Dim PropInfo As System.Reflection.PropertyInfo
            ObjectType = Me.GetType()
            For Each key in PropertyTable.Keys
                htProperties.Add(key, PropertyTable(key))
            Next key

            For Each key IN htProperties.Keys
                ' GetProperty matches the public property name exactly, including case, so
                ' "orderedqty" or "Orderedqty" finds nothing and reaches the throw below.
                PropInfo = ObjectType.GetProperty(Replace(key, " ", ""))
                If PropInfo IsNot Nothing Then
                    ' The getter runs here, so while IsAffected is True its
                    ' NoCurrentPendingPODetailException reaches the caller wrapped in a
                    ' TargetInvocationException. Keys handled before a failure keep their new
                    ' values, because the table is updated one key at a time.
                    PropertyTable(key) = PropInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop at that key. The message carries the
                    ' space-stripped name and "PendingPODetail" as the type, whatever the runtime
                    ' type is.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(key, " ", "") + " in type PendingPODetail",Replace(key, " ", ""), "PendingPODetail")
                    
                End If
            Next
        Catch ex as Exception
            Throw ex
        End Try
    End Sub

#End Region
    
 End Class
