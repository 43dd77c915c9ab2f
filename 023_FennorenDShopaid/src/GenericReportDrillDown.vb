' Holds one row of the ReportDrillDown table in typed private fields and exposes each column
' through a property that works only while IsAffected is False. Setting a property stores the
' value and also records the column name in DirtyFields and the value in AssignmentParams under an
' "@param_" key. The setter refuses the value if ExpressionParams already holds that key, so a
' column takes either a plain value or an expression, not both. Loading runs the other way:
' SetFieldValuesToFieldMembers copies reader columns straight into the fields and leaves both
' dictionaries untouched. The class is MustInherit, so only a subclass can be created, and its
' constructors pass connection details to the base class before naming the table.
Imports System.Data.SqlClient
'--------------------------------------------------------------------------
'    Source File: ReportDrillDown.vb
'    Description: The wrapper class file for ReportDrillDown table
'--------------------------------------------------------------------------

	''' <summary>
	''' This is the entity class that represents the ReportDrillDown table in the database.<br/>
    ''' This class is the base class for the corresponding data access class of the same name<br/>
    ''' It defines the properties and the methods of each record (instance) of ReportDrillDown<br/>
	''' </summary>

<System.Serializable()> _
Public MustInherit Class GenericReportDrillDown
    Inherits Fennoren.GenericWrapper


#Region " Class Member Declarations "
    ''' <summary>
    ''' Integer columns of the row; each stays 0 until a setter or a non-null reader column gives it
    ''' a value.
    ''' </summary>
    Private m_DrillDownId, m_ReportId, m_DrillDownLink, m_AlternateReportId, m_MenuId As Integer
    ''' <summary>
    ''' Byte, so the property holds only 0 through 255; a reader value outside that range makes the
    ''' conversion in SetFieldValuesToFieldMembers throw.
    ''' </summary>
    Private m_DrillDownMode As Byte
    ''' <summary>
    ''' Text columns; each stays Nothing while its reader column is null and no setter has run.
    ''' </summary>
    Private m_ActionMode, m_ActionProcedure, m_ActionParam, m_DrillDownTitle, m_AlternateActionMode, m_AlternateActionParam As String
    '-- public properties for this entity

	Public Property DrillDownId() As Integer
		Get
			' Once IsAffected is True, reading throws NoCurrentReportDrillDownException instead of
			' returning the cached field.
			If Not IsAffected Then
					Return m_DrillDownId
				Else
				Throw New NoCurrentReportDrillDownException
			End If    
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				' The "@param_" key here must match the key used in ExpressionParams, or this
				' check could never fire; on a match nothing is changed before the exception is
				' raised.
				If ExpressionParams.ContainsKey("@param_DrillDownId") Then
					 Throw New ExpressionFoundException("DrillDownId")
				End If
				m_DrillDownId= Value 
				' DirtyFields is keyed by column name, so repeated sets keep one entry: setting
				' DrillDownId to 5 and then 7 leaves one "DrillDownId" entry and
				' AssignmentParams("@param_DrillDownId") = 7.
				DirtyFields("DrillDownId")="DrillDownId"
				AssignmentParams("@param_DrillDownId")=Value
			Else
				Throw New NoCurrentReportDrillDownException
			End If
		End Set
	End Property    

	Public Property DrillDownMode() As Byte
		Get
			If Not IsAffected Then
					Return m_DrillDownMode
				Else
				Throw New NoCurrentReportDrillDownException
			End If    
		End Get
		Set(ByVal Value As Byte)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DrillDownMode") Then
					 Throw New ExpressionFoundException("DrillDownMode")
				End If
				' The field, the dirty mark and the parameter are updated together; dropping one
				' step would leave the field and the recorded assignment out of step.
				m_DrillDownMode= Value 
				DirtyFields("DrillDownMode")="DrillDownMode"
				AssignmentParams("@param_DrillDownMode")=Value
			Else
				Throw New NoCurrentReportDrillDownException
			End If
		End Set
	End Property    

	Public Property ReportId() As Integer
		Get
			If Not IsAffected Then
					Return m_ReportId
				Else
				Throw New NoCurrentReportDrillDownException
			End If    
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReportId") Then
					 Throw New ExpressionFoundException("ReportId")
				End If
				m_ReportId= Value 
				DirtyFields("ReportId")="ReportId"
				AssignmentParams("@param_ReportId")=Value
			Else
				Throw New NoCurrentReportDrillDownException
			End If
		End Set
	End Property    

	Public Property ActionMode() As String
		Get
			If Not IsAffected Then
					Return m_ActionMode
				Else
				Throw New NoCurrentReportDrillDownException
			End If    
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ActionMode") Then
					 Throw New ExpressionFoundException("ActionMode")
				End If
				' Strings are stored as given, Nothing included; the setter checks neither length
				' nor content.
				m_ActionMode= Value 
				DirtyFields("ActionMode")="ActionMode"
				AssignmentParams("@param_ActionMode")=Value
			Else
				Throw New NoCurrentReportDrillDownException
			End If
		End Set
	End Property    

	Public Property ActionProcedure() As String
		Get
			If Not IsAffected Then
					Return m_ActionProcedure
				Else
				Throw New NoCurrentReportDrillDownException
			End If    
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ActionProcedure") Then
					 Throw New ExpressionFoundException("ActionProcedure")
				End If
				m_ActionProcedure= Value 
				DirtyFields("ActionProcedure")="ActionProcedure"
				AssignmentParams("@param_ActionProcedure")=Value
			Else
				Throw New NoCurrentReportDrillDownException
			End If
		End Set
	End Property    

	Public Property ActionParam() As String
		Get
			If Not IsAffected Then
					Return m_ActionParam
				Else
				Throw New NoCurrentReportDrillDownException
			End If    
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ActionParam") Then
					 Throw New ExpressionFoundException("ActionParam")
				End If
				m_ActionParam= Value 
				DirtyFields("ActionParam")="ActionParam"
				AssignmentParams("@param_ActionParam")=Value
			Else
				Throw New NoCurrentReportDrillDownException
			End If
		End Set
	End Property    

	Public Property DrillDownLink() As Integer
		Get
			If Not IsAffected Then
					Return m_DrillDownLink
				Else
				Throw New NoCurrentReportDrillDownException
			End If    
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DrillDownLink") Then
					 Throw New ExpressionFoundException("DrillDownLink")
				End If
				m_DrillDownLink= Value 
				DirtyFields("DrillDownLink")="DrillDownLink"
				AssignmentParams("@param_DrillDownLink")=Value
			Else
				Throw New NoCurrentReportDrillDownException
			End If
		End Set
	End Property    

	Public Property DrillDownTitle() As String
		Get
			If Not IsAffected Then
					Return m_DrillDownTitle
				Else
				Throw New NoCurrentReportDrillDownException
			End If    
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DrillDownTitle") Then
					 Throw New ExpressionFoundException("DrillDownTitle")
				End If
				m_DrillDownTitle= Value 
				DirtyFields("DrillDownTitle")="DrillDownTitle"
				AssignmentParams("@param_DrillDownTitle")=Value
			Else
				Throw New NoCurrentReportDrillDownException
			End If
		End Set
	End Property    

	Public Property AlternateReportId() As Integer
		Get
			If Not IsAffected Then
					Return m_AlternateReportId
				Else
				Throw New NoCurrentReportDrillDownException
			End If    
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_AlternateReportId") Then
					 Throw New ExpressionFoundException("AlternateReportId")
				End If
				m_AlternateReportId= Value 
				DirtyFields("AlternateReportId")="AlternateReportId"
				AssignmentParams("@param_AlternateReportId")=Value
			Else
				Throw New NoCurrentReportDrillDownException
			End If
		End Set
	End Property    

	Public Property AlternateActionMode() As String
		Get
			If Not IsAffected Then
					Return m_AlternateActionMode
				Else
				Throw New NoCurrentReportDrillDownException
			End If    
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_AlternateActionMode") Then
					 Throw New ExpressionFoundException("AlternateActionMode")
				End If
				m_AlternateActionMode= Value 
				DirtyFields("AlternateActionMode")="AlternateActionMode"
				AssignmentParams("@param_AlternateActionMode")=Value
			Else
				Throw New NoCurrentReportDrillDownException
			End If
		End Set
	End Property    

	Public Property AlternateActionParam() As String
		Get
			If Not IsAffected Then
					Return m_AlternateActionParam
				Else
				Throw New NoCurrentReportDrillDownException
			End If    
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_AlternateActionParam") Then
					 Throw New ExpressionFoundException("AlternateActionParam")
				End If
				m_AlternateActionParam= Value 
				DirtyFields("AlternateActionParam")="AlternateActionParam"
				AssignmentParams("@param_AlternateActionParam")=Value
			Else
				Throw New NoCurrentReportDrillDownException
			End If
		End Set
	End Property    

	Public Property MenuId() As Integer
		Get
			If Not IsAffected Then
					Return m_MenuId
				Else
				Throw New NoCurrentReportDrillDownException
			End If    
		End Get
		Set(ByVal Value As Integer)
			' The IsAffected test comes before the expression test, so a blocked record throws
			' NoCurrentReportDrillDownException even when an expression also exists for MenuId.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_MenuId") Then
					 Throw New ExpressionFoundException("MenuId")
				End If
				m_MenuId= Value 
				DirtyFields("MenuId")="MenuId"
				AssignmentParams("@param_MenuId")=Value
			Else
				Throw New NoCurrentReportDrillDownException
			End If
		End Set
	End Property    
#End Region


    ''' <summary>
    ''' Passes only the connection and the optional transaction to the base constructor, with no
    ''' condition.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor returns, so any work the base
        ' constructor does runs before Table names ReportDrillDown.
        Table = "ReportDrillDown"
    End Sub

    ''' <summary>
    ''' The condition string and IsLockRequired, which defaults to False, go through unchanged; what
    ''' they select or lock is up to the base class.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ReportDrillDown"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the fields by column name, so column order in the query
    ''' does not matter, but all twelve names must be present. The reader must already be positioned
    ''' on a row. A null column leaves its field as it was. Nothing is marked dirty, so loaded
    ''' values are not treated as pending assignments.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)        
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("DrillDownId")) Then
                    ' CType converts the boxed column value; a value that cannot become an Integer
                    ' throws an exception, which is handled by the general handler below.
                    m_DrillDownId = CType(Reader.GetValue(Reader.GetOrdinal("DrillDownId")), Integer)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("DrillDownMode")) Then
                    m_DrillDownMode = CType(Reader.GetValue(Reader.GetOrdinal("DrillDownMode")), Byte)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then
                    m_ReportId = CType(Reader.GetValue(Reader.GetOrdinal("ReportId")), Integer)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("ActionMode")) Then
                    m_ActionMode = CType(Reader.GetValue(Reader.GetOrdinal("ActionMode")), String)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("ActionProcedure")) Then
                    m_ActionProcedure = CType(Reader.GetValue(Reader.GetOrdinal("ActionProcedure")), String)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("ActionParam")) Then
                    m_ActionParam = CType(Reader.GetValue(Reader.GetOrdinal("ActionParam")), String)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("DrillDownLink")) Then
                    m_DrillDownLink = CType(Reader.GetValue(Reader.GetOrdinal("DrillDownLink")), Integer)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("DrillDownTitle")) Then
                    m_DrillDownTitle = CType(Reader.GetValue(Reader.GetOrdinal("DrillDownTitle")), String)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("AlternateReportId")) Then
                    m_AlternateReportId = CType(Reader.GetValue(Reader.GetOrdinal("AlternateReportId")), Integer)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("AlternateActionMode")) Then
                    m_AlternateActionMode = CType(Reader.GetValue(Reader.GetOrdinal("AlternateActionMode")), String)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("AlternateActionParam")) Then
                    m_AlternateActionParam = CType(Reader.GetValue(Reader.GetOrdinal("AlternateActionParam")), String)
            End If 
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuId")) Then
                    m_MenuId = CType(Reader.GetValue(Reader.GetOrdinal("MenuId")), Integer)
            End If 
        Catch ex As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for an unknown column name; the reader is
            ' closed, and the error is raised again as an ApplicationException that inserts
            ' ex.Message and the table name.
            Reader.Close()            
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            ' Any other failure also closes the reader before it propagates, so a caller always
            ' gets back a closed reader after an error.
            Reader.Close()            
            Throw ex
        End Try
    End Sub

    
End Class
