' Maps one row of the Coupon table onto typed properties on top of GenericWrapper, sharing its
' IsAffected, ExpressionParams, DirtyFields, AssignmentParams and Table members.
' SetFieldValuesToFieldMembers loads the backing fields from an IDataReader and closes that reader
' on any failure. The setters and SetProperties queue changes as DirtyFields entries plus
' "@param_"-prefixed AssignmentParams values. GetProperties reads current values back through the
' getters by reflection.
Imports System.Reflection
Imports Fennoren


<Serializable()> Public MustInherit Class GenericCoupon
	 Inherits GenericWrapper
	Private m_CouponType as Integer
	Public Property CouponType() As Integer
		Get
			If Not Me.IsAffected Then
				return m_CouponType
			Else
				Throw (New NoCurrentCouponException)
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CouponType") Then
					Throw (New ExpressionFoundException("CouponType"))
				Else
					Me.m_CouponType = Value
					DirtyFields("CouponType")="CouponType"
					AssignmentParams("@param_CouponType") = Value
				End If
			Else
				Throw (New NoCurrentCouponException)
			End If
		End Set
	End Property
	Private m_CouponDecription as String
	Public Property CouponDecription() As String
		Get
			If Not Me.IsAffected Then
				return m_CouponDecription
			Else
				Throw (New NoCurrentCouponException)
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CouponDecription") Then
					Throw (New ExpressionFoundException("CouponDecription"))
				Else
					Me.m_CouponDecription = Value
					DirtyFields("CouponDecription")="CouponDecription"
					AssignmentParams("@param_CouponDecription") = Value
				End If
			Else
				Throw (New NoCurrentCouponException)
			End If
		End Set
	End Property
	Private m_Abbrevation as String
	Public Property Abbrevation() As String
		Get
			If Not Me.IsAffected Then
				return m_Abbrevation
			Else
				Throw (New NoCurrentCouponException)
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Abbrevation") Then
					Throw (New ExpressionFoundException("Abbrevation"))
				Else
					Me.m_Abbrevation = Value
					DirtyFields("Abbrevation")="Abbrevation"
					AssignmentParams("@param_Abbrevation") = Value
				End If
			Else
				Throw (New NoCurrentCouponException)
			End If
		End Set
	End Property
	Private m_CompanyCommissionPer as Double
	''' <summary>
	''' No range is enforced on the Double, so values such as 12.5 or -3 are stored and queued
	''' unchanged.
	''' </summary>
	Public Property CompanyCommissionPer() As Double
		Get
			If Not Me.IsAffected Then
				return m_CompanyCommissionPer
			Else
				Throw (New NoCurrentCouponException)
			End If
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CompanyCommissionPer") Then
					Throw (New ExpressionFoundException("CompanyCommissionPer"))
				Else
					Me.m_CompanyCommissionPer = Value
					DirtyFields("CompanyCommissionPer")="CompanyCommissionPer"
					AssignmentParams("@param_CompanyCommissionPer") = Value
				End If
			Else
				Throw (New NoCurrentCouponException)
			End If
		End Set
	End Property
	Private m_Isactive as Boolean
	Public Property Isactive() As Boolean
		Get
			If Not Me.IsAffected Then
				return m_Isactive
			Else
				Throw (New NoCurrentCouponException)
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Isactive") Then
					Throw (New ExpressionFoundException("Isactive"))
				Else
					Me.m_Isactive = Value
					DirtyFields("Isactive")="Isactive"
					AssignmentParams("@param_Isactive") = Value
				End If
			Else
				Throw (New NoCurrentCouponException)
			End If
		End Set
	End Property
	Private m_CreationDate as Date
	Public Property CreationDate() As Date
		Get
			If Not Me.IsAffected Then
				return m_CreationDate
			Else
				Throw (New NoCurrentCouponException)
			End If
		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
					Throw (New ExpressionFoundException("CreationDate"))
				Else
					Me.m_CreationDate = Value
					DirtyFields("CreationDate")="CreationDate"
					AssignmentParams("@param_CreationDate") = Value
				End If
			Else
				Throw (New NoCurrentCouponException)
			End If
		End Set
	End Property
	Private m_CreatedbyUser as String
	Public Property CreatedbyUser() As String
		Get
			If Not Me.IsAffected Then
				return m_CreatedbyUser
			Else
				Throw (New NoCurrentCouponException)
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
					Throw (New ExpressionFoundException("CreatedbyUser"))
				Else
					Me.m_CreatedbyUser = Value
					DirtyFields("CreatedbyUser")="CreatedbyUser"
					AssignmentParams("@param_CreatedbyUser") = Value
				End If
			Else
				Throw (New NoCurrentCouponException)
			End If
		End Set
	End Property
	Private m_ModifiedDate as Date
	Public Property ModifiedDate() As Date
		Get
			If Not Me.IsAffected Then
				return m_ModifiedDate
			Else
				Throw (New NoCurrentCouponException)
			End If
		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
					Throw (New ExpressionFoundException("ModifiedDate"))
				Else
					Me.m_ModifiedDate = Value
					DirtyFields("ModifiedDate")="ModifiedDate"
					AssignmentParams("@param_ModifiedDate") = Value
				End If
			Else
				Throw (New NoCurrentCouponException)
			End If
		End Set
	End Property
	Private m_ModifiedbyUser as String
	Public Property ModifiedbyUser() As String
		Get
			If Not Me.IsAffected Then
				return m_ModifiedbyUser
			Else
				Throw (New NoCurrentCouponException)
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
					Throw (New ExpressionFoundException("ModifiedbyUser"))
				Else
					Me.m_ModifiedbyUser = Value
					DirtyFields("ModifiedbyUser")="ModifiedbyUser"
					AssignmentParams("@param_ModifiedbyUser") = Value
				End If
			Else
				Throw (New NoCurrentCouponException)
			End If
		End Set
	End Property

	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		Mybase.new(Connection, Transaction)
		' Table is set after MyBase.New returns, and SetFieldValuesToFieldMembers uses it in its
		' missing-column message.
		Table="Coupon"
	End Sub

	''' <summary>
	''' Condition, connection, transaction and lock flag are passed through to GenericWrapper
	''' unchanged; this constructor adds only the table name.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired as Boolean = false)
		Mybase.New(Condition, Connection, Transaction, IsLockRequired)
		Table="Coupon"
	End Sub


		''' <summary>
		''' Reads the current row column by column into the backing fields, skipping the setters, so
		''' nothing is marked dirty and IsAffected is not checked. A DBNull column leaves its field
		''' at its prior value, which is 0, Nothing, 0.0, False or Date.MinValue on a new object.
		''' Each Object from GetValue is converted implicitly to the field type, so an unconvertible
		''' value raises InvalidCastException.
		''' </summary>
		Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
			Try
				if NOT Reader.IsDBNull(Reader.GetOrdinal("CouponType")) then
				m_CouponType = Reader.GetValue(Reader.GetOrdinal("CouponType"))
				end if
				if NOT Reader.IsDBNull(Reader.GetOrdinal("CouponDecription")) then
				m_CouponDecription = Reader.GetValue(Reader.GetOrdinal("CouponDecription"))
				end if
				if NOT Reader.IsDBNull(Reader.GetOrdinal("Abbrevation")) then
				m_Abbrevation = Reader.GetValue(Reader.GetOrdinal("Abbrevation"))
				end if
				if NOT Reader.IsDBNull(Reader.GetOrdinal("CompanyCommissionPer")) then
				m_CompanyCommissionPer = Reader.GetValue(Reader.GetOrdinal("CompanyCommissionPer"))
				end if
				if NOT Reader.IsDBNull(Reader.GetOrdinal("Isactive")) then
				m_Isactive = Reader.GetValue(Reader.GetOrdinal("Isactive"))
				end if
				if NOT Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) then
				m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
				end if
				if NOT Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) then
				m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
				end if
				if NOT Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) then
				m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
				end if
				if NOT Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) then
				m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
				end if
			Catch ex As IndexOutOfRangeException
				' Both failure paths close the reader before throwing, so after an error the
				' caller holds a closed reader, while a successful load leaves it open.
				Reader.Close()
				Throw(New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & Table))
			Catch ex As Exception
				Reader.Close()
				throw(ex)
			End Try
		End Sub

    Public Sub SetProperties(ByVal PropertyTable as Hashtable)
        try
	    Dim Key as String
            for each key in propertytable.Keys
				' Concatenating with empty strings yields the stripped name itself, so the
				' DirtyFields entry maps the column name to itself, as the setters do.
				DirtyFields(Replace(key.ToString," ","",1,-1,CompareMethod.Binary))=string.concat("",Replace(key.ToString," ","",1,-1,CompareMethod.Binary),"")
                AssignmentParams("@param_" & Replace(key.ToString," ","",1,-1,CompareMethod.Binary)) = PropertyTable(key)
            next
        catch ex as Exception
            throw(ex)
        end try
    End Sub

    ''' <summary>
    ''' Replaces each value in the caller's table with the matching property's current value. Keys
    ''' are stripped of spaces, resolved case-sensitively on the runtime type and written back under
    ''' their original spelling, so {"Coupon Type": Nothing} becomes {"Coupon Type": CouponType}. A
    ''' getter throws NoCurrentCouponException while IsAffected is True.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable as Hashtable)
        Dim key as String
        Dim selfpropertyTable as new Hashtable
	    dim pinfo as PropertyInfo
	    dim objinfo as System.Type
        try
            objinfo = Me.GetType
            for each key in propertytable.Keys
                ' The keys are copied into a separate table because writing into PropertyTable
                ' while enumerating its own Keys would break the enumeration.
                selfpropertyTable.Add(key,PropertyTable(key))
            next
            for each key in selfpropertyTable.Keys
                pinfo = objinfo.GetProperty(Replace(key," ","",1,-1,CompareMethod.Binary))
                if not pinfo Is Nothing then
                    PropertyTable(key)=pinfo.GetValue(me,nothing)
                else
                    ' Earlier keys have already been overwritten when this exception is thrown, so
                    ' a failed call can leave the table partly filled.
                    throw New PropertyNotFoundException("Property Not Found : " & Replace(key," ","",1,-1,CompareMethod.Binary) & " in type Coupon", Replace(key," ","",1,-1,CompareMethod.Binary), "Coupon" )
                end if
            next
        catch ex as Exception
            throw(ex)
        end try
    End Sub

End Class
