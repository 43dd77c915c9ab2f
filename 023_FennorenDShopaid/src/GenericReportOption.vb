' Holds one row of the ReportOptions table for concrete subclasses of this MustInherit class,
' relying on inherited GenericWrapper members for the connection, table name, IsAffected flag and
' change tracking. Rows come in through SetFieldValuesToFieldMembers, which writes reader columns
' directly into the private members. Changes go out through the setters, which store the value and
' record it in DirtyFields and, under an "@param_" key, in AssignmentParams. Getters and setters
' throw NoCurrentReportOptionException whenever IsAffected is True, and setters throw
' ExpressionFoundException for a field already present in ExpressionParams.
Imports Fennoren.ShopaidExceptions
<Serializable()>
Public MustInherit Class GenericReportOption
    Inherits GenericWrapper

#Region " Private Member Variables "
    ''' <summary>
    ''' Each member matches a ReportOptions column by name. A NULL column during loading leaves the
    ''' member untouched, so a fresh instance keeps 0 or Nothing.
    ''' </summary>
    Private m_Id As Integer
    Private m_TypeId As Integer
    Private m_TypeName As String
    ''' <summary>
    ''' Kept as String; CStr in the loader turns a numeric column value of 12 into "12".
    ''' </summary>
    Private m_LineNumber As String
    Private m_OptionValue As String
    Private m_CPI As Integer
    Private m_Alignment As Integer
    Private m_Style As Integer
    ''' <summary>
    ''' Integer rather than Boolean, so values other than 0 and 1 pass through loading and saving
    ''' unchanged.
    ''' </summary>
    Private m_PrintAllPages As Integer
    Private m_ReportId As Integer
#End Region

#Region " Public Properties "
    ''' <summary>
    ''' Each property repeats one guard: nothing may be read or written while IsAffected is True,
    ''' and the getter throws in that state instead of returning the member.
    ''' </summary>
    Public Property Id() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Id
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' Checked before assignment, so a field driven by an expression is never given a
                ' literal value as well. On rejection, no state changes.
                If Me.ExpressionParams.ContainsKey("@param_Id") Then
					Throw New ExpressionFoundException("Id")
				End If
				
                Me.m_Id = Value
                ' DirtyFields names the changed column, and AssignmentParams carries its value
                ' under the same key tested in ExpressionParams. These strings must stay in step
                ' with the column name used in SetFieldValuesToFieldMembers.
                Me.DirtyFields("Id") = "Id"
                Me.AssignmentParams("@param_Id") = Value
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Set
    End Property
    Public Property TypeId() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_TypeId
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TypeId") Then
					Throw New ExpressionFoundException("TypeId")
				End If
				
                Me.m_TypeId = Value
                Me.DirtyFields("TypeId") = "TypeId"
                Me.AssignmentParams("@param_TypeId") = Value
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Set
    End Property
    Public Property TypeName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_TypeName
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TypeName") Then
					Throw New ExpressionFoundException("TypeName")
				End If
				
                Me.m_TypeName = Value
                Me.DirtyFields("TypeName") = "TypeName"
                Me.AssignmentParams("@param_TypeName") = Value
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Set
    End Property
    Public Property LineNumber() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_LineNumber
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LineNumber") Then
					Throw New ExpressionFoundException("LineNumber")
				End If
				
                Me.m_LineNumber = Value
                Me.DirtyFields("LineNumber") = "LineNumber"
                Me.AssignmentParams("@param_LineNumber") = Value
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Set
    End Property
    Public Property OptionValue() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_OptionValue
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OptionValue") Then
					Throw New ExpressionFoundException("OptionValue")
				End If
				
                Me.m_OptionValue = Value
                Me.DirtyFields("OptionValue") = "OptionValue"
                Me.AssignmentParams("@param_OptionValue") = Value
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Set
    End Property
    Public Property CPI() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_CPI
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CPI") Then
					Throw New ExpressionFoundException("CPI")
				End If
				
                Me.m_CPI = Value
                Me.DirtyFields("CPI") = "CPI"
                Me.AssignmentParams("@param_CPI") = Value
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Set
    End Property
    Public Property Alignment() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Alignment
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Alignment") Then
					Throw New ExpressionFoundException("Alignment")
				End If
				
                Me.m_Alignment = Value
                Me.DirtyFields("Alignment") = "Alignment"
                Me.AssignmentParams("@param_Alignment") = Value
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Set
    End Property
    Public Property Style() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Style
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Style") Then
					Throw New ExpressionFoundException("Style")
				End If
				
                Me.m_Style = Value
                Me.DirtyFields("Style") = "Style"
                Me.AssignmentParams("@param_Style") = Value
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Set
    End Property
    Public Property PrintAllPages() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_PrintAllPages
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PrintAllPages") Then
					Throw New ExpressionFoundException("PrintAllPages")
				End If
				
                Me.m_PrintAllPages = Value
                Me.DirtyFields("PrintAllPages") = "PrintAllPages"
                Me.AssignmentParams("@param_PrintAllPages") = Value
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Set
    End Property
    Public Property ReportId() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_ReportId
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReportId") Then
					Throw New ExpressionFoundException("ReportId")
				End If
				
                Me.m_ReportId = Value
                Me.DirtyFields("ReportId") = "ReportId"
                Me.AssignmentParams("@param_ReportId") = Value
            Else
                Throw New NoCurrentReportOptionException
            End If
        End Set
    End Property
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Creates the wrapper without loading a row, then sets Table to ReportOptions once MyBase.New
    ''' has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, _
        Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Me.Table = "ReportOptions"
    End Sub

    ''' <summary>
    ''' Forwards the row condition, transaction and lock flag to the base. IsLockRequired is False
    ''' unless given.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, _
        Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, _
        Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ReportOptions"
    End Sub
#End Region

''' <summary>
''' Fills the members from the row Reader is already on, without calling Read and without going
''' through the setters, so no change tracking or IsAffected checks happen while loading.
''' </summary>
Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

	Try
		' A column absent from the result set makes GetOrdinal throw IndexOutOfRangeException,
		' which is caught below. GetOrdinal runs twice per column, once for the null test and once
		' for the value.
		If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
			' CInt rounds a fractional value half to even, so 7.5 becomes 8 and 6.5 becomes 6. It
			' throws OverflowException beyond the Integer range, and that exception falls to the
			' general handler.
			Me.m_Id = CInt(Reader.GetValue(Reader.GetOrdinal("Id")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TypeId")) Then
			Me.m_TypeId = CInt(Reader.GetValue(Reader.GetOrdinal("TypeId")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TypeName")) Then
			Me.m_TypeName = CStr(Reader.GetValue(Reader.GetOrdinal("TypeName")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("LineNumber")) Then
			Me.m_LineNumber = CStr(Reader.GetValue(Reader.GetOrdinal("LineNumber")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("OptionValue")) Then
			Me.m_OptionValue = CStr(Reader.GetValue(Reader.GetOrdinal("OptionValue")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("CPI")) Then
			Me.m_CPI = CInt(Reader.GetValue(Reader.GetOrdinal("CPI")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Alignment")) Then
			Me.m_Alignment = CInt(Reader.GetValue(Reader.GetOrdinal("Alignment")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Style")) Then
			Me.m_Style = CInt(Reader.GetValue(Reader.GetOrdinal("Style")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("PrintAllPages")) Then
			Me.m_PrintAllPages = CInt(Reader.GetValue(Reader.GetOrdinal("PrintAllPages")))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then
			Me.m_ReportId = CInt(Reader.GetValue(Reader.GetOrdinal("ReportId")))
		End If
	Catch iooe As System.IndexOutOfRangeException
		' Closing here means the reader is no longer usable by the caller once either exception
		' propagates.
		Reader.Close()
		' Appends the table name to the caught message. For example, a message "Style" gives "The
		' Field Style does not exist in table ReportOptions".
		Throw New System.ApplicationException("The Field " & iooe.Message & " does not exist in table " & Me.Table)
	Catch ex As Exception
		' Other errors, such as a failed CInt conversion, are rethrown after the same close.
		Reader.Close()
		Throw ex
	End Try
End Sub
End Class
