' Represents one row of the L_pendingsalesorderdetails table as seven typed fields on top of
' Fennoren.GenericWrapper. These are an order number and date, a product code, three quantities
' and OrgCode. A row enters through SetFieldValuesToFieldMembers, which copies a reader row into
' the private fields. Updates leave through the setters or SetProperties, which record the column
' in DirtyFields and its value in AssignmentParams as "@param_" plus the column name.
' GetProperties reads current values back by reflection, and every accessor throws
' NoCurrentL_pendingsalesorderdetailException once IsAffected is true.
Imports System.Reflection
Imports Fennoren


<Serializable()> _
Public MustInherit Class GenericL_pendingsalesorderdetail

    Inherits Fennoren.GenericWrapper
    
#Region "Generated Properties - L_pendingsalesorderdetail"
    ''' <summary>
    ''' OrderNo is a String, so unlike the numeric fields it starts as Nothing and stays Nothing
    ''' when the reader column is NULL.
    ''' </summary>
    Private m_OrderNo As String
    Public Property OrderNo() As String
        Get
            If Not IsAffected Then
                Return m_OrderNo
            End If
            Throw New NoCurrentL_pendingsalesorderdetailException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' A parameter already bound in ExpressionParams blocks a plain assignment, so a
                ' column is never queued with both an expression and a value.
                If ExpressionParams.ContainsKey("@param_OrderNo") Then
                    Throw New Fennoren.ExpressionFoundException("OrderNo")
                End If
                
                m_OrderNo = Value
                
                ' Only the bare column name is used as the DirtyFields key, so setting OrderNo
                ' repeatedly overwrites one entry rather than adding more.
                DirtyFields("OrderNo") = "OrderNo"
                AssignmentParams.Item("@param_OrderNo") = Value
                
            Else
                Throw New NoCurrentL_pendingsalesorderdetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' When OrderDate is NULL in the reader, a fresh instance keeps DateTime's default value here.
    ''' </summary>
    Private m_OrderDate As DateTime
    Public Property OrderDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_OrderDate
            End If
            Throw New NoCurrentL_pendingsalesorderdetailException
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderDate") Then
                    Throw New Fennoren.ExpressionFoundException("OrderDate")
                End If
                
                m_OrderDate = Value
                
                DirtyFields("OrderDate") = "OrderDate"
                AssignmentParams.Item("@param_OrderDate") = Value
                
            Else
                Throw New NoCurrentL_pendingsalesorderdetailException
            End If
        End Set
    End Property

    Private m_ProductCode As Int32
    Public Property ProductCode() As Int32
        Get
            If Not IsAffected Then
                Return m_ProductCode
            End If
            Throw New NoCurrentL_pendingsalesorderdetailException
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New Fennoren.ExpressionFoundException("ProductCode")
                End If
                
                m_ProductCode = Value
                
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams.Item("@param_ProductCode") = Value
                
            Else
                Throw New NoCurrentL_pendingsalesorderdetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' OrderQty, PendingOrderQty and ProcessedOrderQty are set independently. No code here keeps
    ''' the pending and processed amounts consistent with the ordered amount.
    ''' </summary>
    Private m_OrderQty As Double
    Public Property OrderQty() As Double
        Get
            If Not IsAffected Then
                Return m_OrderQty
            End If
            Throw New NoCurrentL_pendingsalesorderdetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderQty") Then
                    Throw New Fennoren.ExpressionFoundException("OrderQty")
                End If
                
                m_OrderQty = Value
                
                DirtyFields("OrderQty") = "OrderQty"
                AssignmentParams.Item("@param_OrderQty") = Value
                
            Else
                Throw New NoCurrentL_pendingsalesorderdetailException
            End If
        End Set
    End Property

    Private m_PendingOrderQty As Double
    Public Property PendingOrderQty() As Double
        Get
            If Not IsAffected Then
                Return m_PendingOrderQty
            End If
            Throw New NoCurrentL_pendingsalesorderdetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PendingOrderQty") Then
                    Throw New Fennoren.ExpressionFoundException("PendingOrderQty")
                End If
                
                m_PendingOrderQty = Value
                
                DirtyFields("PendingOrderQty") = "PendingOrderQty"
                AssignmentParams.Item("@param_PendingOrderQty") = Value
                
            Else
                Throw New NoCurrentL_pendingsalesorderdetailException
            End If
        End Set
    End Property

    Private m_ProcessedOrderQty As Double
    Public Property ProcessedOrderQty() As Double
        Get
            If Not IsAffected Then
                Return m_ProcessedOrderQty
            End If
            Throw New NoCurrentL_pendingsalesorderdetailException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProcessedOrderQty") Then
                    Throw New Fennoren.ExpressionFoundException("ProcessedOrderQty")
                End If
                
                m_ProcessedOrderQty = Value
                
                DirtyFields("ProcessedOrderQty") = "ProcessedOrderQty"
                AssignmentParams.Item("@param_ProcessedOrderQty") = Value
                
            Else
                Throw New NoCurrentL_pendingsalesorderdetailException
            End If
        End Set
    End Property

    Private m_OrgCode As Int32
    Public Property OrgCode() As Int32
        Get
            If Not IsAffected Then
                Return m_OrgCode
            End If
            Throw New NoCurrentL_pendingsalesorderdetailException
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrgCode") Then
                    Throw New Fennoren.ExpressionFoundException("OrgCode")
                End If
                
                m_OrgCode = Value
                
                DirtyFields("OrgCode") = "OrgCode"
                AssignmentParams.Item("@param_OrgCode") = Value
                
            Else
                Throw New NoCurrentL_pendingsalesorderdetailException
            End If
        End Set
    End Property

#End Region
#Region "Properties"
#End Region
 
 #Region "Constructors and Members"
    ''' <summary>
    ''' Table is the plural "L_pendingsalesorderdetails", while GetProperties names the singular
    ''' "L_pendingsalesorderdetail" in its exception.
    ''' </summary>
    Protected Sub New(ByVal Connection as IDbConnection, Optional ByVal Transaction as IDbTransaction = nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "L_pendingsalesorderdetails"
        
    End Sub
''' <summary>
''' Condition, Transaction and IsLockRequired go to the base constructor unchanged, and Table is
''' assigned only after that constructor returns.
''' </summary>
Protected Sub New(ByVal Condition As String, ByVal Connection as IDbConnection, Optional ByVal Transaction as IDbTransaction = nothing, Optional ByVal IsLockRequired as Boolean = false)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "L_pendingsalesorderdetails"
        
    End Sub

#End Region

    ''' <summary>
    ''' Fills the private fields from the reader's current row without going through the setters, so
    ''' nothing becomes dirty and ExpressionParams is not consulted. A NULL column leaves its field
    ''' as it was. Every column named here must exist in the reader, because GetOrdinal fails for a
    ''' name it does not know.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not (Reader).IsDBNull((Reader).GetOrdinal("OrderNo")) Then
                Me.m_OrderNo = CStr((Reader).GetValue((Reader).GetOrdinal("OrderNo")))
            End If
            
            If Not (Reader).IsDBNull((Reader).GetOrdinal("OrderDate")) Then
                Me.m_OrderDate = CDate((Reader).GetValue((Reader).GetOrdinal("OrderDate")))
            End If
            
            If Not (Reader).IsDBNull((Reader).GetOrdinal("ProductCode")) Then
                ' CInt rounds half to even, so a stored 7.5 becomes 8 and 6.5 becomes 6.
                Me.m_ProductCode = CInt((Reader).GetValue((Reader).GetOrdinal("ProductCode")))
            End If
            
            If Not (Reader).IsDBNull((Reader).GetOrdinal("OrderQty")) Then
                ' CDbl turns a decimal column value such as 12.5 into the Double 12.5.
                Me.m_OrderQty = CDbl((Reader).GetValue((Reader).GetOrdinal("OrderQty")))
            End If
            
            If Not (Reader).IsDBNull((Reader).GetOrdinal("PendingOrderQty")) Then
                Me.m_PendingOrderQty = CDbl((Reader).GetValue((Reader).GetOrdinal("PendingOrderQty")))
            End If
            
            If Not (Reader).IsDBNull((Reader).GetOrdinal("ProcessedOrderQty")) Then
                Me.m_ProcessedOrderQty = CDbl((Reader).GetValue((Reader).GetOrdinal("ProcessedOrderQty")))
            End If
            
            If Not (Reader).IsDBNull((Reader).GetOrdinal("OrgCode")) Then
                Me.m_OrgCode = CInt((Reader).GetValue((Reader).GetOrdinal("OrgCode")))
            End If
            
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    
    ''' <summary>
    ''' Accepts any keys without checking them against the declared properties, and skips the
    ''' IsAffected and ExpressionParams checks that the setters make. The private fields are not
    ''' updated, so OrderQty still returns the reader's value after "Order Qty" is set here.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String
        Try
        
            ' The keys are enumerated straight from the Hashtable, so the order in which entries
            ' reach DirtyFields and AssignmentParams is not fixed.
            For Each PropertyName In PropertyTable.Keys
                
                Me.DirtyFields(Replace(PropertyName.ToString, " ", "")) = "" & Replace(PropertyName.ToString, " ", "") & ""
                ' Spaces are removed from both the parameter name and the dirty key. "Order Qty"
                ' becomes dirty key "OrderQty" and parameter "@param_OrderQty".
                Me.AssignmentParams.Item("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
                
            Next
             
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    
    ''' <summary>
    ''' Fills each existing key of PropertyTable with the matching property's current value, found
    ''' on the runtime type so that subclass properties count too. The table is passed ByRef, but
    ''' only its entries change. The caller's Hashtable object is never replaced.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String
        Dim [Property] As PropertyInfo
        Dim Instance As Type
        Dim LookupTable As New Hashtable
        Try
            Instance = Me.GetType
            
            ' Enumerating this copy lets the second loop assign into PropertyTable without
            ' changing the collection being enumerated.
            For Each PropertyName In PropertyTable.Keys
                LookupTable.Add(PropertyName, PropertyTable(PropertyName))
            Next
            
            For Each PropertyName In LookupTable.Keys
                ' Spaces are removed for the lookup only, and Type.GetProperty matches
                ' case-sensitively, so "order qty" is not found.
                [Property] = Instance.GetProperty(Replace(PropertyName, " ", ""))
                If [Property] IsNot Nothing Then
                    ' Values go back under the caller's original key. "Pending Order Qty" receives
                    ' the value of PendingOrderQty and keeps its spaces.
                    PropertyTable(PropertyName) = [Property].GetValue(Me, Nothing)
                Else
                    ' The first unmatched name ends the loop with this exception, and keys
                    ' processed earlier keep the values already written to them.
                    Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type L_pendingsalesorderdetail", Replace(PropertyName, " ", ""), "L_pendingsalesorderdetail")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    
End Class
