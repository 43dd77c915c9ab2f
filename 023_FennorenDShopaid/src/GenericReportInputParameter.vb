' Holds one row of the ReportInputParameter table for concrete subclasses of this MustInherit
' class. It relies on inherited GenericWrapper members for the connection, the table name, the
' IsAffected flag and change tracking. SetFieldValuesToFieldMembers loads a row by copying reader
' columns straight into the private members. The property setters carry changes out by storing the
' value and recording it in DirtyFields and, under an "@param_" key, in AssignmentParams. Every
' getter and setter throws NoCurrentReportInputParameterException while IsAffected is True, and a
' setter throws ExpressionFoundException when ExpressionParams already holds its key.
Imports Fennoren.ShopaidExceptions
<Serializable()>
Public MustInherit Class GenericReportInputParameter
    Inherits GenericWrapper

#Region " Private Member Variables "
    ''' <summary>
    ''' Each member matches a column of the same name. A NULL column during loading leaves the
    ''' member at its current value, which is 0, Nothing or False on a new instance.
    ''' </summary>
    Private m_ParameterId As Integer
    Private m_ParameterName As String
    Private m_ParameterDescription As String
    ''' <summary>
    ''' Held as Short, so a column value outside -32768 to 32767 makes CShort throw while loading.
    ''' </summary>
    Private m_ParameterType As Short
    Private m_PossibleVlue As String
    Private m_DefaultValue As String
    Private m_Parameter As String
    Private m_ViewName As String
    ''' <summary>
    ''' Held as Integer, not Boolean, so any whole number read from the column is kept as it is.
    ''' </summary>
    Private m_HasChild As Integer
    Private m_ValidateChild As String
    Private m_DonotConcatItemData As Boolean
    Private m_HaveAllOption4AutoLoadChild As Boolean
#End Region

#Region " Public Properties "
    ''' <summary>
    ''' Every property follows the same pattern. The getter returns the member only while IsAffected
    ''' is False and throws otherwise, so callers must check IsAffected before reading any value.
    ''' </summary>
    Public Property ParameterId() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_ParameterId
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' The expression check runs before any assignment, so a rejected set leaves the
                ' member, DirtyFields and AssignmentParams untouched. A field already bound to an
                ' expression cannot also take a plain value.
                If Me.ExpressionParams.ContainsKey("@param_ParameterId") Then
					Throw New ExpressionFoundException("ParameterId")
				End If
				
                Me.m_ParameterId = Value
                ' DirtyFields is keyed by the property name, so setting ParameterId twice writes
                ' the same key again rather than a new one.
                Me.DirtyFields("ParameterId") = "ParameterId"
                ' The key is "@param_" plus the property name, the same key ExpressionParams is
                ' checked against. Renaming a property means changing both strings and the reader
                ' column name together.
                Me.AssignmentParams("@param_ParameterId") = Value
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Set
    End Property
    Public Property ParameterName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ParameterName
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ParameterName") Then
					Throw New ExpressionFoundException("ParameterName")
				End If
				
                Me.m_ParameterName = Value
                Me.DirtyFields("ParameterName") = "ParameterName"
                Me.AssignmentParams("@param_ParameterName") = Value
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Set
    End Property
    Public Property ParameterDescription() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ParameterDescription
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ParameterDescription") Then
					Throw New ExpressionFoundException("ParameterDescription")
				End If
				
                Me.m_ParameterDescription = Value
                Me.DirtyFields("ParameterDescription") = "ParameterDescription"
                Me.AssignmentParams("@param_ParameterDescription") = Value
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Set
    End Property
    Public Property ParameterType() As Short
        Get
            If Not Me.IsAffected Then
                Return Me.m_ParameterType
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Get

        Set(ByVal Value As Short)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ParameterType") Then
					Throw New ExpressionFoundException("ParameterType")
				End If
				
                Me.m_ParameterType = Value
                Me.DirtyFields("ParameterType") = "ParameterType"
                Me.AssignmentParams("@param_ParameterType") = Value
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Set
    End Property
    Public Property PossibleVlue() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_PossibleVlue
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PossibleVlue") Then
					Throw New ExpressionFoundException("PossibleVlue")
				End If
				
                Me.m_PossibleVlue = Value
                Me.DirtyFields("PossibleVlue") = "PossibleVlue"
                Me.AssignmentParams("@param_PossibleVlue") = Value
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Set
    End Property
    Public Property DefaultValue() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_DefaultValue
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DefaultValue") Then
					Throw New ExpressionFoundException("DefaultValue")
				End If
				
                Me.m_DefaultValue = Value
                Me.DirtyFields("DefaultValue") = "DefaultValue"
                Me.AssignmentParams("@param_DefaultValue") = Value
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Set
    End Property
    Public Property Parameter() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Parameter
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Parameter") Then
					Throw New ExpressionFoundException("Parameter")
				End If
				
                Me.m_Parameter = Value
                Me.DirtyFields("Parameter") = "Parameter"
                Me.AssignmentParams("@param_Parameter") = Value
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Set
    End Property
    Public Property ViewName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ViewName
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ViewName") Then
					Throw New ExpressionFoundException("ViewName")
				End If
				
                Me.m_ViewName = Value
                Me.DirtyFields("ViewName") = "ViewName"
                Me.AssignmentParams("@param_ViewName") = Value
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Set
    End Property
    Public Property HasChild() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_HasChild
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_HasChild") Then
					Throw New ExpressionFoundException("HasChild")
				End If
				
                Me.m_HasChild = Value
                Me.DirtyFields("HasChild") = "HasChild"
                Me.AssignmentParams("@param_HasChild") = Value
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Set
    End Property
    Public Property ValidateChild() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ValidateChild
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ValidateChild") Then
					Throw New ExpressionFoundException("ValidateChild")
				End If
				
                Me.m_ValidateChild = Value
                Me.DirtyFields("ValidateChild") = "ValidateChild"
                Me.AssignmentParams("@param_ValidateChild") = Value
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Set
    End Property
    Public Property DonotConcatItemData() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_DonotConcatItemData
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DonotConcatItemData") Then
					Throw New ExpressionFoundException("DonotConcatItemData")
				End If
				
                Me.m_DonotConcatItemData = Value
                Me.DirtyFields("DonotConcatItemData") = "DonotConcatItemData"
                Me.AssignmentParams("@param_DonotConcatItemData") = Value
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Set
    End Property
    Public Property HaveAllOption4AutoLoadChild() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_HaveAllOption4AutoLoadChild
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_HaveAllOption4AutoLoadChild") Then
					Throw New ExpressionFoundException("HaveAllOption4AutoLoadChild")
				End If
				
                Me.m_HaveAllOption4AutoLoadChild = Value
                Me.DirtyFields("HaveAllOption4AutoLoadChild") = "HaveAllOption4AutoLoadChild"
                Me.AssignmentParams("@param_HaveAllOption4AutoLoadChild") = Value
            Else
                Throw New NoCurrentReportInputParameterException
            End If
        End Set
    End Property
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Builds the wrapper with no row loaded. Table is assigned only after MyBase.New returns, so
    ''' anything done inside the base constructor runs before Table holds "ReportInputParameter".
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, _
        Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Me.Table = "ReportInputParameter"
    End Sub

    ''' <summary>
    ''' Passes Condition, Transaction and IsLockRequired through to the base unchanged, with
    ''' IsLockRequired False unless given. As in the other constructor, Table is set afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, _
        Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, _
        Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ReportInputParameter"
    End Sub
#End Region

''' <summary>
''' Writes the members directly rather than through the setters, so loading skips the IsAffected and
''' ExpressionParams checks and adds nothing to DirtyFields or AssignmentParams. Reader must already
''' be on a row, since the method never calls Read. Being Overridable, a subclass can replace or
''' extend the mapping.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

	Try
		' GetOrdinal runs twice per column, once for the null test and once for the value. A
		' column absent from the result set makes it throw IndexOutOfRangeException, which is
		' handled below.
		If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterId")) Then
			' CInt rounds a fractional value half to even, so a stored 2.5 becomes 2 and 3.5
			' becomes 4.
			Me.m_ParameterId = CInt(Reader.GetValue(Reader.GetOrdinal("ParameterId")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterName")) Then
			Me.m_ParameterName = CStr(Reader.GetValue(Reader.GetOrdinal("ParameterName")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterDescription")) Then
			Me.m_ParameterDescription = CStr(Reader.GetValue(Reader.GetOrdinal("ParameterDescription")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterType")) Then
			' CShort on a value such as 40000 throws OverflowException, which reaches the general
			' handler below, closes the reader and is rethrown.
			Me.m_ParameterType = CShort(Reader.GetValue(Reader.GetOrdinal("ParameterType")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("PossibleVlue")) Then
			Me.m_PossibleVlue = CStr(Reader.GetValue(Reader.GetOrdinal("PossibleVlue")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultValue")) Then
			Me.m_DefaultValue = CStr(Reader.GetValue(Reader.GetOrdinal("DefaultValue")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Parameter")) Then
			Me.m_Parameter = CStr(Reader.GetValue(Reader.GetOrdinal("Parameter")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ViewName")) Then
			Me.m_ViewName = CStr(Reader.GetValue(Reader.GetOrdinal("ViewName")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("HasChild")) Then
			Me.m_HasChild = CInt(Reader.GetValue(Reader.GetOrdinal("HasChild")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ValidateChild")) Then
			Me.m_ValidateChild = CStr(Reader.GetValue(Reader.GetOrdinal("ValidateChild")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("DonotConcatItemData")) Then
			' CBool turns numeric 0 into False and any other number into True, and it parses the
			' strings "True" and "False". A Boolean column value passes through unchanged.
			Me.m_DonotConcatItemData = CBool(Reader.GetValue(Reader.GetOrdinal("DonotConcatItemData")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("HaveAllOption4AutoLoadChild")) Then
			Me.m_HaveAllOption4AutoLoadChild = CBool(Reader.GetValue(Reader.GetOrdinal("HaveAllOption4AutoLoadChild")))
		End If
	Catch iooe As System.IndexOutOfRangeException
		' The reader is closed on both failure paths before the exception leaves, so the caller
		' cannot go on reading from it afterwards.
		Reader.Close()
		' Wraps the missing-column error as ApplicationException. For example, a caught message
		' "X" gives "The Field X does not exist in table ReportInputParameter".
		Throw New System.ApplicationException("The Field " & iooe.Message & " does not exist in table " & Me.Table)
	Catch ex As Exception
		' Any other failure, including a conversion error from CInt, CShort or CBool, also closes
		' the reader before being thrown on.
		Reader.Close()
		Throw ex
	End Try
End Sub
End Class
