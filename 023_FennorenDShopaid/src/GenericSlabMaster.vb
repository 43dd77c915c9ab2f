' Gives a derived class typed access to one row of the SlabMaster table, with the same guarded
' properties and row loading as GenericSMSEvent. Getters and setters throw
' NoCurrentSlabMasterException while IsAffected is set, and setters record changes in DirtyFields
' and AssignmentParams. SetProperties and GetProperties add bulk access by name through
' reflection, removing spaces from each Hashtable key before the lookup. SetProperties routes
' matching values through the setters and queues everything else directly. GetProperties fills the
' caller's table from the getters.
Option Explicit On
Option Strict On
Imports System
Imports System.Data
Imports Fennoren

<SerializableAttribute()> _
Public MustInherit Class GenericSlabMaster
	Inherits Fennoren.GenericWrapper
	
	''' <summary>
	''' Members start at type defaults. The DateTime members start at DateTime.MinValue and stay
	''' there if their column is NULL when a row is loaded.
	''' </summary>
	Private m_ProductCode As Integer
	Private m_Quantity As Double
	Private m_RateMode As Integer
	Private m_Rate As Double
	Private m_CreationDate As DateTime
	Private m_CreatedbyUser As String
	Private m_ModifiedDate As DateTime
	Private m_ModifiedbyUser As String
	Private m_MasterId As Integer
	
	Public Property ProductCode() As Integer
		
		Get
			If (Not Me.IsAffected) Then
				Return m_ProductCode
			Else
				Throw New NoCurrentSlabMasterException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_ProductCode")) Then
					Throw New ExpressionFoundException("ProductCode")
				Else
					m_ProductCode = value
					Me.DirtyFields("ProductCode") = "ProductCode"
					Me.AssignmentParams("@param_ProductCode") = m_ProductCode
				End If
			Else
				Throw New NoCurrentSlabMasterException()
			End If
		End Set
	End Property
	
	Public Property Quantity() As Double
		
		Get
			If (Not Me.IsAffected) Then
				Return m_Quantity
			Else
				Throw New NoCurrentSlabMasterException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_Quantity")) Then
					Throw New ExpressionFoundException("Quantity")
				Else
					m_Quantity = value
					Me.DirtyFields("Quantity") = "Quantity"
					Me.AssignmentParams("@param_Quantity") = m_Quantity
				End If
			Else
				Throw New NoCurrentSlabMasterException()
			End If
		End Set
	End Property
	
	Public Property RateMode() As Integer
		
		Get
			If (Not Me.IsAffected) Then
				Return m_RateMode
			Else
				Throw New NoCurrentSlabMasterException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_RateMode")) Then
					Throw New ExpressionFoundException("RateMode")
				Else
					m_RateMode = value
					Me.DirtyFields("RateMode") = "RateMode"
					Me.AssignmentParams("@param_RateMode") = m_RateMode
				End If
			Else
				Throw New NoCurrentSlabMasterException()
			End If
		End Set
	End Property
	
	Public Property Rate() As Double
		
		Get
			If (Not Me.IsAffected) Then
				Return m_Rate
			Else
				Throw New NoCurrentSlabMasterException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_Rate")) Then
					Throw New ExpressionFoundException("Rate")
				Else
					m_Rate = value
					Me.DirtyFields("Rate") = "Rate"
					Me.AssignmentParams("@param_Rate") = m_Rate
				End If
			Else
				Throw New NoCurrentSlabMasterException()
			End If
		End Set
	End Property
	
	Public Property CreationDate() As DateTime
		
		Get
			If (Not Me.IsAffected) Then
				Return m_CreationDate
			Else
				Throw New NoCurrentSlabMasterException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_CreationDate")) Then
					Throw New ExpressionFoundException("CreationDate")
				Else
					m_CreationDate = value
					Me.DirtyFields("CreationDate") = "CreationDate"
					Me.AssignmentParams("@param_CreationDate") = m_CreationDate
				End If
			Else
				Throw New NoCurrentSlabMasterException()
			End If
		End Set
	End Property
	
	Public Property CreatedbyUser() As String
		
		Get
			If (Not Me.IsAffected) Then
				Return m_CreatedbyUser
			Else
				Throw New NoCurrentSlabMasterException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_CreatedbyUser")) Then
					Throw New ExpressionFoundException("CreatedbyUser")
				Else
					m_CreatedbyUser = value
					Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
					Me.AssignmentParams("@param_CreatedbyUser") = m_CreatedbyUser
				End If
			Else
				Throw New NoCurrentSlabMasterException()
			End If
		End Set
	End Property
	
	Public Property ModifiedDate() As DateTime
		
		Get
			If (Not Me.IsAffected) Then
				Return m_ModifiedDate
			Else
				Throw New NoCurrentSlabMasterException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_ModifiedDate")) Then
					Throw New ExpressionFoundException("ModifiedDate")
				Else
					m_ModifiedDate = value
					Me.DirtyFields("ModifiedDate") = "ModifiedDate"
					Me.AssignmentParams("@param_ModifiedDate") = m_ModifiedDate
				End If
			Else
				Throw New NoCurrentSlabMasterException()
			End If
		End Set
	End Property
	
	Public Property ModifiedbyUser() As String
		
		Get
			If (Not Me.IsAffected) Then
				Return m_ModifiedbyUser
			Else
				Throw New NoCurrentSlabMasterException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser")) Then
					Throw New ExpressionFoundException("ModifiedbyUser")
				Else
					m_ModifiedbyUser = value
					Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
					Me.AssignmentParams("@param_ModifiedbyUser") = m_ModifiedbyUser
				End If
			Else
				Throw New NoCurrentSlabMasterException()
			End If
		End Set
	End Property
	
	Public Property MasterId() As Integer
		
		Get
			If (Not Me.IsAffected) Then
				Return m_MasterId
			Else
				Throw New NoCurrentSlabMasterException()
			End If
		End Get
		Set
			If (Not Me.IsAffected) Then
				If (Me.ExpressionParams.ContainsKey("@param_MasterId")) Then
					Throw New ExpressionFoundException("MasterId")
				Else
					m_MasterId = value
					Me.DirtyFields("MasterId") = "MasterId"
					Me.AssignmentParams("@param_MasterId") = m_MasterId
				End If
			Else
				Throw New NoCurrentSlabMasterException()
			End If
		End Set
	End Property
	
	''' <summary>
	''' Table is assigned only after the base constructor returns. The second constructor does the
	''' same and passes Condition and IsLockRequired through unchanged.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "SlabMaster"
	End Sub
	
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "SlabMaster"
	End Sub
	
	''' <summary>
	''' Loads the reader's current row by column name, writing members directly so no setter checks
	''' run and nothing is queued. A missing column is reported as an ApplicationException naming
	''' Table, and the reader is closed on any failure.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
			
			
			' Quantity and Rate accept any numeric column type. A DECIMAL value is converted to
			' Double, which can lose digits beyond what a Double holds.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("RateMode")) Then m_RateMode = CType(Reader.GetValue(Reader.GetOrdinal("RateMode")), Integer)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
			
			
			If Not Reader.IsDBNull(Reader.GetOrdinal("MasterId")) Then m_MasterId = CType(Reader.GetValue(Reader.GetOrdinal("MasterId")), Integer)
	
		Catch ex As IndexOutOfRangeException
			Reader.Close()
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
		Catch ex As Exception
			Reader.Close()
			Throw ex
			
		End Try
	End Sub
	
	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Dim propertyName As String
		Dim propertyInfo As System.Reflection.PropertyInfo
		Try
			For Each propertyName In PropertyTable.Keys
					' A value of the property's type goes through its setter, which also updates the
					' member; any other value is only queued.
					propertyInfo = Me.GetType().GetProperty(Replace(propertyName.ToString, " ", ""))
					' The type test does not widen: passing Integer 5 for Rate fails
					' IsInstanceOfType for Double, so the value is only queued and Rate still
					' returns the old m_Rate. A Nothing value also fails the test and is queued as
					' Nothing.
					If Not propertyInfo Is Nothing AndAlso propertyInfo.CanWrite AndAlso propertyInfo.PropertyType.IsInstanceOfType(PropertyTable(propertyName)) Then
						propertyInfo.SetValue(Me, PropertyTable(propertyName), Nothing)
					Else
						' This path skips the IsAffected and ExpressionParams checks that the
						' setters perform. The key is written with spaces removed, so DirtyFields
						' and AssignmentParams hold the same keys a setter would have written for
						' that name.
						Me.DirtyFields(Replace(propertyName.ToString, " ", "")) = "" & Replace(propertyName.ToString, " ", "") & ""
						Me.AssignmentParams("@param_" & Replace(propertyName.ToString, " ", "")) = PropertyTable(propertyName)
					End If
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	
	''' <summary>
	''' Fills the values of an existing table whose keys name properties. Each key keeps its
	''' original spelling; for example, 'Master Id' receives MasterId. Every value comes from the
	''' getter, so an affected instance throws NoCurrentSlabMasterException.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Dim propertyName As String
		Dim propertyInfo As System.Reflection.PropertyInfo
		Dim classType As Type = Me.GetType()
		Dim tmpPropertyTable As New Hashtable()
		Try
			' Keys are copied first because assigning PropertyTable entries while enumerating
			' PropertyTable.Keys would make the Hashtable enumerator throw
			' InvalidOperationException.
			For Each propertyName In PropertyTable.Keys
				tmpPropertyTable.Add(propertyName, PropertyTable(propertyName))
			Next
			
			
			For Each propertyName In tmpPropertyTable.Keys
					 propertyInfo = classType.GetProperty(Replace(propertyName, " ", ""))
					 If (Not (propertyInfo Is Nothing)) Then
						PropertyTable(propertyName) = propertyInfo.GetValue(Me, Nothing)
					 Else
						' An unknown name stops the loop, but entries processed before it have
						' already been overwritten, so the caller's table can be left partly
						' filled.
						Throw New PropertyNotFoundException("Property Not Found : " & Replace(propertyName, " ", "") & " in type " & "SlabMaster", Replace(propertyName, " ", ""), "SlabMaster")
				End If
			Next
				
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
End Class
