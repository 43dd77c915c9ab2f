' Holds one OptionParameter row in typed private fields and exposes each column as a property
' whose setter also records a pending change in the inherited GenericWrapper collections. Each
' setter refuses to run when IsAffected is True or when ExpressionParams already holds that
' column's "@param_" key. Only then does it update the field, mark the column in DirtyFields and
' store the value in AssignmentParams under "@param_<column>". Getters only read the private field
' and raise NoCurrentOptionParameterException while IsAffected is True.
' SetFieldValuesToFieldMembers fills the fields straight from a data reader, bypassing the
' setters, so loading adds nothing to DirtyFields or AssignmentParams. The class is MustInherit
' with Protected constructors, so a derived class chooses between the new-row constructor and the
' load-by-Condition constructor.
Option Explicit On          ' Forces to explicitly declare a variable

Imports System
Imports System.Data

''' <summary>
''' Auto-generated class that wraps an individual row in the OptionParameter table.
''' OptionParameter row.
''' </summary>
''' <param name="Optiongroupid">Database element: OptionParameter.Optiongroupid</param>
''' <param name="Parameterid">Database element: OptionParameter.Parameterid</param>
''' <param name="Parameterdescription">Database element: OptionParameter.Parameterdescription</param>
''' <param name="Parameterkey">Database element: OptionParameter.Parameterkey</param>
''' <param name="Parentid">Database element: OptionParameter.Parentid</param>
''' <param name="Parametertype">Database element: OptionParameter.Parametertype</param>
''' <param name="Parametertext">Database element: OptionParameter.Parametertext</param>
''' <param name="Defaultvalue">Database element: OptionParameter.Defaultvalue</param>
''' <param name="Parametervalue">Database element: OptionParameter.Parametervalue</param>
''' <param name="IsRoleSpecific">Database element: OptionParameter.IsRoleSpecific</param>
''' <param name="Lastmodifieddate">Database element: OptionParameter.Lastmodifieddate</param>
''' <param name="Lastmodifieduser">Database element: OptionParameter.Lastmodifieduser</param>
''' <param name="OptionOverRule">Database element: OptionParameter.OptionOverRule</param>
''' <param name="ModuleId">Database element: OptionParameter.ModuleId</param>
''' <param name="DefaultRoleSpecific">Database element: OptionParameter.DefaultRoleSpecific</param>
<Serializable()> _
Public MustInherit Class GenericOptionParameter
    Inherits GenericWrapper
#Region "Class Member Declarations"
	''' <summary>
	''' Backing fields, one per column. They start at the language defaults (0, Nothing, False, or
	''' the minimum Date) and keep those values until a setter or SetFieldValuesToFieldMembers
	''' writes them.
	''' </summary>
	Private m_Optiongroupid As Integer
	Private m_Parameterid As Integer
	Private m_Parameterdescription As String
	Private m_Parameterkey As String
	Private m_Parentid As Integer
	Private m_Parametertype As Integer
	Private m_Parametertext As String
	Private m_Defaultvalue As String
	Private m_Parametervalue As String
	Private m_IsRoleSpecific As Boolean
	''' <summary>
	''' A Date field cannot hold Nothing as "no value": if the column is never loaded or is NULL,
	''' the getter returns the default Date of 1 January 0001 rather than signalling absence.
	''' </summary>
	Private m_Lastmodifieddate As Date
	Private m_Lastmodifieduser As String
	Private m_OptionOverRule As Boolean
	Private m_ModuleId As Integer
	Private m_DefaultRoleSpecific As Boolean
#End Region
    ''' <summary>
    ''' Every property below follows this pattern. The getter and setter share one IsAffected guard,
    ''' and the setter also checks ExpressionParams before writing three pieces of state: the field,
    ''' DirtyFields and AssignmentParams.
    ''' </summary>
    Public Property Optiongroupid() As Integer
        Get
            ' While IsAffected is True, even reading is refused, so callers must check that flag
            ' or handle NoCurrentOptionParameterException before reading any column.
            If Not Me.IsAffected Then
                Return Me.m_Optiongroupid
            Else
                Throw New NoCurrentOptionParameterException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                ' A column that already has an expression parameter cannot also take a plain
                ' value. The check runs before any write, so when it throws, the field,
                ' DirtyFields and AssignmentParams all stay as they were.
                If Me.ExpressionParams.ContainsKey("@param_Optiongroupid") Then
                    Throw New ExpressionFoundException("Optiongroupid")
                End If
                Me.m_Optiongroupid = value
                ' Key and value are both the column name, so setting the same property twice
                ' rewrites the same entry instead of adding a second one.
                Me.DirtyFields.Item("Optiongroupid") = "Optiongroupid"
                ' The parameter name is "@param_" plus the column name. For example, setting
                ' Optiongroupid = 7 stores 7 in m_Optiongroupid, writes "Optiongroupid" into
                ' DirtyFields, and puts 7 under "@param_Optiongroupid".
                Me.AssignmentParams("@param_Optiongroupid") = value
            Else
                Throw New NoCurrentOptionParameterException
            End If
        End Set
    End Property
    Public Property Parameterid() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Parameterid
            Else
                Throw New NoCurrentOptionParameterException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Parameterid") Then
                    Throw New ExpressionFoundException("Parameterid")
                End If
                Me.m_Parameterid = value
                Me.DirtyFields.Item("Parameterid") = "Parameterid"
                Me.AssignmentParams("@param_Parameterid") = value
            Else
                Throw New NoCurrentOptionParameterException
            End If
        End Set
    End Property
	''' <summary>
	''' String columns accept Nothing here without a check, and Nothing is stored as-is in both the
	''' field and AssignmentParams.
	''' </summary>
	Public Property Parameterdescription() As String
		Get
            If Not Me.IsAffected Then
                Return Me.m_Parameterdescription
            Else
                Throw New NoCurrentOptionParameterException
            End If 
		End Get
		Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Parameterdescription") Then
                    Throw New ExpressionFoundException("Parameterdescription")
                End If
                Me.m_Parameterdescription = value
                Me.DirtyFields.Item("Parameterdescription") = "Parameterdescription"
                Me.AssignmentParams("@param_Parameterdescription") = value
            Else
                Throw New NoCurrentOptionParameterException
            End If
		End Set
	End Property
	''' <summary>
	''' The exception name passed on an expression clash is the exact column name "Parameterkey",
	''' the same text used for the DirtyFields entry.
	''' </summary>
	Public Property Parameterkey() As String
		Get
            If Not Me.IsAffected Then
                Return Me.m_Parameterkey
            Else
                Throw New NoCurrentOptionParameterException
            End If 
		End Get
		Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Parameterkey") Then
                    Throw New ExpressionFoundException("Parameterkey")
                End If
                Me.m_Parameterkey = value
                Me.DirtyFields.Item("Parameterkey") = "Parameterkey"
                Me.AssignmentParams("@param_Parameterkey") = value
            Else
                Throw New NoCurrentOptionParameterException
            End If
		End Set
	End Property
    ''' <summary>
    ''' This column is held as a plain Integer with no range or existence check; any Integer value
    ''' is accepted and recorded.
    ''' </summary>
    Public Property Parentid() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Parentid
            Else
                Throw New NoCurrentOptionParameterException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Parentid") Then
                    Throw New ExpressionFoundException("Parentid")
                End If
                Me.m_Parentid = value
                Me.DirtyFields.Item("Parentid") = "Parentid"
                Me.AssignmentParams("@param_Parentid") = value
            Else
                Throw New NoCurrentOptionParameterException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any Integer is accepted. No check limits it to a known set of type codes.
    ''' </summary>
    Public Property Parametertype() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Parametertype
            Else
                Throw New NoCurrentOptionParameterException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Parametertype") Then
                    Throw New ExpressionFoundException("Parametertype")
                End If
                Me.m_Parametertype = value
                Me.DirtyFields.Item("Parametertype") = "Parametertype"
                Me.AssignmentParams("@param_Parametertype") = value
            Else
                Throw New NoCurrentOptionParameterException
            End If
        End Set
    End Property
	Public Property Parametertext() As String
		Get
            If Not Me.IsAffected Then
                Return Me.m_Parametertext
            Else
                Throw New NoCurrentOptionParameterException
            End If 
		End Get
		Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Parametertext") Then
                    Throw New ExpressionFoundException("Parametertext")
                End If
                Me.m_Parametertext = value
                Me.DirtyFields.Item("Parametertext") = "Parametertext"
                Me.AssignmentParams("@param_Parametertext") = value
            Else
                Throw New NoCurrentOptionParameterException
            End If
		End Set
	End Property
	''' <summary>
	''' Defaultvalue and Parametervalue are separate columns, so setting one never changes the
	''' other.
	''' </summary>
	Public Property Defaultvalue() As String
		Get
            If Not Me.IsAffected Then
                Return Me.m_Defaultvalue
            Else
                Throw New NoCurrentOptionParameterException
            End If 
		End Get
		Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Defaultvalue") Then
                    Throw New ExpressionFoundException("Defaultvalue")
                End If
                Me.m_Defaultvalue = value
                Me.DirtyFields.Item("Defaultvalue") = "Defaultvalue"
                Me.AssignmentParams("@param_Defaultvalue") = value
            Else
                Throw New NoCurrentOptionParameterException
            End If
		End Set
	End Property
	Public Property Parametervalue() As String
		Get
            If Not Me.IsAffected Then
                Return Me.m_Parametervalue
            Else
                Throw New NoCurrentOptionParameterException
            End If 
		End Get
		Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Parametervalue") Then
                    Throw New ExpressionFoundException("Parametervalue")
                End If
                Me.m_Parametervalue = value
                Me.DirtyFields.Item("Parametervalue") = "Parametervalue"
                Me.AssignmentParams("@param_Parametervalue") = value
            Else
                Throw New NoCurrentOptionParameterException
            End If
		End Set
	End Property
    ''' <summary>
    ''' Boolean columns follow the same pattern; an unloaded or NULL value reads back as False.
    ''' </summary>
    Public Property IsRoleSpecific() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_IsRoleSpecific
            Else
                Throw New NoCurrentOptionParameterException
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsRoleSpecific") Then
                    Throw New ExpressionFoundException("IsRoleSpecific")
                End If
                Me.m_IsRoleSpecific = value
                Me.DirtyFields.Item("IsRoleSpecific") = "IsRoleSpecific"
                Me.AssignmentParams("@param_IsRoleSpecific") = value
            Else
                Throw New NoCurrentOptionParameterException
            End If
        End Set
    End Property
	''' <summary>
	''' The setter records whatever Date the caller passes. Nothing here fills it in automatically
	''' when other properties change.
	''' </summary>
	Public Property Lastmodifieddate() As Date
		Get
            If Not Me.IsAffected Then
                Return Me.m_Lastmodifieddate
            Else
                Throw New NoCurrentOptionParameterException
            End If 
		End Get
		Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Lastmodifieddate") Then
                    Throw New ExpressionFoundException("Lastmodifieddate")
                End If
                Me.m_Lastmodifieddate = value
                Me.DirtyFields.Item("Lastmodifieddate") = "Lastmodifieddate"
                Me.AssignmentParams("@param_Lastmodifieddate") = value
            Else
                Throw New NoCurrentOptionParameterException
            End If
		End Set
	End Property
	''' <summary>
	''' Like Lastmodifieddate, this column is only written when a caller sets it explicitly.
	''' </summary>
	Public Property Lastmodifieduser() As String
		Get
            If Not Me.IsAffected Then
                Return Me.m_Lastmodifieduser
            Else
                Throw New NoCurrentOptionParameterException
            End If 
		End Get
		Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Lastmodifieduser") Then
                    Throw New ExpressionFoundException("Lastmodifieduser")
                End If
                Me.m_Lastmodifieduser = value
                Me.DirtyFields.Item("Lastmodifieduser") = "Lastmodifieduser"
                Me.AssignmentParams("@param_Lastmodifieduser") = value
            Else
                Throw New NoCurrentOptionParameterException
            End If
		End Set
	End Property
    Public Property OptionOverRule() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_OptionOverRule
            Else
                Throw New NoCurrentOptionParameterException
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OptionOverRule") Then
                    Throw New ExpressionFoundException("OptionOverRule")
                End If
                Me.m_OptionOverRule = value
                Me.DirtyFields.Item("OptionOverRule") = "OptionOverRule"
                Me.AssignmentParams("@param_OptionOverRule") = value
            Else
                Throw New NoCurrentOptionParameterException
            End If
        End Set
    End Property
    Public Property ModuleId() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_ModuleId
            Else
                Throw New NoCurrentOptionParameterException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModuleId") Then
                    Throw New ExpressionFoundException("ModuleId")
                End If
                Me.m_ModuleId = value
                Me.DirtyFields.Item("ModuleId") = "ModuleId"
                Me.AssignmentParams("@param_ModuleId") = value
            Else
                Throw New NoCurrentOptionParameterException
            End If
        End Set
    End Property
	''' <summary>
	''' This is the last column wrapper. Together with the fourteen above, it gives fifteen columns,
	''' and each of them is also read in SetFieldValuesToFieldMembers.
	''' </summary>
	Public Property DefaultRoleSpecific() As Boolean
		Get
            If Not Me.IsAffected Then
                Return Me.m_DefaultRoleSpecific
            Else
                Throw New NoCurrentOptionParameterException
            End If 
		End Get
		Set(ByVal value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DefaultRoleSpecific") Then
                    Throw New ExpressionFoundException("DefaultRoleSpecific")
                End If
                Me.m_DefaultRoleSpecific = value
                Me.DirtyFields.Item("DefaultRoleSpecific") = "DefaultRoleSpecific"
                Me.AssignmentParams("@param_DefaultRoleSpecific") = value
            Else
                Throw New NoCurrentOptionParameterException
            End If
		End Set
	End Property
#Region "Constructor Declarations"
	' for a new object
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
	   ' This constructor is for a row not yet in the database. It passes only the connection and
	   ' the optional transaction to GenericWrapper and supplies no Condition.
	   MyBase.New(Connection, Transaction)
  Me.Table = "OptionParameter"
	End Sub
	' for loading an existing object
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
   MyBase.New(Condition, Connection, Transaction, IsLockRequired)
  ' Both constructors assign the table name "OptionParameter" after the base constructor returns.
  Me.Table = "OptionParameter"
	End Sub
#End Region

#Region "Stock Methods"
    ''' <summary>
    ''' Copies one row from Reader into the private fields, looking up each column by name. Reader
    ''' must already be on a row and must contain all fifteen column names, otherwise GetOrdinal
    ''' throws for the missing name.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' For a NULL column, the assignment is skipped and the field keeps its previous value,
            ' so reloading over an object that already holds data can leave stale values in NULL
            ' columns.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Optiongroupid")) Then
                ' CType converts the boxed reader value to Integer. A value that cannot convert,
                ' or does not fit in an Integer, throws and stops the load partway through,
                ' leaving earlier fields updated.
                Me.m_Optiongroupid = CType(Reader.GetValue(Reader.GetOrdinal("Optiongroupid")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Parameterid")) Then
                Me.m_Parameterid = CType(Reader.GetValue(Reader.GetOrdinal("Parameterid")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Parameterdescription")) Then
                Me.m_Parameterdescription = CType(Reader.GetValue(Reader.GetOrdinal("Parameterdescription")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Parameterkey")) Then
                Me.m_Parameterkey = CType(Reader.GetValue(Reader.GetOrdinal("Parameterkey")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Parentid")) Then
                Me.m_Parentid = CType(Reader.GetValue(Reader.GetOrdinal("Parentid")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Parametertype")) Then
                Me.m_Parametertype = CType(Reader.GetValue(Reader.GetOrdinal("Parametertype")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Parametertext")) Then
                Me.m_Parametertext = CType(Reader.GetValue(Reader.GetOrdinal("Parametertext")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Defaultvalue")) Then
                Me.m_Defaultvalue = CType(Reader.GetValue(Reader.GetOrdinal("Defaultvalue")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Parametervalue")) Then
                Me.m_Parametervalue = CType(Reader.GetValue(Reader.GetOrdinal("Parametervalue")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsRoleSpecific")) Then
                ' A value of a non-Boolean type goes through CType's conversion rules; for
                ' example, a numeric 0 becomes False and a nonzero number becomes True.
                Me.m_IsRoleSpecific = CType(Reader.GetValue(Reader.GetOrdinal("IsRoleSpecific")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifieddate")) Then
                ' The value must convert to Date; a NULL value leaves the field at its previous or
                ' default Date.
                Me.m_Lastmodifieddate = CType(Reader.GetValue(Reader.GetOrdinal("Lastmodifieddate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifieduser")) Then
                Me.m_Lastmodifieduser = CType(Reader.GetValue(Reader.GetOrdinal("Lastmodifieduser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OptionOverRule")) Then
                Me.m_OptionOverRule = CType(Reader.GetValue(Reader.GetOrdinal("OptionOverRule")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then
                Me.m_ModuleId = CType(Reader.GetValue(Reader.GetOrdinal("ModuleId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultRoleSpecific")) Then
                ' This is the last column read. Columns are read in declaration order, so a
                ' failure here occurs only after the other fourteen fields have been written.
                Me.m_DefaultRoleSpecific = CType(Reader.GetValue(Reader.GetOrdinal("DefaultRoleSpecific")), Boolean)
            End If
        Catch ex As Exception
            ' Any failure from the reader or a conversion is passed on to the caller; this method
            ' does no recovery or partial rollback of the fields.
            Throw ex
        End Try
    End Sub
#End Region

End Class
