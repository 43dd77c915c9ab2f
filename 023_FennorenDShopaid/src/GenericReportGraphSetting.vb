' Represents one row of the ReportGraphSetting table with thirteen typed private fields, each
' behind a property. Reads and writes are both guarded by IsAffected and fail with
' NoCurrentReportGraphSettingException while it is True. A successful write stores the value,
' marks the column in DirtyFields and puts the value in AssignmentParams under "@param_" plus the
' column name. A write is rejected when ExpressionParams already has an expression for that
' column. SetFieldValuesToFieldMembers fills the fields from a reader without touching either
' dictionary, and the MustInherit class's protected constructors hand connection, transaction,
' condition and lock flag to the base class before setting Table.
Imports System.Data.SqlClient
'--------------------------------------------------------------------------
'    Source File: ReportGraphSetting.vb
'    Description: The wrapper class file for ReportGraphSetting table
'--------------------------------------------------------------------------

	''' <summary>
	''' This is the entity class that represents the ReportGraphSetting table in the database.<br/>
    ''' This class is the base class for the corresponding data access class of the same name<br/>
    ''' It defines the properties and the methods of each record (instance) of ReportGraphSetting<br/>
	''' </summary>

<System.Serializable()> _
Public MustInherit Class GenericReportGraphSetting
    Inherits Fennoren.GenericWrapper


#Region " Class Member Declarations "
    ''' <summary>
    ''' The only Integer column; it stays 0 until it is set or loaded from a non-null column.
    ''' </summary>
    Private m_ReportId As Integer
    ''' <summary>
    ''' All text columns of the row; a null column in the reader leaves the matching field Nothing,
    ''' or at whatever value a setter gave it.
    ''' </summary>
    Private m_SelectMode, m_XAxisFields, m_YAxisFields, m_DefaultXAxisSetting, m_DefaultYAxisSetting, m_UserXAxisSetting, m_UserYAxisSetting, m_ToSearch, m_ChartType, m_Color, m_ShowValue As String
    ''' <summary>
    ''' Boolean column; it stays False unless it is set or loaded from a non-null value.
    ''' </summary>
    Private m_LastViewed As Boolean
    '-- public properties for this entity

	Public Property ReportId() As Integer
		Get
			' The getter returns the cached field only while IsAffected is False and otherwise
			' throws, so callers must check IsAffected or catch the exception.
			If Not IsAffected Then
					Return m_ReportId
				Else
				Throw New NoCurrentReportGraphSettingException
			End If    
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				' The key tested here is the same "@param_ReportId" key that the setter writes
				' below, so an expression and a plain value can never both be held for this
				' column.
				If ExpressionParams.ContainsKey("@param_ReportId") Then
					 Throw New ExpressionFoundException("ReportId")
				End If
				m_ReportId= Value 
				' Marking the column by name makes repeated sets idempotent: setting ReportId to 3
				' and then 9 keeps one DirtyFields entry, and AssignmentParams holds 9.
				DirtyFields("ReportId")="ReportId"
				AssignmentParams("@param_ReportId")=Value
			Else
				Throw New NoCurrentReportGraphSettingException
			End If
		End Set
	End Property    

	Public Property SelectMode() As String
		Get
			If Not IsAffected Then
					Return m_SelectMode
				Else
				Throw New NoCurrentReportGraphSettingException
			End If    
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SelectMode") Then
					 Throw New ExpressionFoundException("SelectMode")
				End If
				' The string is stored as given, Nothing included; no trimming or validation is
				' done.
				m_SelectMode= Value 
				DirtyFields("SelectMode")="SelectMode"
				AssignmentParams("@param_SelectMode")=Value
			Else
				Throw New NoCurrentReportGraphSettingException
			End If
		End Set
	End Property    

	Public Property XAxisFields() As String
		Get
			If Not IsAffected Then
					Return m_XAxisFields
				Else
				Throw New NoCurrentReportGraphSettingException
			End If    
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_XAxisFields") Then
					 Throw New ExpressionFoundException("XAxisFields")
				End If
				' The field, the DirtyFields entry and the AssignmentParams entry are written in
				' this order only after both guards pass, so a rejected write changes nothing.
				m_XAxisFields= Value 
				DirtyFields("XAxisFields")="XAxisFields"
				AssignmentParams("@param_XAxisFields")=Value
			Else
				Throw New NoCurrentReportGraphSettingException
			End If
		End Set
	End Property    

	Public Property YAxisFields() As String
		Get
			If Not IsAffected Then
					Return m_YAxisFields
				Else
				Throw New NoCurrentReportGraphSettingException
			End If    
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_YAxisFields") Then
					 Throw New ExpressionFoundException("YAxisFields")
				End If
				m_YAxisFields= Value 
				DirtyFields("YAxisFields")="YAxisFields"
				AssignmentParams("@param_YAxisFields")=Value
			Else
				Throw New NoCurrentReportGraphSettingException
			End If
		End Set
	End Property    

	Public Property DefaultXAxisSetting() As String
		Get
			If Not IsAffected Then
					Return m_DefaultXAxisSetting
				Else
				Throw New NoCurrentReportGraphSettingException
			End If    
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DefaultXAxisSetting") Then
					 Throw New ExpressionFoundException("DefaultXAxisSetting")
				End If
				m_DefaultXAxisSetting= Value 
				DirtyFields("DefaultXAxisSetting")="DefaultXAxisSetting"
				AssignmentParams("@param_DefaultXAxisSetting")=Value
			Else
				Throw New NoCurrentReportGraphSettingException
			End If
		End Set
	End Property    

	Public Property DefaultYAxisSetting() As String
		Get
			If Not IsAffected Then
					Return m_DefaultYAxisSetting
				Else
				Throw New NoCurrentReportGraphSettingException
			End If    
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DefaultYAxisSetting") Then
					 Throw New ExpressionFoundException("DefaultYAxisSetting")
				End If
				m_DefaultYAxisSetting= Value 
				DirtyFields("DefaultYAxisSetting")="DefaultYAxisSetting"
				AssignmentParams("@param_DefaultYAxisSetting")=Value
			Else
				Throw New NoCurrentReportGraphSettingException
			End If
		End Set
	End Property    

	Public Property UserXAxisSetting() As String
		Get
			If Not IsAffected Then
					Return m_UserXAxisSetting
				Else
				Throw New NoCurrentReportGraphSettingException
			End If    
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_UserXAxisSetting") Then
					 Throw New ExpressionFoundException("UserXAxisSetting")
				End If
				m_UserXAxisSetting= Value 
				DirtyFields("UserXAxisSetting")="UserXAxisSetting"
				AssignmentParams("@param_UserXAxisSetting")=Value
			Else
				Throw New NoCurrentReportGraphSettingException
			End If
		End Set
	End Property    

	Public Property UserYAxisSetting() As String
		Get
			If Not IsAffected Then
					Return m_UserYAxisSetting
				Else
				Throw New NoCurrentReportGraphSettingException
			End If    
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_UserYAxisSetting") Then
					 Throw New ExpressionFoundException("UserYAxisSetting")
				End If
				m_UserYAxisSetting= Value 
				DirtyFields("UserYAxisSetting")="UserYAxisSetting"
				AssignmentParams("@param_UserYAxisSetting")=Value
			Else
				Throw New NoCurrentReportGraphSettingException
			End If
		End Set
	End Property    

	Public Property ToSearch() As String
		Get
			If Not IsAffected Then
					Return m_ToSearch
				Else
				Throw New NoCurrentReportGraphSettingException
			End If    
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ToSearch") Then
					 Throw New ExpressionFoundException("ToSearch")
				End If
				m_ToSearch= Value 
				DirtyFields("ToSearch")="ToSearch"
				AssignmentParams("@param_ToSearch")=Value
			Else
				Throw New NoCurrentReportGraphSettingException
			End If
		End Set
	End Property    

	''' <summary>
	''' Unlike ShowValue, which is held as a String, this column is a true Boolean in both the field
	''' and the parameter.
	''' </summary>
	Public Property LastViewed() As Boolean
		Get
			If Not IsAffected Then
					Return m_LastViewed
				Else
				Throw New NoCurrentReportGraphSettingException
			End If    
		End Get
		Set(ByVal Value As Boolean)
			' IsAffected is tested first, so a blocked record throws
			' NoCurrentReportGraphSettingException even if ExpressionParams also has
			' "@param_LastViewed".
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_LastViewed") Then
					 Throw New ExpressionFoundException("LastViewed")
				End If
				m_LastViewed= Value 
				DirtyFields("LastViewed")="LastViewed"
				AssignmentParams("@param_LastViewed")=Value
			Else
				Throw New NoCurrentReportGraphSettingException
			End If
		End Set
	End Property    

	Public Property ChartType() As String
		Get
			If Not IsAffected Then
					Return m_ChartType
				Else
				Throw New NoCurrentReportGraphSettingException
			End If    
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChartType") Then
					 Throw New ExpressionFoundException("ChartType")
				End If
				m_ChartType= Value 
				DirtyFields("ChartType")="ChartType"
				AssignmentParams("@param_ChartType")=Value
			Else
				Throw New NoCurrentReportGraphSettingException
			End If
		End Set
	End Property    

	Public Property Color() As String
		Get
			If Not IsAffected Then
					Return m_Color
				Else
				Throw New NoCurrentReportGraphSettingException
			End If    
		End Get
		Set(ByVal Value As String)
			' The same guard pattern applies; a rejected value leaves m_Color and both
			' dictionaries as they were.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Color") Then
					 Throw New ExpressionFoundException("Color")
				End If
				m_Color= Value 
				DirtyFields("Color")="Color"
				AssignmentParams("@param_Color")=Value
			Else
				Throw New NoCurrentReportGraphSettingException
			End If
		End Set
	End Property    

	Public Property ShowValue() As String
		Get
			If Not IsAffected Then
					Return m_ShowValue
				Else
				Throw New NoCurrentReportGraphSettingException
			End If    
		End Get
		Set(ByVal Value As String)
			' The last setter follows the same sequence of checks, so any new column added here
			' needs matching "@param_" keys in ExpressionParams and AssignmentParams.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ShowValue") Then
					 Throw New ExpressionFoundException("ShowValue")
				End If
				m_ShowValue= Value 
				DirtyFields("ShowValue")="ShowValue"
				AssignmentParams("@param_ShowValue")=Value
			Else
				Throw New NoCurrentReportGraphSettingException
			End If
		End Set
	End Property    
#End Region


    ''' <summary>
    ''' Passes only the connection and the optional transaction to the base constructor; no
    ''' condition is given.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is set after the base constructor has returned, so the base constructor runs
        ' before Table holds ReportGraphSetting.
        Table = "ReportGraphSetting"
    End Sub

    ''' <summary>
    ''' Forwards the condition and IsLockRequired, which defaults to False, as they are; selecting
    ''' or locking a row is left to the base class.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ReportGraphSetting"
    End Sub

    ''' <summary>
    ''' Reads the reader's current row into the fields by name, so all thirteen columns must exist
    ''' in the result but may come in any order. Null columns leave their fields unchanged.
    ''' DirtyFields and AssignmentParams are not touched, so a freshly loaded record has no pending
    ''' assignments. Reader must be positioned on a row before the call.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)        
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then
                    m_ReportId = CType(Reader.GetValue(Reader.GetOrdinal("ReportId")), Integer)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("SelectMode")) Then
                    m_SelectMode = CType(Reader.GetValue(Reader.GetOrdinal("SelectMode")), String)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("XAxisFields")) Then
                    m_XAxisFields = CType(Reader.GetValue(Reader.GetOrdinal("XAxisFields")), String)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("YAxisFields")) Then
                    m_YAxisFields = CType(Reader.GetValue(Reader.GetOrdinal("YAxisFields")), String)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultXAxisSetting")) Then
                    m_DefaultXAxisSetting = CType(Reader.GetValue(Reader.GetOrdinal("DefaultXAxisSetting")), String)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultYAxisSetting")) Then
                    m_DefaultYAxisSetting = CType(Reader.GetValue(Reader.GetOrdinal("DefaultYAxisSetting")), String)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserXAxisSetting")) Then
                    m_UserXAxisSetting = CType(Reader.GetValue(Reader.GetOrdinal("UserXAxisSetting")), String)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserYAxisSetting")) Then
                    m_UserYAxisSetting = CType(Reader.GetValue(Reader.GetOrdinal("UserYAxisSetting")), String)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("ToSearch")) Then
                    m_ToSearch = CType(Reader.GetValue(Reader.GetOrdinal("ToSearch")), String)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastViewed")) Then
                    ' CType turns the boxed value into a Boolean; a value that cannot convert
                    ' throws an exception, which the general handler below catches.
                    m_LastViewed = CType(Reader.GetValue(Reader.GetOrdinal("LastViewed")), Boolean)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChartType")) Then
                    m_ChartType = CType(Reader.GetValue(Reader.GetOrdinal("ChartType")), String)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("Color")) Then
                    m_Color = CType(Reader.GetValue(Reader.GetOrdinal("Color")), String)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShowValue")) Then
                    m_ShowValue = CType(Reader.GetValue(Reader.GetOrdinal("ShowValue")), String)
            End If 
        Catch ex As IndexOutOfRangeException
            ' A missing column name makes GetOrdinal throw IndexOutOfRangeException; the reader is
            ' closed, and an ApplicationException is raised instead, built from ex.Message and the
            ' table name.
            Reader.Close()            
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            ' Every other error also closes the reader before it propagates, so after any failure
            ' the caller's reader is closed.
            Reader.Close()            
            Throw ex
        End Try
    End Sub

    
End Class
