Imports System
Imports System.Data

''' <summary>
'''	Represents a record of the PendingSupplierDCDetail table in the database
''' </summary>

<Serializable()>
Public MustInherit Class GenericPendingSupplierDCDetail
    Inherits Fennoren.GenericWrapper

#Region " Private Members "

    ''' <summary>
    ''' Backing values for the columns of the PendingSupplierDCDetail table. Only the property
    ''' setters and SetFieldValuesToFieldMembers write them, and only the setters record a
    ''' change in DirtyFields and AssignmentParams.
    ''' </summary>
    Private m_ID As Integer
    Private m_DCNumber As Integer
    Private m_DCDate As DateTime
    Private m_DCTime As DateTime
    Private m_SupplierCode As String
    Private m_ProductCode As Integer
    Private m_Quantity As Double
    Private m_BatchCode As Integer
    Private m_BatchDescription As String
    Private m_PurchaseUnit As Integer
    Private m_PurchasePrice As Double
    Private m_PurchaseTaxcode As Integer
    Private m_SaleUnit As Integer
    Private m_SalePrice As Double
    Private m_SaleTaxcode As Integer
    Private m_MRP As Double
    Private m_ReferenceNumber As String
    Private m_ProdDis As Double
    Private m_FreeQty As Double
    Private m_SeriesName As String
    Private m_SeriesTransID As Integer
    Private m_DiscountAmt As Double
    Private m_TransactionValidity As Boolean
    Private m_UserName As String
    Private m_IsStatisticsUpdated As Boolean
    Private m_TotalAmount As Double
    Private m_TotalTax As Double
    Private m_Expirydate As DateTime
    Private m_MainProductCode As Integer
    Private m_FreeProductCode As Integer
    Private m_FreeProductGroupId As Integer
    Private m_FreeTag As Integer
    Private m_SchemeTag As Integer
    Private m_FreeVat As Double
    Private m_TotalNet As Double
    Private m_Margin As Double
    Private m_TransNo As String
    Private m_ExiseDuty As Double
    Private m_PurchasedUOMCode As Integer
    Private m_PurchasedUOMQty As Double
    Private m_PriceUOMValue As Double

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Every property below keeps the same contract. While IsAffected is True, both the getter
    ''' and the setter throw NoCurrentPendingSupplierDCDetailException. ID gets no special
    ''' handling and is writable and marked dirty like any other column.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ' The check runs on each read, so code that reads several fields after IsAffected
            ' turns True fails on the first one.
            If Not Me.IsAffected Then
                Return m_ID
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Integer)
            ' The new value is never compared with the current one. Assigning the value
            ' already held still marks the field dirty and queues the parameter.
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_ID") Then
                    ' The key checked here and the key written to AssignmentParams below are
                    ' the same string. If they drift apart, the guard no longer protects the
                    ' value that is actually sent.
                    Throw New ExpressionFoundException("ID")
                End If

                ' The guard above runs before anything changes, so a rejected assignment
                ' leaves m_ID, DirtyFields and AssignmentParams as they were.
                m_ID = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("ID") = "ID"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_ID") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer loaded through CInt. Zero, negative and repeated numbers are stored and queued
    ''' as given, with no check here.
    ''' </summary>
    Public Property DCNumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_DCNumber
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Integer)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_DCNumber") Then
                    Throw New ExpressionFoundException("DCNumber")
                End If

                m_DCNumber = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("DCNumber") = "DCNumber"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_DCNumber") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as a full DateTime. The setter does not strip the time of day, so any time part
    ''' passed in is kept and sent.
    ''' </summary>
    Public Property DCDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_DCDate
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As DateTime)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_DCDate") Then
                    Throw New ExpressionFoundException("DCDate")
                End If

                m_DCDate = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("DCDate") = "DCDate"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_DCDate") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Also a full DateTime, separate from DCDate. The setter does not strip the date part, and
    ''' nothing here keeps DCDate and DCTime consistent.
    ''' </summary>
    Public Property DCTime() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_DCTime
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As DateTime)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_DCTime") Then
                    Throw New ExpressionFoundException("DCTime")
                End If

                m_DCTime = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("DCTime") = "DCTime"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_DCTime") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String. Nothing is accepted, stored and queued as Nothing, and no trimming or length
    ''' check is done here.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not Me.IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As String)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                End If

                m_SupplierCode = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("SupplierCode") = "SupplierCode"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No lookup is made here, so any Integer, including 0 or a negative value, is stored and
    ''' queued.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Integer)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                End If

                m_ProductCode = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("ProductCode") = "ProductCode"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_ProductCode") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double with no range check. Zero, negative values, NaN and infinities are stored and
    ''' queued exactly as passed, and the same holds for every numeric property in this class.
    ''' </summary>
    Public Property Quantity() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Quantity
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_Quantity") Then
                    Throw New ExpressionFoundException("Quantity")
                End If

                m_Quantity = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("Quantity") = "Quantity"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_Quantity") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer. A fractional column value would be rounded half to even on load.
    ''' </summary>
    Public Property BatchCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_BatchCode
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Integer)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_BatchCode") Then
                    Throw New ExpressionFoundException("BatchCode")
                End If

                m_BatchCode = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("BatchCode") = "BatchCode"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_BatchCode") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String. A NULL column on load keeps the earlier text rather than clearing it to Nothing.
    ''' </summary>
    Public Property BatchDescription() As String
        Get
            If Not Me.IsAffected Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As String)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then
                    Throw New ExpressionFoundException("BatchDescription")
                End If

                m_BatchDescription = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("BatchDescription") = "BatchDescription"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_BatchDescription") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer stored as given. No relation to SaleUnit is checked here.
    ''' </summary>
    Public Property PurchaseUnit() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Integer)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
                    Throw New ExpressionFoundException("PurchaseUnit")
                End If

                m_PurchaseUnit = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("PurchaseUnit") = "PurchaseUnit"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_PurchaseUnit") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double, so decimal amounts are approximate. For example, 0.1 + 0.2 on these values gives
    ''' 0.30000000000000004.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If Not Me.IsAffected Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                    Throw New ExpressionFoundException("PurchasePrice")
                End If

                m_PurchasePrice = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("PurchasePrice") = "PurchasePrice"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_PurchasePrice") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer code stored as given. Nothing in this class resolves it further.
    ''' </summary>
    Public Property PurchaseTaxcode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_PurchaseTaxcode
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Integer)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_PurchaseTaxcode") Then
                    Throw New ExpressionFoundException("PurchaseTaxcode")
                End If

                m_PurchaseTaxcode = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("PurchaseTaxcode") = "PurchaseTaxcode"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_PurchaseTaxcode") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer stored as given, with no check against PurchaseUnit.
    ''' </summary>
    Public Property SaleUnit() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_SaleUnit
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Integer)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_SaleUnit") Then
                    Throw New ExpressionFoundException("SaleUnit")
                End If

                m_SaleUnit = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("SaleUnit") = "SaleUnit"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_SaleUnit") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double. It is not compared with PurchasePrice or MRP here, so any value is accepted.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If Not Me.IsAffected Then
                Return m_SalePrice
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_SalePrice") Then
                    Throw New ExpressionFoundException("SalePrice")
                End If

                m_SalePrice = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("SalePrice") = "SalePrice"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_SalePrice") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer code stored as given, independent of PurchaseTaxcode.
    ''' </summary>
    Public Property SaleTaxcode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_SaleTaxcode
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Integer)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_SaleTaxcode") Then
                    Throw New ExpressionFoundException("SaleTaxcode")
                End If

                m_SaleTaxcode = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("SaleTaxcode") = "SaleTaxcode"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_SaleTaxcode") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double stored as given. No check against SalePrice or PurchasePrice is made here.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Not Me.IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                End If

                m_MRP = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("MRP") = "MRP"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_MRP") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String. Nothing and the empty string are kept as distinct values, and both are queued as
    ''' given.
    ''' </summary>
    Public Property ReferenceNumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_ReferenceNumber
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As String)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
                    Throw New ExpressionFoundException("ReferenceNumber")
                End If

                m_ReferenceNumber = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("ReferenceNumber") = "ReferenceNumber"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_ReferenceNumber") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double stored without any range check.
    ''' </summary>
    Public Property ProdDis() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ProdDis
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_ProdDis") Then
                    Throw New ExpressionFoundException("ProdDis")
                End If

                m_ProdDis = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("ProdDis") = "ProdDis"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_ProdDis") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double, independent of Quantity. Nothing here ties the two together.
    ''' </summary>
    Public Property FreeQty() As Double
        Get
            If Not Me.IsAffected Then
                Return m_FreeQty
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_FreeQty") Then
                    Throw New ExpressionFoundException("FreeQty")
                End If

                m_FreeQty = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("FreeQty") = "FreeQty"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_FreeQty") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String. It is not checked against SeriesTransID.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Not Me.IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As String)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                End If

                m_SeriesName = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("SeriesName") = "SeriesName"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_SeriesName") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer stored as given. A NULL column on load keeps the earlier value.
    ''' </summary>
    Public Property SeriesTransID() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Integer)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                End If

                m_SeriesTransID = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("SeriesTransID") = "SeriesTransID"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_SeriesTransID") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double. Nothing here ties it to ProdDis or to the totals.
    ''' </summary>
    Public Property DiscountAmt() As Double
        Get
            If Not Me.IsAffected Then
                Return m_DiscountAmt
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_DiscountAmt") Then
                    Throw New ExpressionFoundException("DiscountAmt")
                End If

                m_DiscountAmt = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("DiscountAmt") = "DiscountAmt"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_DiscountAmt") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean. A fresh object reads False until the property is set or a row with a non-NULL
    ''' value is loaded.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Boolean)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                End If

                m_TransactionValidity = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("TransactionValidity") = "TransactionValidity"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String. Nothing is accepted and queued as Nothing.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not Me.IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As String)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                End If

                m_UserName = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("UserName") = "UserName"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_UserName") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean loaded with CBool, so any non-zero column value reads as True.
    ''' </summary>
    Public Property IsStatisticsUpdated() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsStatisticsUpdated
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Boolean)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") Then
                    Throw New ExpressionFoundException("IsStatisticsUpdated")
                End If

                m_IsStatisticsUpdated = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("IsStatisticsUpdated") = "IsStatisticsUpdated"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_IsStatisticsUpdated") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A stored value, not recalculated when Quantity, prices or discounts change. It must be
    ''' assigned explicitly to stay consistent with them.
    ''' </summary>
    Public Property TotalAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TotalAmount
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_TotalAmount") Then
                    Throw New ExpressionFoundException("TotalAmount")
                End If

                m_TotalAmount = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("TotalAmount") = "TotalAmount"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_TotalAmount") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A stored value like TotalAmount, not recalculated from the tax codes or prices.
    ''' </summary>
    Public Property TotalTax() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TotalTax
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_TotalTax") Then
                    Throw New ExpressionFoundException("TotalTax")
                End If

                m_TotalTax = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("TotalTax") = "TotalTax"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_TotalTax") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not nullable. A NULL column leaves DateTime.MinValue on a fresh object, so a row without
    ''' a date and a value set to DateTime.MinValue look the same.
    ''' </summary>
    Public Property Expirydate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_Expirydate
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As DateTime)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_Expirydate") Then
                    Throw New ExpressionFoundException("Expirydate")
                End If

                m_Expirydate = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("Expirydate") = "Expirydate"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_Expirydate") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer stored as given, with no check against ProductCode.
    ''' </summary>
    Public Property MainProductCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_MainProductCode
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Integer)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_MainProductCode") Then
                    Throw New ExpressionFoundException("MainProductCode")
                End If

                m_MainProductCode = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("MainProductCode") = "MainProductCode"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_MainProductCode") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer stored as given, with no check against ProductCode or MainProductCode.
    ''' </summary>
    Public Property FreeProductCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_FreeProductCode
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Integer)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_FreeProductCode") Then
                    Throw New ExpressionFoundException("FreeProductCode")
                End If

                m_FreeProductCode = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("FreeProductCode") = "FreeProductCode"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_FreeProductCode") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer stored as given. A NULL column on load keeps the earlier value.
    ''' </summary>
    Public Property FreeProductGroupId() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_FreeProductGroupId
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Integer)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_FreeProductGroupId") Then
                    Throw New ExpressionFoundException("FreeProductGroupId")
                End If

                m_FreeProductGroupId = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("FreeProductGroupId") = "FreeProductGroupId"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_FreeProductGroupId") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer stored as given. No set of allowed values is enforced here.
    ''' </summary>
    Public Property FreeTag() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_FreeTag
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Integer)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_FreeTag") Then
                    Throw New ExpressionFoundException("FreeTag")
                End If

                m_FreeTag = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("FreeTag") = "FreeTag"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_FreeTag") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer stored as given. No set of allowed values is enforced here.
    ''' </summary>
    Public Property SchemeTag() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_SchemeTag
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Integer)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_SchemeTag") Then
                    Throw New ExpressionFoundException("SchemeTag")
                End If

                m_SchemeTag = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("SchemeTag") = "SchemeTag"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_SchemeTag") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double, independent of TotalTax. Neither is derived from the other here.
    ''' </summary>
    Public Property FreeVat() As Double
        Get
            If Not Me.IsAffected Then
                Return m_FreeVat
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_FreeVat") Then
                    Throw New ExpressionFoundException("FreeVat")
                End If

                m_FreeVat = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("FreeVat") = "FreeVat"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_FreeVat") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A stored value, not recalculated from the other amounts.
    ''' </summary>
    Public Property TotalNet() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TotalNet
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_TotalNet") Then
                    Throw New ExpressionFoundException("TotalNet")
                End If

                m_TotalNet = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("TotalNet") = "TotalNet"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_TotalNet") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double stored as given. It is not derived from the prices here.
    ''' </summary>
    Public Property Margin() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Margin
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_Margin") Then
                    Throw New ExpressionFoundException("Margin")
                End If

                m_Margin = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("Margin") = "Margin"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_Margin") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String, separate from ReferenceNumber and SeriesName. Nothing is accepted.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not Me.IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As String)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                End If

                m_TransNo = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("TransNo") = "TransNo"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_TransNo") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double stored as given. It is not included in any total by this class.
    ''' </summary>
    Public Property ExiseDuty() As Double
        Get
            If Not Me.IsAffected Then
                Return m_ExiseDuty
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                ' if an expression is already built for a field assignment, the f/w will not allow direct assignment
                If ExpressionParams.ContainsKey("@param_ExiseDuty") Then
                    Throw New ExpressionFoundException("ExiseDuty")
                End If

                m_ExiseDuty = Value

                ' when the user assigns a field value, the field is marked as dirty(compared to what is in db)
                Me.DirtyFields("ExiseDuty") = "ExiseDuty"

                ' AssignmentParams collection holds the field values to be assigned to database before making any db calls
                ' at the time of calling base.Add or base.Update in this class, 
                ' all the parameter values stored in the AssignmentParams collection will be added to the 
                ' corresponding dbCommand objects
                AssignmentParams("@param_ExiseDuty") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    Public Property PurchasedUOMCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_PurchasedUOMCode
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasedUOMCode") Then
                    Throw New ExpressionFoundException("PurchasedUOMCode")
                End If

                m_PurchasedUOMCode = Value

                Me.DirtyFields("PurchasedUOMCode") = "PurchasedUOMCode"

                AssignmentParams("@param_PurchasedUOMCode") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    Public Property PurchasedUOMQty() As Double
        Get
            If Not Me.IsAffected Then
                Return m_PurchasedUOMQty
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasedUOMQty") Then
                    Throw New ExpressionFoundException("PurchasedUOMQty")
                End If

                m_PurchasedUOMQty = Value

                Me.DirtyFields("PurchasedUOMQty") = "PurchasedUOMQty"

                AssignmentParams("@param_PurchasedUOMQty") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

    Public Property PriceUOMValue() As Double
        Get
            If Not Me.IsAffected Then
                Return m_PriceUOMValue
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PriceUOMValue") Then
                    Throw New ExpressionFoundException("PriceUOMValue")
                End If

                m_PriceUOMValue = Value

                Me.DirtyFields("PriceUOMValue") = "PriceUOMValue"

                AssignmentParams("@param_PriceUOMValue") = Value
            Else
                Throw New NoCurrentPendingSupplierDCDetailException
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Instantiates a new instance of GenericPendingSupplierDCDetail. Protected.
    ''' </summary>
    ''' <remarks>
    ''' Protected. Should be overridden by an inheriting class
    ''' </remarks>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' MyBase.New has to come first, so the base constructor runs before Table holds
        ' "PendingSupplierDCDetail". Anything it does with Table sees the value from before
        ' this assignment.
        MyBase.New(Connection, Transaction)

        ' This name is also the one quoted in the missing-column error raised by
        ' SetFieldValuesToFieldMembers.
        Me.Table = "PendingSupplierDCDetail"
    End Sub

    ''' <summary>
    ''' Initializes the class with the given parameters. Protected
    ''' </summary>
    ''' <remarks>
    ''' Protected. Should be overridden by an inheriting class
    ''' </remarks>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition and IsLockRequired are only passed on to the base class. This class never
        ' reads them, and Table is again assigned only after the base constructor returns.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        Me.Table = "PendingSupplierDCDetail"
    End Sub

#End Region

#Region " Helper Functions "

    ''' <summary>
    ''' Copies the current row of Reader into the backing fields. Reader must already be on a
    ''' row, because this method never calls Read. It writes the m_ fields directly and bypasses
    ''' the setters. The IsAffected and expression checks therefore do not apply, and nothing is
    ''' added to DirtyFields or AssignmentParams, so a loaded value counts as matching the
    ''' database. An override that skips this base version leaves all of these fields unloaded.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' If one column fails, the columns before it already hold their new values and the
        ' later ones keep their old values. The object is left partly loaded, and the reader
        ' is closed in either catch.
        Try
            ' A NULL column is skipped, not reset. Loading a second row into the same object
            ' can carry a value over from the first row, and a fresh object keeps the type
            ' default: 0, False, Nothing or DateTime.MinValue. Each ordinal is looked up
            ' twice, once for the NULL test and once for the read.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                ' CInt rounds half to even when the column value has a fraction, so 2.5 gives
                ' 2 and 3.5 gives 4. A value outside the Int32 range raises OverflowException,
                ' which the general catch handles.
                m_ID = CInt(Reader.GetValue(Reader.GetOrdinal("ID")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DCNumber")) Then
                m_DCNumber = CInt(Reader.GetValue(Reader.GetOrdinal("DCNumber")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DCDate")) Then
                ' CDate takes a DateTime value as is. A string value is parsed with the
                ' current culture, so the same text can read as a different date under other
                ' regional settings.
                m_DCDate = CDate(Reader.GetValue(Reader.GetOrdinal("DCDate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DCTime")) Then
                m_DCTime = CDate(Reader.GetValue(Reader.GetOrdinal("DCTime")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                ' CStr turns a non-string column value into text, so a numeric 42 becomes
                ' "42".
                m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
                ' CDbl stores the nearest Double, so a decimal 0.1 from the column is held
                ' only approximately.
                m_Quantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Quantity")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
                m_BatchCode = CInt(Reader.GetValue(Reader.GetOrdinal("BatchCode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
                m_BatchDescription = CStr(Reader.GetValue(Reader.GetOrdinal("BatchDescription")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
                m_PurchaseUnit = CInt(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
                m_PurchasePrice = CDbl(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxcode")) Then
                m_PurchaseTaxcode = CInt(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxcode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
                m_SaleUnit = CInt(Reader.GetValue(Reader.GetOrdinal("SaleUnit")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
                m_SalePrice = CDbl(Reader.GetValue(Reader.GetOrdinal("SalePrice")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleTaxcode")) Then
                m_SaleTaxcode = CInt(Reader.GetValue(Reader.GetOrdinal("SaleTaxcode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = CDbl(Reader.GetValue(Reader.GetOrdinal("MRP")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
                m_ReferenceNumber = CStr(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProdDis")) Then
                m_ProdDis = CDbl(Reader.GetValue(Reader.GetOrdinal("ProdDis")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
                m_FreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeQty")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                m_SeriesTransID = CInt(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmt")) Then
                m_DiscountAmt = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscountAmt")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                ' CBool on a number gives False for zero and True for anything else, so 1 and
                ' -1 both read as True.
                m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsStatisticsUpdated")) Then
                m_IsStatisticsUpdated = CBool(Reader.GetValue(Reader.GetOrdinal("IsStatisticsUpdated")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
                m_TotalAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalAmount")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalTax")) Then
                m_TotalTax = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalTax")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) Then
                m_Expirydate = CDate(Reader.GetValue(Reader.GetOrdinal("Expirydate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MainProductCode")) Then
                m_MainProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("MainProductCode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode")) Then
                m_FreeProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("FreeProductCode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupId")) Then
                m_FreeProductGroupId = CInt(Reader.GetValue(Reader.GetOrdinal("FreeProductGroupId")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) Then
                m_FreeTag = CInt(Reader.GetValue(Reader.GetOrdinal("FreeTag")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeTag")) Then
                m_SchemeTag = CInt(Reader.GetValue(Reader.GetOrdinal("SchemeTag")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeVat")) Then
                m_FreeVat = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeVat")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then
                m_TotalNet = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalNet")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then
                m_Margin = CDbl(Reader.GetValue(Reader.GetOrdinal("Margin")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ExiseDuty")) Then
                m_ExiseDuty = CDbl(Reader.GetValue(Reader.GetOrdinal("ExiseDuty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasedUOMCode")) Then
                m_PurchasedUOMCode = CInt(Reader.GetValue(Reader.GetOrdinal("PurchasedUOMCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasedUOMQty")) Then
                m_PurchasedUOMQty = CDbl(Reader.GetValue(Reader.GetOrdinal("PurchasedUOMQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PriceUOMValue")) Then
                m_PriceUOMValue = CDbl(Reader.GetValue(Reader.GetOrdinal("PriceUOMValue")))
            End If

        Catch ex As System.IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a column the reader does not
            ' have, and its message goes into the text naming the missing field and this
            ' table. The reader is closed first, so the caller cannot read further rows from
            ' it after this failure.
            Reader.Close()
            Throw New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As System.Exception
            ' Any other failure also closes the reader before the exception leaves, for
            ' example InvalidCastException or OverflowException from the conversions below.
            ' This catch has to stay after the IndexOutOfRangeException one, or that handler
            ' would never be reached.
            Reader.Close()
            Throw ex
        End Try
    End Sub

#End Region

End Class
