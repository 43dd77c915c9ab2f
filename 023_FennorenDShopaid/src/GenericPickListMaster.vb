' Holds one row of the PickListMaster table as typed fields, on top of GenericWrapper, which
' supplies the IsAffected flag, the Table name and the ExpressionParams, AssignmentParams and
' DirtyFields collections used here. A row comes in through SetFieldValuesToFieldMembers, which
' looks up each column of an IDataReader by name and copies every non-null value into its private
' field. Each property getter returns its field, and each setter stores the new value, records the
' field name in DirtyFields and queues the value in AssignmentParams under an "@param_" key. A
' field that already has an "@param_" entry in ExpressionParams cannot be set this way. Once
' IsAffected is True, reading or writing any property throws NoCurrentPickListMasterException.
Imports Fennoren
''' <summary>
''' MustInherit, so an instance exists only through a derived class that calls one of the two
''' protected constructors. Serializable lets the field values be serialized with the object, which
''' for binary serialization also needs GenericWrapper to be serializable.
''' </summary>
<Serializable()> Public MustInherit Class GenericPickListMaster
	Inherits GenericWrapper

#Region "File Class GenericPickListMaster extends GenericWrapper"
#Region "Members for field LocationId"

''' <summary>
''' Backing field for LocationId. It stays at the Integer default of 0 until the setter runs or a
''' non-null LocationId column is read.
''' </summary>
Private m_LocationId As Integer


	''' <summary>
	''' The pattern here is repeated by each property in the class: the getter answers only while
	''' IsAffected is False, and the setter checks, stores and records in a fixed order. The steps
	''' are explained once here.
	''' </summary>
	Public Property LocationId() As Integer
		Get
                ' IsAffected is inherited state. While it is True the getter throws instead of
                ' returning the field, so code that reads properties has to handle
                ' NoCurrentPickListMasterException.
                If Not IsAffected Then
                    Return m_LocationId
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Integer)
            ' IsAffected is tested before anything else. When it is True, the Else branch throws
            ' and the field, DirtyFields and AssignmentParams are all left unchanged.
            If Not IsAffected Then
                ' If ExpressionParams already holds "@param_LocationId", the field cannot also
                ' take a plain value. The check comes before the assignment, so a rejected set
                ' throws ExpressionFoundException("LocationId") and changes nothing.
                If ExpressionParams.ContainsKey("@param_LocationId") Then
                    Throw New Fennoren.ExpressionFoundException("LocationId")
                End If
                ' Example: setting LocationId to 7 gives m_LocationId = 7,
                ' DirtyFields("LocationId") = "LocationId" and
                ' AssignmentParams("@param_LocationId") = 7. Setting it again to 9 writes the same
                ' two keys again, so each collection still holds one entry for this field, and the
                ' queued value is now 9.
                m_LocationId = Value
				' DirtyFields uses the property name both as key and as value, so it works as a
				' set of changed field names, and repeated sets do not add duplicates.
				DirtyFields("LocationId") = "LocationId"
				'Sets the value of the parameter
                AssignmentParams("@param_LocationId") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field PLNumber"

''' <summary>
''' Integer field, 0 until set or loaded. The reader fills it with CInt, which rounds a fractional
''' value half to even; for example, a column value of 2.5 would become 2.
''' </summary>
Private m_PLNumber As Integer


	Public Property PLNumber() As Integer
		Get
                If Not IsAffected Then
                    Return m_PLNumber
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PLNumber") Then
                    Throw New Fennoren.ExpressionFoundException("PLNumber")
                End If
                m_PLNumber = Value
				DirtyFields("PLNumber") = "PLNumber"
				'Sets the value of the parameter
                AssignmentParams("@param_PLNumber") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field PLDate"

''' <summary>
''' DateTime is a value type, so this field is never Nothing. Before it is loaded or set it holds
''' the DateTime default value, and a null PLDate column leaves that default in place.
''' </summary>
Private m_PLDate As System.DateTime


	''' <summary>
	''' The setter stores and queues the whole DateTime as given. It removes no time part, so PLDate
	''' can carry a time of day if the caller passes one.
	''' </summary>
	Public Property PLDate() As System.DateTime
		Get
                If Not IsAffected Then
                    Return m_PLDate
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PLDate") Then
                    Throw New Fennoren.ExpressionFoundException("PLDate")
                End If
                m_PLDate = Value
				DirtyFields("PLDate") = "PLDate"
				'Sets the value of the parameter
                AssignmentParams("@param_PLDate") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field PLTime"

''' <summary>
''' Also a full DateTime, loaded with CDate just like PLDate, so in memory both fields have a date
''' part and a time part.
''' </summary>
Private m_PLTime As System.DateTime


	''' <summary>
	''' Kept separate from PLDate. Neither property reads or changes the other, so any agreement
	''' between the two values depends on what is loaded or set.
	''' </summary>
	Public Property PLTime() As System.DateTime
		Get
                If Not IsAffected Then
                    Return m_PLTime
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                ' As for each field, an existing "@param_PLTime" entry in ExpressionParams blocks
                ' the plain assignment. The exception carries the bare name "PLTime", not the
                ' parameter key.
                If ExpressionParams.ContainsKey("@param_PLTime") Then
                    Throw New Fennoren.ExpressionFoundException("PLTime")
                End If
                m_PLTime = Value
				DirtyFields("PLTime") = "PLTime"
				'Sets the value of the parameter
                AssignmentParams("@param_PLTime") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field UserName"

''' <summary>
''' String fields start as Nothing. A null UserName column keeps Nothing, not an empty string, so
''' code that reads UserName must allow for Nothing.
''' </summary>
Private m_UserName As String


	Public Property UserName() As String
		Get
                If Not IsAffected Then
                    Return m_UserName
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New Fennoren.ExpressionFoundException("UserName")
                End If
                ' The setter does not check for Nothing or length. The value is stored and queued
                ' in AssignmentParams exactly as passed, including Nothing.
                m_UserName = Value
				DirtyFields("UserName") = "UserName"
				'Sets the value of the parameter
                AssignmentParams("@param_UserName") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field SalesItems"

''' <summary>
''' Integer count field. A null SalesItems column leaves it at 0 on a fresh object, so 0 can mean
''' either zero or no value in the row.
''' </summary>
Private m_SalesItems As Integer


	Public Property SalesItems() As Integer
		Get
                If Not IsAffected Then
                    Return m_SalesItems
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesItems") Then
                    Throw New Fennoren.ExpressionFoundException("SalesItems")
                End If
                m_SalesItems = Value
				DirtyFields("SalesItems") = "SalesItems"
				'Sets the value of the parameter
                AssignmentParams("@param_SalesItems") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field SalesQuantity"

''' <summary>
''' Double field. The reader converts the column with CDbl, so a decimal column value becomes binary
''' floating point, and a value such as 0.1 is held only approximately.
''' </summary>
Private m_SalesQuantity As Double


	''' <summary>
	''' Reads and writes a Double. Since the value is queued as a Double, any rounding already
	''' present in the field goes to AssignmentParams unchanged.
	''' </summary>
	Public Property SalesQuantity() As Double
		Get
                If Not IsAffected Then
                    Return m_SalesQuantity
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesQuantity") Then
                    Throw New Fennoren.ExpressionFoundException("SalesQuantity")
                End If
                m_SalesQuantity = Value
				DirtyFields("SalesQuantity") = "SalesQuantity"
				'Sets the value of the parameter
                AssignmentParams("@param_SalesQuantity") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field SalesGross"

''' <summary>
''' Gross, tax and amount for sales are three independent Doubles. The class does not compute one
''' from the others.
''' </summary>
Private m_SalesGross As Double


	''' <summary>
	''' Setting SalesGross does not change SalesTax or SalesAmount. Each setter touches only its own
	''' field and its own DirtyFields and AssignmentParams entries.
	''' </summary>
	Public Property SalesGross() As Double
		Get
                If Not IsAffected Then
                    Return m_SalesGross
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesGross") Then
                    Throw New Fennoren.ExpressionFoundException("SalesGross")
                End If
                m_SalesGross = Value
				DirtyFields("SalesGross") = "SalesGross"
				'Sets the value of the parameter
                AssignmentParams("@param_SalesGross") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field SalesTax"

''' <summary>
''' Double field filled by CDbl from the SalesTax column. A null column leaves 0.0 on a fresh
''' object.
''' </summary>
Private m_SalesTax As Double


	Public Property SalesTax() As Double
		Get
                If Not IsAffected Then
                    Return m_SalesTax
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesTax") Then
                    Throw New Fennoren.ExpressionFoundException("SalesTax")
                End If
                m_SalesTax = Value
				DirtyFields("SalesTax") = "SalesTax"
				'Sets the value of the parameter
                AssignmentParams("@param_SalesTax") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field SalesAmount"

''' <summary>
''' Holds only what was loaded or assigned. For example, after SalesGross = 100 and SalesTax = 5,
''' SalesAmount is still whatever it held before.
''' </summary>
Private m_SalesAmount As Double


	Public Property SalesAmount() As Double
		Get
                If Not IsAffected Then
                    Return m_SalesAmount
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesAmount") Then
                    Throw New Fennoren.ExpressionFoundException("SalesAmount")
                End If
                m_SalesAmount = Value
				DirtyFields("SalesAmount") = "SalesAmount"
				'Sets the value of the parameter
                AssignmentParams("@param_SalesAmount") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field ReturnItems"

''' <summary>
''' Integer field for ReturnItems, loaded with CInt. It is a separate field from SalesItems, and the
''' class never sets either one from the other.
''' </summary>
Private m_ReturnItems As Integer


	Public Property ReturnItems() As Integer
		Get
                If Not IsAffected Then
                    Return m_ReturnItems
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnItems") Then
                    Throw New Fennoren.ExpressionFoundException("ReturnItems")
                End If
                m_ReturnItems = Value
				DirtyFields("ReturnItems") = "ReturnItems"
				'Sets the value of the parameter
                AssignmentParams("@param_ReturnItems") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field ReturnQuantity"

''' <summary>
''' Double like SalesQuantity, loaded with CDbl. Return figures are kept in their own fields and do
''' not adjust the sales fields.
''' </summary>
Private m_ReturnQuantity As Double


	Public Property ReturnQuantity() As Double
		Get
                If Not IsAffected Then
                    Return m_ReturnQuantity
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnQuantity") Then
                    Throw New Fennoren.ExpressionFoundException("ReturnQuantity")
                End If
                m_ReturnQuantity = Value
				DirtyFields("ReturnQuantity") = "ReturnQuantity"
				'Sets the value of the parameter
                AssignmentParams("@param_ReturnQuantity") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field ReturnGross"

''' <summary>
''' Double field for ReturnGross, with the same loading and defaults as the other Double fields.
''' </summary>
Private m_ReturnGross As Double


	Public Property ReturnGross() As Double
		Get
                If Not IsAffected Then
                    Return m_ReturnGross
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnGross") Then
                    Throw New Fennoren.ExpressionFoundException("ReturnGross")
                End If
                m_ReturnGross = Value
				DirtyFields("ReturnGross") = "ReturnGross"
				'Sets the value of the parameter
                AssignmentParams("@param_ReturnGross") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field ReturnTax"

''' <summary>
''' Double field for ReturnTax. A null column keeps the earlier value when the same object is loaded
''' again.
''' </summary>
Private m_ReturnTax As Double


	Public Property ReturnTax() As Double
		Get
                If Not IsAffected Then
                    Return m_ReturnTax
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnTax") Then
                    Throw New Fennoren.ExpressionFoundException("ReturnTax")
                End If
                m_ReturnTax = Value
				DirtyFields("ReturnTax") = "ReturnTax"
				'Sets the value of the parameter
                AssignmentParams("@param_ReturnTax") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field ReturnAmount"

''' <summary>
''' Holds only what was loaded or set. Nothing in this class derives it from ReturnGross and
''' ReturnTax.
''' </summary>
Private m_ReturnAmount As Double


	Public Property ReturnAmount() As Double
		Get
                If Not IsAffected Then
                    Return m_ReturnAmount
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnAmount") Then
                    Throw New Fennoren.ExpressionFoundException("ReturnAmount")
                End If
                m_ReturnAmount = Value
				DirtyFields("ReturnAmount") = "ReturnAmount"
				'Sets the value of the parameter
                AssignmentParams("@param_ReturnAmount") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field FreeQty"

''' <summary>
''' An Integer, unlike the Double quantity fields. CInt in the reader rounds half to even, so a
''' column value of 3.5 becomes 4 and 4.5 becomes 4.
''' </summary>
Private m_FreeQty As Integer


	Public Property FreeQty() As Integer
		Get
                If Not IsAffected Then
                    Return m_FreeQty
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeQty") Then
                    Throw New Fennoren.ExpressionFoundException("FreeQty")
                End If
                m_FreeQty = Value
				DirtyFields("FreeQty") = "FreeQty"
				'Sets the value of the parameter
                AssignmentParams("@param_FreeQty") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field TotalBills"

''' <summary>
''' Integer count loaded with CInt. It is independent of the Bills string field below, and the class
''' does not count entries in Bills to set it.
''' </summary>
Private m_TotalBills As Integer


	Public Property TotalBills() As Integer
		Get
                If Not IsAffected Then
                    Return m_TotalBills
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalBills") Then
                    Throw New Fennoren.ExpressionFoundException("TotalBills")
                End If
                m_TotalBills = Value
				DirtyFields("TotalBills") = "TotalBills"
				'Sets the value of the parameter
                AssignmentParams("@param_TotalBills") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field TotalItems"

''' <summary>
''' Integer field for TotalItems. The class does not add SalesItems and ReturnItems to produce it.
''' </summary>
Private m_TotalItems As Integer


	Public Property TotalItems() As Integer
		Get
                If Not IsAffected Then
                    Return m_TotalItems
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalItems") Then
                    Throw New Fennoren.ExpressionFoundException("TotalItems")
                End If
                m_TotalItems = Value
				DirtyFields("TotalItems") = "TotalItems"
				'Sets the value of the parameter
                AssignmentParams("@param_TotalItems") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field TotalQuantity"

''' <summary>
''' Double field for TotalQuantity, loaded with CDbl, and independent of SalesQuantity and
''' ReturnQuantity.
''' </summary>
Private m_TotalQuantity As Double


	Public Property TotalQuantity() As Double
		Get
                If Not IsAffected Then
                    Return m_TotalQuantity
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalQuantity") Then
                    Throw New Fennoren.ExpressionFoundException("TotalQuantity")
                End If
                m_TotalQuantity = Value
				DirtyFields("TotalQuantity") = "TotalQuantity"
				'Sets the value of the parameter
                AssignmentParams("@param_TotalQuantity") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field TotalGross"

''' <summary>
''' Double field for TotalGross. It is not computed from the sales and return gross fields here.
''' </summary>
Private m_TotalGross As Double


	Public Property TotalGross() As Double
		Get
                If Not IsAffected Then
                    Return m_TotalGross
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalGross") Then
                    Throw New Fennoren.ExpressionFoundException("TotalGross")
                End If
                m_TotalGross = Value
				DirtyFields("TotalGross") = "TotalGross"
				'Sets the value of the parameter
                AssignmentParams("@param_TotalGross") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field TotalTax"

''' <summary>
''' Double field for TotalTax. Like the other totals, it is only what the row or a setter supplied.
''' </summary>
Private m_TotalTax As Double


	Public Property TotalTax() As Double
		Get
                If Not IsAffected Then
                    Return m_TotalTax
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalTax") Then
                    Throw New Fennoren.ExpressionFoundException("TotalTax")
                End If
                m_TotalTax = Value
				DirtyFields("TotalTax") = "TotalTax"
				'Sets the value of the parameter
                AssignmentParams("@param_TotalTax") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field TotalAmount"

''' <summary>
''' None of the Total fields is derived in this class, so whether they agree with the Sales and
''' Return fields depends entirely on the data that is loaded or assigned.
''' </summary>
Private m_TotalAmount As Double


	Public Property TotalAmount() As Double
		Get
                If Not IsAffected Then
                    Return m_TotalAmount
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalAmount") Then
                    Throw New Fennoren.ExpressionFoundException("TotalAmount")
                End If
                m_TotalAmount = Value
				DirtyFields("TotalAmount") = "TotalAmount"
				'Sets the value of the parameter
                AssignmentParams("@param_TotalAmount") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field DeliveryDate"

''' <summary>
''' DateTime field for DeliveryDate with a value-type default, so a null column cannot be told apart
''' from that default value once the field is loaded.
''' </summary>
Private m_DeliveryDate As System.DateTime


	Public Property DeliveryDate() As System.DateTime
		Get
                If Not IsAffected Then
                    Return m_DeliveryDate
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeliveryDate") Then
                    Throw New Fennoren.ExpressionFoundException("DeliveryDate")
                End If
                m_DeliveryDate = Value
				DirtyFields("DeliveryDate") = "DeliveryDate"
				'Sets the value of the parameter
                AssignmentParams("@param_DeliveryDate") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field DeliverySalesRep"

''' <summary>
''' Integer field read with CInt. It holds whatever number is in the DeliverySalesRep column, and no
''' lookup is done here.
''' </summary>
Private m_DeliverySalesRep As Integer


	Public Property DeliverySalesRep() As Integer
		Get
                If Not IsAffected Then
                    Return m_DeliverySalesRep
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeliverySalesRep") Then
                    Throw New Fennoren.ExpressionFoundException("DeliverySalesRep")
                End If
                m_DeliverySalesRep = Value
				DirtyFields("DeliverySalesRep") = "DeliverySalesRep"
				'Sets the value of the parameter
                AssignmentParams("@param_DeliverySalesRep") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field IssuedSalesRep"

''' <summary>
''' Integer field for IssuedSalesRep, kept separately from DeliverySalesRep. Neither setter reads or
''' changes the other field.
''' </summary>
Private m_IssuedSalesRep As Integer


	Public Property IssuedSalesRep() As Integer
		Get
                If Not IsAffected Then
                    Return m_IssuedSalesRep
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IssuedSalesRep") Then
                    Throw New Fennoren.ExpressionFoundException("IssuedSalesRep")
                End If
                m_IssuedSalesRep = Value
				DirtyFields("IssuedSalesRep") = "IssuedSalesRep"
				'Sets the value of the parameter
                AssignmentParams("@param_IssuedSalesRep") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field VerifiedBy"

''' <summary>
''' String field for VerifiedBy. It is Nothing until a non-null column value or a setter fills it.
''' </summary>
Private m_VerifiedBy As String


	Public Property VerifiedBy() As String
		Get
                If Not IsAffected Then
                    Return m_VerifiedBy
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_VerifiedBy") Then
                    Throw New Fennoren.ExpressionFoundException("VerifiedBy")
                End If
                m_VerifiedBy = Value
				DirtyFields("VerifiedBy") = "VerifiedBy"
				'Sets the value of the parameter
                AssignmentParams("@param_VerifiedBy") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field NoOfPrintOuts"

''' <summary>
''' Integer field for NoOfPrintOuts, separate from PrintCount further down. The class keeps both
''' fields and never links them.
''' </summary>
Private m_NoOfPrintOuts As Integer


	Public Property NoOfPrintOuts() As Integer
		Get
                If Not IsAffected Then
                    Return m_NoOfPrintOuts
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoOfPrintOuts") Then
                    Throw New Fennoren.ExpressionFoundException("NoOfPrintOuts")
                End If
                m_NoOfPrintOuts = Value
				DirtyFields("NoOfPrintOuts") = "NoOfPrintOuts"
				'Sets the value of the parameter
                AssignmentParams("@param_NoOfPrintOuts") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field LastCopyUser"

''' <summary>
''' String field for LastCopyUser. It is loaded with CStr only when the column is not null.
''' </summary>
Private m_LastCopyUser As String


	Public Property LastCopyUser() As String
		Get
                If Not IsAffected Then
                    Return m_LastCopyUser
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastCopyUser") Then
                    Throw New Fennoren.ExpressionFoundException("LastCopyUser")
                End If
                m_LastCopyUser = Value
				DirtyFields("LastCopyUser") = "LastCopyUser"
				'Sets the value of the parameter
                AssignmentParams("@param_LastCopyUser") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field PickListRemarks"

''' <summary>
''' The three remark fields are plain strings, with no length limit or trimming in this class.
''' </summary>
Private m_PickListRemarks As String


	Public Property PickListRemarks() As String
		Get
                If Not IsAffected Then
                    Return m_PickListRemarks
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PickListRemarks") Then
                    Throw New Fennoren.ExpressionFoundException("PickListRemarks")
                End If
                m_PickListRemarks = Value
				DirtyFields("PickListRemarks") = "PickListRemarks"
				'Sets the value of the parameter
                AssignmentParams("@param_PickListRemarks") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field BillcancelledRemarks"

Private m_BillcancelledRemarks As String


	Public Property BillcancelledRemarks() As String
		Get
                If Not IsAffected Then
                    Return m_BillcancelledRemarks
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillcancelledRemarks") Then
                    Throw New Fennoren.ExpressionFoundException("BillcancelledRemarks")
                End If
                m_BillcancelledRemarks = Value
				DirtyFields("BillcancelledRemarks") = "BillcancelledRemarks"
				'Sets the value of the parameter
                AssignmentParams("@param_BillcancelledRemarks") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field BillModifiedRemarks"

''' <summary>
''' String field for BillModifiedRemarks, stored as given by the reader or the setter.
''' </summary>
Private m_BillModifiedRemarks As String


	Public Property BillModifiedRemarks() As String
		Get
                If Not IsAffected Then
                    Return m_BillModifiedRemarks
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillModifiedRemarks") Then
                    Throw New Fennoren.ExpressionFoundException("BillModifiedRemarks")
                End If
                m_BillModifiedRemarks = Value
				DirtyFields("BillModifiedRemarks") = "BillModifiedRemarks"
				'Sets the value of the parameter
                AssignmentParams("@param_BillModifiedRemarks") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field Transactionvalidity"

''' <summary>
''' Byte field, so it holds only 0 to 255. In the reader, CByte throws OverflowException for a
''' column value outside that range; that exception lands in the general Catch, which closes the
''' reader.
''' </summary>
Private m_Transactionvalidity As Byte


	''' <summary>
	''' Because the setter takes a Byte, out-of-range numbers fail when the caller converts them to
	''' Byte, before this setter runs.
	''' </summary>
	Public Property Transactionvalidity() As Byte
		Get
                If Not IsAffected Then
                    Return m_Transactionvalidity
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactionvalidity") Then
                    Throw New Fennoren.ExpressionFoundException("Transactionvalidity")
                End If
                m_Transactionvalidity = Value
				DirtyFields("Transactionvalidity") = "Transactionvalidity"
				'Sets the value of the parameter
                AssignmentParams("@param_Transactionvalidity") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field GroupPLNumber"

''' <summary>
''' Integer field for GroupPLNumber, loaded with CInt. It is separate from PLNumber, and neither
''' value is set from the other.
''' </summary>
Private m_GroupPLNumber As Integer


	Public Property GroupPLNumber() As Integer
		Get
                If Not IsAffected Then
                    Return m_GroupPLNumber
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GroupPLNumber") Then
                    Throw New Fennoren.ExpressionFoundException("GroupPLNumber")
                End If
                m_GroupPLNumber = Value
				DirtyFields("GroupPLNumber") = "GroupPLNumber"
				'Sets the value of the parameter
                AssignmentParams("@param_GroupPLNumber") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field PrintCount"

''' <summary>
''' Integer field for PrintCount. Setting it does not change NoOfPrintOuts.
''' </summary>
Private m_PrintCount As Integer


	Public Property PrintCount() As Integer
		Get
                If Not IsAffected Then
                    Return m_PrintCount
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintCount") Then
                    Throw New Fennoren.ExpressionFoundException("PrintCount")
                End If
                m_PrintCount = Value
				DirtyFields("PrintCount") = "PrintCount"
				'Sets the value of the parameter
                AssignmentParams("@param_PrintCount") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field LocAssign"

''' <summary>
''' Byte field for LocAssign, with the same 0 to 255 limit and the same CByte overflow path in the
''' reader as Transactionvalidity.
''' </summary>
Private m_LocAssign As Byte


	Public Property LocAssign() As Byte
		Get
                If Not IsAffected Then
                    Return m_LocAssign
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LocAssign") Then
                    Throw New Fennoren.ExpressionFoundException("LocAssign")
                End If
                m_LocAssign = Value
				DirtyFields("LocAssign") = "LocAssign"
				'Sets the value of the parameter
                AssignmentParams("@param_LocAssign") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field Bills"

''' <summary>
''' String field for Bills, copied as is. The class does not parse it or compare it with TotalBills.
''' </summary>
Private m_Bills As String


	Public Property Bills() As String
		Get
                If Not IsAffected Then
                    Return m_Bills
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Bills") Then
                    Throw New Fennoren.ExpressionFoundException("Bills")
                End If
                m_Bills = Value
				DirtyFields("Bills") = "Bills"
				'Sets the value of the parameter
                AssignmentParams("@param_Bills") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region

#Region "Members for field DeliveryArea"

''' <summary>
''' Integer field for DeliveryArea. It is the last column read by SetFieldValuesToFieldMembers, so
''' it is assigned only if every earlier column lookup and conversion succeeded.
''' </summary>
Private m_DeliveryArea As Integer


	Public Property DeliveryArea() As Integer
		Get
                If Not IsAffected Then
                    Return m_DeliveryArea
                Else
                    Throw New NoCurrentPickListMasterException
                End If
			End Get
			Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeliveryArea") Then
                    Throw New Fennoren.ExpressionFoundException("DeliveryArea")
                End If
                m_DeliveryArea = Value
				DirtyFields("DeliveryArea") = "DeliveryArea"
				'Sets the value of the parameter
                AssignmentParams("@param_DeliveryArea") = Value

			Else
                Throw New NoCurrentPickListMasterException
			End If
		End Set
    End Property


#End Region


	 'constructor for no condition
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' MyBase.New has to be the first statement in a constructor, so Table is assigned only
        ' after the base constructor has returned.
        MyBase.New(Connection, Transaction)
        ' Table names the table this wrapper works on. SetFieldValuesToFieldMembers also puts it
        ' into its missing-column error message.
        Table = "PickListMaster"

    End Sub

	 'constructor for condition
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The condition, connection, transaction and lock flag all go straight to GenericWrapper.
        ' Apart from the base constructor's own work, this class adds only the table name.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table="PickListMaster"
		
	End Sub	
	 'Sets the value of the field members to 
	'the current values of the row 
	Protected Overridable Shadows Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		
		' Shadows hides the base member with the same name, so a call made through a
		' GenericWrapper-typed reference runs the base version, not this one. Overridable lets a
		' derived class replace this version in turn. The reader must already be positioned on a
		' row, because GetValue reads the current row.
		Try


        ' Each column is found by name with GetOrdinal, tested for DBNull, and only then converted
        ' and assigned. A null column skips the assignment, so the field keeps its previous value;
        ' for example, a reused object keeps the earlier row's LocationId if this row's LocationId
        ' is null.
        If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then m_LocationId = CInt(Reader.GetValue(Reader.GetOrdinal("LocationId")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("PLNumber")) Then m_PLNumber = CInt(Reader.GetValue(Reader.GetOrdinal("PLNumber")))
        ' CDate turns the column value into a DateTime. A value it cannot convert raises an
        ' exception, which is handled by the general Catch below.
        If Not Reader.IsDBNull(Reader.GetOrdinal("PLDate")) Then m_PLDate = CDate(Reader.GetValue(Reader.GetOrdinal("PLDate")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("PLTime")) Then m_PLTime = CDate(Reader.GetValue(Reader.GetOrdinal("PLTime")))
        ' CStr is reached only for non-null values, so a DBNull value is never converted to a
        ' string here.
        If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("SalesItems")) Then m_SalesItems = CInt(Reader.GetValue(Reader.GetOrdinal("SalesItems")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("SalesQuantity")) Then m_SalesQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("SalesQuantity")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("SalesGross")) Then m_SalesGross = CDbl(Reader.GetValue(Reader.GetOrdinal("SalesGross")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTax")) Then m_SalesTax = CDbl(Reader.GetValue(Reader.GetOrdinal("SalesTax")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("SalesAmount")) Then m_SalesAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("SalesAmount")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnItems")) Then m_ReturnItems = CInt(Reader.GetValue(Reader.GetOrdinal("ReturnItems")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnQuantity")) Then m_ReturnQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("ReturnQuantity")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnGross")) Then m_ReturnGross = CDbl(Reader.GetValue(Reader.GetOrdinal("ReturnGross")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnTax")) Then m_ReturnTax = CDbl(Reader.GetValue(Reader.GetOrdinal("ReturnTax")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnAmount")) Then m_ReturnAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("ReturnAmount")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then m_FreeQty = CInt(Reader.GetValue(Reader.GetOrdinal("FreeQty")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("TotalBills")) Then m_TotalBills = CInt(Reader.GetValue(Reader.GetOrdinal("TotalBills")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then m_TotalItems = CInt(Reader.GetValue(Reader.GetOrdinal("TotalItems")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQuantity")) Then m_TotalQuantity = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalQuantity")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("TotalGross")) Then m_TotalGross = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalGross")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("TotalTax")) Then m_TotalTax = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalTax")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then m_TotalAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalAmount")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryDate")) Then m_DeliveryDate = CDate(Reader.GetValue(Reader.GetOrdinal("DeliveryDate")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("DeliverySalesRep")) Then m_DeliverySalesRep = CInt(Reader.GetValue(Reader.GetOrdinal("DeliverySalesRep")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("IssuedSalesRep")) Then m_IssuedSalesRep = CInt(Reader.GetValue(Reader.GetOrdinal("IssuedSalesRep")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("VerifiedBy")) Then m_VerifiedBy = CStr(Reader.GetValue(Reader.GetOrdinal("VerifiedBy")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfPrintOuts")) Then m_NoOfPrintOuts = CInt(Reader.GetValue(Reader.GetOrdinal("NoOfPrintOuts")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("LastCopyUser")) Then m_LastCopyUser = CStr(Reader.GetValue(Reader.GetOrdinal("LastCopyUser")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("PickListRemarks")) Then m_PickListRemarks = CStr(Reader.GetValue(Reader.GetOrdinal("PickListRemarks")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("BillcancelledRemarks")) Then m_BillcancelledRemarks = CStr(Reader.GetValue(Reader.GetOrdinal("BillcancelledRemarks")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("BillModifiedRemarks")) Then m_BillModifiedRemarks = CStr(Reader.GetValue(Reader.GetOrdinal("BillModifiedRemarks")))
        ' This is one of the two CByte conversions in this method. A column value such as 300
        ' overflows the Byte range and sends control to the general Catch.
        If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) Then m_Transactionvalidity = CByte(Reader.GetValue(Reader.GetOrdinal("Transactionvalidity")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("GroupPLNumber")) Then m_GroupPLNumber = CInt(Reader.GetValue(Reader.GetOrdinal("GroupPLNumber")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then m_PrintCount = CInt(Reader.GetValue(Reader.GetOrdinal("PrintCount")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("LocAssign")) Then m_LocAssign = CByte(Reader.GetValue(Reader.GetOrdinal("LocAssign")))
        If Not Reader.IsDBNull(Reader.GetOrdinal("Bills")) Then m_Bills = CStr(Reader.GetValue(Reader.GetOrdinal("Bills")))
        ' Columns are read in a fixed order. If any earlier line throws, this line and the lines
        ' after the failing one are never reached.
        If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryArea")) Then m_DeliveryArea = CInt(Reader.GetValue(Reader.GetOrdinal("DeliveryArea")))


		Catch oExcep As System.IndexOutOfRangeException
			' GetOrdinal throws IndexOutOfRangeException when a column name is not in the reader.
			' The handler closes the reader and throws an ApplicationException built from "The
			' Field ", the original message and " does not exist in table PickListMaster". Fields
			' read before the failing column have already been overwritten, so the object is left
			' partly loaded.
			Reader.Close()
            Throw New System.ApplicationException("The Field " & oExcep.Message & " does not exist in table " & Table)
		Catch e As Exception
			' Any other failure, such as a conversion overflow, also closes the reader before the
			' exception propagates. So on failure this method closes the reader, while on success
			' it leaves the reader open for the caller.
			Reader.Close()
			Throw e
		End Try

	End Sub
#End Region 'class GenericPickListMaster extends GenericWrapper
End Class
