Option Strict On
Option Explicit On
Imports System
Imports System.Data
Imports System.Collections


''' <summary>
''' <para>The object that represents a single row of table [MasterStatistics].</para>
''' </summary>
''' <remarks>Do not use this class directly, instead use MasterStatistic</remarks> 
<Serializable()> _
Public MustInherit Class GenericMasterStatistic
	Inherits GenericWrapper
	
#Region "Fields Declaration"
	Private m_FormID As Int32
	Private m_FieldID As Int32
	Private m_FieldCaption As String
	Private m_FieldName As String
	Private m_FieldType As Int32
#End Region

#Region "Property Declaration"
	''' <summary>
	''' <para>Gets or sets the value for the field [FormID].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property FormID As Int32
		Get
			If IsAffected Then Throw New NoCurrentMasterStatisticException
			Return m_FormID
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMasterStatisticException
			' Both checks run before anything changes, so a rejected set leaves the member,
			' DirtyFields and AssignmentParams untouched.
			If ExpressionParams.ContainsKey("@param_FormID") Then Throw New ExpressionFoundException("FormID")

			m_FormID = value
			' This marks the column even when the new value equals the old one.
			DirtyFields("FormID") = "FormID"
			AssignmentParams("@param_FormID") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [FieldID].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property FieldID As Int32
		Get
			If IsAffected Then Throw New NoCurrentMasterStatisticException
			Return m_FieldID
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMasterStatisticException
			If ExpressionParams.ContainsKey("@param_FieldID") Then Throw New ExpressionFoundException("FieldID")

			m_FieldID = value
			DirtyFields("FieldID") = "FieldID"
			AssignmentParams("@param_FieldID") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [FieldCaption].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property FieldCaption As String
		Get
			If IsAffected Then Throw New NoCurrentMasterStatisticException
			Return m_FieldCaption
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMasterStatisticException
			If ExpressionParams.ContainsKey("@param_FieldCaption") Then Throw New ExpressionFoundException("FieldCaption")

			m_FieldCaption = value
			DirtyFields("FieldCaption") = "FieldCaption"
			AssignmentParams("@param_FieldCaption") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [FieldName].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property FieldName As String
		Get
			If IsAffected Then Throw New NoCurrentMasterStatisticException
			Return m_FieldName
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMasterStatisticException
			If ExpressionParams.ContainsKey("@param_FieldName") Then Throw New ExpressionFoundException("FieldName")

			m_FieldName = value
			DirtyFields("FieldName") = "FieldName"
			AssignmentParams("@param_FieldName") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [FieldType].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property FieldType As Int32
		Get
			If IsAffected Then Throw New NoCurrentMasterStatisticException
			Return m_FieldType
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMasterStatisticException
			If ExpressionParams.ContainsKey("@param_FieldType") Then Throw New ExpressionFoundException("FieldType")

			m_FieldType = value
			DirtyFields("FieldType") = "FieldType"
			AssignmentParams("@param_FieldType") = value
		End Set
	End Property

#End Region

#Region "Constructors and Initializers"
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "MasterStatistics"
	End Sub

	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "MasterStatistics"
	End Sub

	''' <summary>
	''' A DBNull column is skipped, so its member keeps the value it already had, which is zero or
	''' Nothing on a new object. The result must contain every column, because GetOrdinal throws for
	''' a missing name. Members are written directly, so loading marks nothing dirty.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			If Reader.IsDBNull(Reader.GetOrdinal("FormID")) = False Then m_FormID = CType(Reader.GetValue(Reader.GetOrdinal("FormID")), Int32)
			If Reader.IsDBNull(Reader.GetOrdinal("FieldID")) = False Then m_FieldID = CType(Reader.GetValue(Reader.GetOrdinal("FieldID")), Int32)
			If Reader.IsDBNull(Reader.GetOrdinal("FieldCaption")) = False Then m_FieldCaption = CType(Reader.GetValue(Reader.GetOrdinal("FieldCaption")), String)
			If Reader.IsDBNull(Reader.GetOrdinal("FieldName")) = False Then m_FieldName = CType(Reader.GetValue(Reader.GetOrdinal("FieldName")), String)
			If Reader.IsDBNull(Reader.GetOrdinal("FieldType")) = False Then m_FieldType = CType(Reader.GetValue(Reader.GetOrdinal("FieldType")), Int32)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

#End Region

#Region "GetSetProps Methods"
	''' <summary>
	''' <para>Assignes the values of this object from the <see cref="System.Collections.Hashtable">PropertyTable</see>.</para>
	''' </summary>
	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		' This changes only the pending save values. The members and getters keep their old
		' values, and the IsAffected and expression checks are not applied. A key "Field Name"
		' becomes "@param_FieldName", while DirtyFields keeps "Field Name". An empty table changes
		' nothing.
		Dim Prop As String
		Try
			For Each Prop In PropertyTable.Keys
				DirtyFields(Prop) = _
					"" & Prop & ""
		
				AssignmentParams("@param_" & Replace(Prop.ToString(), " ", "")) = PropertyTable(Prop)
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	
	''' <summary>
	''' <para>Assignes the property values of this object to the <see cref="System.Collections.Hashtable">PropertyTable</see>.</para>
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Dim Prop As String
		Dim ValueTable As New Hashtable, ThisType As Type
		Dim ThisPropertyInfo As System.Reflection.PropertyInfo
		Try
			ThisType = Me.GetType

			' The keys are copied first because writing into PropertyTable while enumerating its
			' own Keys would make the Hashtable enumerator throw.
			For Each Prop In PropertyTable.Keys
				ValueTable.Add(Prop, PropertyTable(Prop))
			Next
			
			For Each Prop In ValueTable.Keys
				' Key "Field Name" reads property FieldName. A key with no matching public
				' property leaves ThisPropertyInfo as Nothing, and GetValue then throws. A
				' getter's exception arrives wrapped in a TargetInvocationException.
				ThisPropertyInfo = ThisType.GetProperty(Replace(Prop, " ", ""))
				PropertyTable(Prop) = _
					ThisPropertyInfo.GetValue(Me, Nothing)
			Next	
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
#End Region

End Class
