' Two abstract record wrappers over GenericWrapper map rows of the DynamicReportAbstract and
' DynamicReportDetail tables onto typed fields, one field per column. Each constructor passes the
' connection, the optional transaction and, in the second form, a condition and a lock flag to the
' base class, then sets the inherited table name. SetFieldValuesToFieldMembers fills the fields
' directly from an IDataReader row. Each property setter also stores its value, records the column
' in DirtyFields and puts the value in AssignmentParams under an "@param_" key. Every getter and
' setter refuses to work once IsAffected is True, throwing the class's own NoCurrent exception.
Option Strict Off
Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren
Imports System
Imports System.ComponentModel

'**************************************************************************
'*                    Code Generator
'*
'* Class Name      : GenericDynamicReportAbstract
'* Timestamp       : 24-05-2024 10:50:09
'* Date Format     : dd-MM-yyyy
'**************************************************************************
'*************** Abstract class GenericDynamicReportAbstract *************
'<summary>
'This class is an abstract class and as such cannot be instantiated. Therefore it mandates inheritance and overriding of methods by its subclasses.
'It provides the Basic Wrapper Template Methods implementation for the subclass to override.
'</summary>
<Serializable()> _
Public MustInherit Class GenericDynamicReportAbstract
	Inherits Fennoren.GenericWrapper


    ' Data Field(s) Declaration


    Private m_ReportId As Integer


 
    ''' <summary>
    ''' Backing fields hold the last value read from a row or assigned through a property. A column
    ''' that comes back as DBNull leaves its field untouched, so a new instance keeps Nothing for
    ''' the strings and 0 for m_ReportId until a non-null value arrives.
    ''' </summary>
    Private m_FixedColumn As String


 
    Private m_FromClass As String


 
    Private m_JoinTable As String


 
    Private m_ConditionClass As String


 
    Private m_InputParam As String


 
    Private m_PrintSettings As String


 
    Private m_ColumnSettings As String


    ' Property Section

    Public Property ReportId() As Integer
        Get
            ' The getter returns the field only while IsAffected is False. Otherwise it throws
            ' NoCurrentDynamicReportAbstractException and never hands back the stored value.
            If Not IsAffected Then Return m_ReportId
            Throw New NoCurrentDynamicReportAbstractException
        End Get
        Set (ByVal Value As Integer)
            If Not IsAffected Then
                ' The ExpressionParams check runs before anything is written. A column already
                ' bound to an expression therefore rejects a plain value with
                ' ExpressionFoundException, and the field, DirtyFields and AssignmentParams all
                ' stay as they were.
                If ExpressionParams.ContainsKey("@param_ReportId") Then Throw New ExpressionFoundException("ReportId")
                m_ReportId = value
                ' DirtyFields is keyed and valued by the property name, so assigning ReportId
                ' twice targets the same key each time. The entry is recorded even when the new
                ' value equals the old one.
                DirtyFields.Item("ReportId") = "ReportId"
                ' The value goes under "@param_ReportId", the same key the ExpressionParams check
                ' tests, so a plain assignment and an expression for one column share a single
                ' parameter name.
                AssignmentParams.Item("@param_ReportId") = value
            Else
                Throw New NoCurrentDynamicReportAbstractException
            End If
        End Set
    End Property

 
    Public Property FixedColumn() As String
        Get
            If Not IsAffected Then Return m_FixedColumn
            Throw New NoCurrentDynamicReportAbstractException
        End Get
        Set (ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FixedColumn") Then Throw New ExpressionFoundException("FixedColumn")
                m_FixedColumn = value
                DirtyFields.Item("FixedColumn") = "FixedColumn"
                ' Strings are stored exactly as given, Nothing and empty strings included; no
                ' trimming or length check happens before the value reaches AssignmentParams.
                AssignmentParams.Item("@param_FixedColumn") = value
            Else
                Throw New NoCurrentDynamicReportAbstractException
            End If
        End Set
    End Property

 
    Public Property FromClass() As String
        Get
            If Not IsAffected Then Return m_FromClass
            Throw New NoCurrentDynamicReportAbstractException
        End Get
        Set (ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FromClass") Then Throw New ExpressionFoundException("FromClass")
                ' If the ExpressionFoundException above fires, this assignment never runs, so
                ' m_FromClass keeps its earlier value.
                m_FromClass = value
                DirtyFields.Item("FromClass") = "FromClass"
                AssignmentParams.Item("@param_FromClass") = value
            Else
                Throw New NoCurrentDynamicReportAbstractException
            End If
        End Set
    End Property

 
    Public Property JoinTable() As String
        Get
            If Not IsAffected Then Return m_JoinTable
            Throw New NoCurrentDynamicReportAbstractException
        End Get
        Set (ByVal Value As String)
            If Not IsAffected Then
                ' The exception carries the bare property name "JoinTable", not the
                ' "@param_JoinTable" key that was tested.
                If ExpressionParams.ContainsKey("@param_JoinTable") Then Throw New ExpressionFoundException("JoinTable")
                m_JoinTable = value
                DirtyFields.Item("JoinTable") = "JoinTable"
                AssignmentParams.Item("@param_JoinTable") = value
            Else
                Throw New NoCurrentDynamicReportAbstractException
            End If
        End Set
    End Property

 
    Public Property ConditionClass() As String
        Get
            If Not IsAffected Then Return m_ConditionClass
            Throw New NoCurrentDynamicReportAbstractException
        End Get
        Set (ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConditionClass") Then Throw New ExpressionFoundException("ConditionClass")
                ' Setting ConditionClass to Nothing still marks it dirty and stores Nothing in
                ' AssignmentParams.
                m_ConditionClass = value
                DirtyFields.Item("ConditionClass") = "ConditionClass"
                AssignmentParams.Item("@param_ConditionClass") = value
            Else
                Throw New NoCurrentDynamicReportAbstractException
            End If
        End Set
    End Property

 
    Public Property InputParam() As String
        Get
            If Not IsAffected Then Return m_InputParam
            Throw New NoCurrentDynamicReportAbstractException
        End Get
        Set (ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InputParam") Then Throw New ExpressionFoundException("InputParam")
                ' The getter and setter treat InputParam as an opaque string; nothing here parses
                ' or validates its contents.
                m_InputParam = value
                DirtyFields.Item("InputParam") = "InputParam"
                AssignmentParams.Item("@param_InputParam") = value
            Else
                Throw New NoCurrentDynamicReportAbstractException
            End If
        End Set
    End Property

 
    Public Property PrintSettings() As String
        Get
            If Not IsAffected Then Return m_PrintSettings
            Throw New NoCurrentDynamicReportAbstractException
        End Get
        Set (ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintSettings") Then Throw New ExpressionFoundException("PrintSettings")
                m_PrintSettings = value
                ' AssignmentParams receives the same reference as m_PrintSettings, so both see the
                ' value given to this setter.
                DirtyFields.Item("PrintSettings") = "PrintSettings"
                AssignmentParams.Item("@param_PrintSettings") = value
            Else
                Throw New NoCurrentDynamicReportAbstractException
            End If
        End Set
    End Property

 
    Public Property ColumnSettings() As String
        Get
            If Not IsAffected Then Return m_ColumnSettings
            Throw New NoCurrentDynamicReportAbstractException
        End Get
        Set (ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ColumnSettings") Then Throw New ExpressionFoundException("ColumnSettings")
                m_ColumnSettings = value
                ' ColumnSettings is the last column this class tracks; its DirtyFields and
                ' AssignmentParams entries follow the same naming as the properties above.
                DirtyFields.Item("ColumnSettings") = "ColumnSettings"
                AssignmentParams.Item("@param_ColumnSettings") = value
            Else
                Throw New NoCurrentDynamicReportAbstractException
            End If
        End Set
    End Property


    ' Constructors

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Visual Basic requires the base constructor call to come first, so table is assigned only
        ' after MyBase.New returns. Anything run during the base constructor sees table as the
        ' base class left it.
        MyBase.New (Connection, Transaction)
        ' The table name is DynamicReportAbstract, not the class name. It is also the name
        ' reported in the missing-field error in SetFieldValuesToFieldMembers.
        table = "DynamicReportAbstract"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired are passed through unchanged; IsLockRequired
        ' defaults to False when omitted.
        MyBase.New (Condition, Connection, Transaction, IsLockRequired)
        table = "DynamicReportAbstract"
    End Sub


    ' Template Method Overridden Section


    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Each column is found by name with GetOrdinal, so column order in the reader does not
        ' matter. However, all eight names must be present in the result set, even when their
        ' values are DBNull.
        Try
            ' Fields are written directly, not through the properties. Loading a row therefore
            ' neither checks IsAffected nor adds anything to DirtyFields or AssignmentParams.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then
                ' CType converts the boxed value. A value that cannot become an Integer raises
                ' InvalidCastException, and the general handler below closes the reader for it.
                m_ReportId = CType (Reader.GetValue(Reader.GetOrdinal("ReportId")), Integer)

            End If
            ' Example: with FixedColumn NULL and FromClass set, m_FixedColumn keeps its previous
            ' value and m_FromClass takes the new one. No field is reset to Nothing by a NULL.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FixedColumn")) Then
                m_FixedColumn = CType (Reader.GetValue(Reader.GetOrdinal("FixedColumn")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FromClass")) Then
                m_FromClass = CType (Reader.GetValue(Reader.GetOrdinal("FromClass")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("JoinTable")) Then
                m_JoinTable = CType (Reader.GetValue(Reader.GetOrdinal("JoinTable")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConditionClass")) Then
                m_ConditionClass = CType (Reader.GetValue(Reader.GetOrdinal("ConditionClass")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InputParam")) Then
                m_InputParam = CType (Reader.GetValue(Reader.GetOrdinal("InputParam")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintSettings")) Then
                m_PrintSettings = CType (Reader.GetValue(Reader.GetOrdinal("PrintSettings")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnSettings")) Then
                m_ColumnSettings = CType (Reader.GetValue(Reader.GetOrdinal("ColumnSettings")), String)

            End If
        Catch ex As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a column name the reader does not
            ' have. The reader is closed before the new exception is thrown, so the caller's
            ' reader is closed after this failure.
            Reader.Close()
            ' The message joins whatever text the provider put in ex.Message with the table name.
            ' For example, a result set lacking PrintSettings yields a message ending in "does not
            ' exist in table DynamicReportAbstract".
            Throw New ApplicationException ("The Field " & ex.Message & " does not exist in table " & table)
        Catch ex As Exception
            ' Any other failure, such as a conversion error, also closes the reader before the
            ' exception is passed on.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
'********************************************************************************************

'**************************************************************************
'*                    Code Generator
'*
'* Class Name      : GenericDynamicReportDetail
'* Timestamp       : 24-05-2024 10:50:09
'* Date Format     : dd-MM-yyyy
'**************************************************************************
'*************** Abstract class GenericDynamicReportDetail *************
'<summary>
'This class is an abstract class and as such cannot be instantiated. Therefore it mandates inheritance and overriding of methods by its subclasses.
'It provides the Basic Wrapper Template Methods implementation for the subclass to override.
'</summary>
<Serializable()> _
Public MustInherit Class GenericDynamicReportDetail
	Inherits Fennoren.GenericWrapper


    ' Data Field(s) Declaration


    Private m_ReportId As Integer


 
    ''' <summary>
    ''' Detail fields follow the same rule as above: each starts at 0 or Nothing and changes only
    ''' when a non-DBNull column is read or a property is assigned.
    ''' </summary>
    Private m_DynamicOutputColumn As String


 
    Private m_DynamicInputColumn As String


 
    Private m_TableName As String


 
    ''' <summary>
    ''' m_ColType and m_OrderCol are Integers. A NULL column leaves them at 0 on a new instance,
    ''' which cannot be told apart from a stored 0.
    ''' </summary>
    Private m_ColType As Integer


 
    Private m_OrderCol As Integer


 
    Private m_DynamicCondition As String


 
    Private m_ColumnFormat As String


 
    Private m_PrintColumnFormat As String


    ' Property Section

    Public Property ReportId() As Integer
        Get
            ' This getter is guarded like the DynamicReportAbstract properties, but it throws
            ' NoCurrentDynamicReportDetailException instead.
            If Not IsAffected Then Return m_ReportId
            Throw New NoCurrentDynamicReportDetailException
        End Get
        Set (ByVal Value As Integer)
            If Not IsAffected Then
                ' The check and the key use "@param_ReportId", the same parameter name as in
                ' GenericDynamicReportAbstract; each instance keeps its own ExpressionParams.
                If ExpressionParams.ContainsKey("@param_ReportId") Then Throw New ExpressionFoundException("ReportId")
                m_ReportId = value
                DirtyFields.Item("ReportId") = "ReportId"
                AssignmentParams.Item("@param_ReportId") = value
            Else
                Throw New NoCurrentDynamicReportDetailException
            End If
        End Set
    End Property

 
    Public Property DynamicOutputColumn() As String
        Get
            If Not IsAffected Then Return m_DynamicOutputColumn
            Throw New NoCurrentDynamicReportDetailException
        End Get
        Set (ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DynamicOutputColumn") Then Throw New ExpressionFoundException("DynamicOutputColumn")
                m_DynamicOutputColumn = value
                DirtyFields.Item("DynamicOutputColumn") = "DynamicOutputColumn"
                AssignmentParams.Item("@param_DynamicOutputColumn") = value
            Else
                Throw New NoCurrentDynamicReportDetailException
            End If
        End Set
    End Property

 
    Public Property DynamicInputColumn() As String
        Get
            If Not IsAffected Then Return m_DynamicInputColumn
            Throw New NoCurrentDynamicReportDetailException
        End Get
        Set (ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DynamicInputColumn") Then Throw New ExpressionFoundException("DynamicInputColumn")
                m_DynamicInputColumn = value
                DirtyFields.Item("DynamicInputColumn") = "DynamicInputColumn"
                AssignmentParams.Item("@param_DynamicInputColumn") = value
            Else
                Throw New NoCurrentDynamicReportDetailException
            End If
        End Set
    End Property

 
    Public Property TableName() As String
        Get
            If Not IsAffected Then Return m_TableName
            Throw New NoCurrentDynamicReportDetailException
        End Get
        Set (ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TableName") Then Throw New ExpressionFoundException("TableName")
                m_TableName = value
                DirtyFields.Item("TableName") = "TableName"
                AssignmentParams.Item("@param_TableName") = value
            Else
                Throw New NoCurrentDynamicReportDetailException
            End If
        End Set
    End Property

 
    Public Property ColType() As Integer
        Get
            If Not IsAffected Then Return m_ColType
            Throw New NoCurrentDynamicReportDetailException
        End Get
        Set (ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ColType") Then Throw New ExpressionFoundException("ColType")
                ' No range check is made: zero, negative or any other Integer is stored and placed
                ' in AssignmentParams.
                m_ColType = value
                DirtyFields.Item("ColType") = "ColType"
                AssignmentParams.Item("@param_ColType") = value
            Else
                Throw New NoCurrentDynamicReportDetailException
            End If
        End Set
    End Property

 
    Public Property OrderCol() As Integer
        Get
            If Not IsAffected Then Return m_OrderCol
            Throw New NoCurrentDynamicReportDetailException
        End Get
        Set (ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderCol") Then Throw New ExpressionFoundException("OrderCol")
                ' OrderCol is stored as given. Duplicate values across detail rows are not
                ' detected here.
                m_OrderCol = value
                DirtyFields.Item("OrderCol") = "OrderCol"
                AssignmentParams.Item("@param_OrderCol") = value
            Else
                Throw New NoCurrentDynamicReportDetailException
            End If
        End Set
    End Property

 
    Public Property DynamicCondition() As String
        Get
            If Not IsAffected Then Return m_DynamicCondition
            Throw New NoCurrentDynamicReportDetailException
        End Get
        Set (ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DynamicCondition") Then Throw New ExpressionFoundException("DynamicCondition")
                m_DynamicCondition = value
                DirtyFields.Item("DynamicCondition") = "DynamicCondition"
                AssignmentParams.Item("@param_DynamicCondition") = value
            Else
                Throw New NoCurrentDynamicReportDetailException
            End If
        End Set
    End Property

 
    Public Property ColumnFormat() As String
        Get
            If Not IsAffected Then Return m_ColumnFormat
            Throw New NoCurrentDynamicReportDetailException
        End Get
        Set (ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ColumnFormat") Then Throw New ExpressionFoundException("ColumnFormat")
                m_ColumnFormat = value
                DirtyFields.Item("ColumnFormat") = "ColumnFormat"
                AssignmentParams.Item("@param_ColumnFormat") = value
            Else
                Throw New NoCurrentDynamicReportDetailException
            End If
        End Set
    End Property

 
    Public Property PrintColumnFormat() As String
        Get
            If Not IsAffected Then Return m_PrintColumnFormat
            Throw New NoCurrentDynamicReportDetailException
        End Get
        Set (ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintColumnFormat") Then Throw New ExpressionFoundException("PrintColumnFormat")
                m_PrintColumnFormat = value
                DirtyFields.Item("PrintColumnFormat") = "PrintColumnFormat"
                AssignmentParams.Item("@param_PrintColumnFormat") = value
            Else
                Throw New NoCurrentDynamicReportDetailException
            End If
        End Set
    End Property


    ' Constructors

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New (Connection, Transaction)
        ' table becomes DynamicReportDetail. Both wrappers in this file read a ReportId column,
        ' but each points at a different table.
        table = "DynamicReportDetail"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New (Condition, Connection, Transaction, IsLockRequired)
        table = "DynamicReportDetail"
    End Sub


    ' Template Method Overridden Section


    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' All nine column names read below must exist in the result set. A missing one ends in the
        ' ApplicationException that names DynamicReportDetail.
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then
                m_ReportId = CType (Reader.GetValue(Reader.GetOrdinal("ReportId")), Integer)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DynamicOutputColumn")) Then
                m_DynamicOutputColumn = CType (Reader.GetValue(Reader.GetOrdinal("DynamicOutputColumn")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DynamicInputColumn")) Then
                m_DynamicInputColumn = CType (Reader.GetValue(Reader.GetOrdinal("DynamicInputColumn")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TableName")) Then
                m_TableName = CType (Reader.GetValue(Reader.GetOrdinal("TableName")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColType")) Then
                ' CType narrows other numeric column types to Integer. A value outside the Integer
                ' range raises OverflowException, which the general handler catches after closing
                ' the reader.
                m_ColType = CType (Reader.GetValue(Reader.GetOrdinal("ColType")), Integer)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderCol")) Then
                m_OrderCol = CType (Reader.GetValue(Reader.GetOrdinal("OrderCol")), Integer)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DynamicCondition")) Then
                m_DynamicCondition = CType (Reader.GetValue(Reader.GetOrdinal("DynamicCondition")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnFormat")) Then
                m_ColumnFormat = CType (Reader.GetValue(Reader.GetOrdinal("ColumnFormat")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintColumnFormat")) Then
                ' PrintColumnFormat is the last column read. An exception on any earlier column
                ' skips it, leaving this field at its previous value.
                m_PrintColumnFormat = CType (Reader.GetValue(Reader.GetOrdinal("PrintColumnFormat")), String)

            End If
        Catch ex As IndexOutOfRangeException
            Reader.Close()
            ' The text comes from ex.Message plus the table name set in the constructor, here
            ' DynamicReportDetail.
            Throw New ApplicationException ("The Field " & ex.Message & " does not exist in table " & table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
'********************************************************************************************
