' Maps one row of the NumberSeries4Terminal table to typed members for the base GenericWrapper
' class: a terminal number, a series name and a last bill number. Setters store the value, mark
' the column in DirtyFields and queue it in AssignmentParams as "@param_" plus the column name,
' unless ExpressionParams already holds that parameter. SetFieldValuesToFieldMembers loads the
' members from a reader row without marking them dirty. Every getter and setter throws
' NoCurrentNumberSeries4TerminalException while IsAffected is True.
Imports System.Data

<Serializable()> _
Public MustInherit Class GenericNumberSeries4Terminal : Inherits Fennoren.GenericWrapper
	''' <summary>
	''' Table becomes "NumberSeries4Terminal" only after the base constructor has returned.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "NumberSeries4Terminal"
	End Sub

	''' <summary>
	''' Condition and IsLockRequired go to the base constructor unchanged.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired as boolean = false)
        MyBase.New(Condition, Connection, Transaction,IsLockRequired)
        Table = "NumberSeries4Terminal"
	End Sub
	Private m_TerminalNo As Integer
	Public Property TerminalNo() As Integer
		Get
			If IsAffected = False Then
				Return m_TerminalNo
			Else
				Throw New NoCurrentNumberSeries4TerminalException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				' A parameter already bound to an expression blocks a plain value, and the check
				' runs before anything is changed.
				If ExpressionParams.ContainsKey("@param_TerminalNo") = True Then
					Throw New Fennoren.ExpressionFoundException("TerminalNo")
				End If
				m_TerminalNo = Value
				DirtyFields.Item("TerminalNo") = "TerminalNo"
				AssignmentParams.Item("@param_TerminalNo") = Value
			Else
				Throw New NoCurrentNumberSeries4TerminalException
			End If
		End Set
	End Property
	Private m_SeriesName As String
	Public Property SeriesName() As String
		Get
			If IsAffected = False Then
				Return m_SeriesName
			Else
				Throw New NoCurrentNumberSeries4TerminalException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SeriesName") = True Then
					Throw New Fennoren.ExpressionFoundException("SeriesName")
				End If
				m_SeriesName = Value
				DirtyFields.Item("SeriesName") = "SeriesName"
				AssignmentParams.Item("@param_SeriesName") = Value
			Else
				Throw New NoCurrentNumberSeries4TerminalException
			End If
		End Set
	End Property
	''' <summary>
	''' The setter does not compare a new value with the previous one. Any Integer, lower or equal
	''' included, is accepted and only recorded as a pending change.
	''' </summary>
	Private m_LastBillNo As Integer
	Public Property LastBillNo() As Integer
		Get
			If IsAffected = False Then
				Return m_LastBillNo
			Else
				Throw New NoCurrentNumberSeries4TerminalException
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_LastBillNo") = True Then
					Throw New Fennoren.ExpressionFoundException("LastBillNo")
				End If
				m_LastBillNo = Value
				DirtyFields.Item("LastBillNo") = "LastBillNo"
				AssignmentParams.Item("@param_LastBillNo") = Value
			Else
				Throw New NoCurrentNumberSeries4TerminalException
			End If
		End Set
	End Property
    ''' <summary>
    ''' A NULL column is skipped and its member keeps its earlier value. A missing column or a
    ''' failed conversion closes the reader before the exception leaves.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			If Reader.IsDBNull(Reader.GetOrdinal("TerminalNo")) = False Then
                m_TerminalNo = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNo")), Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) = False Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("LastBillNo")) = False Then
                m_LastBillNo = CType(Reader.GetValue(Reader.GetOrdinal("LastBillNo")), Integer)
            End If
        Catch Ex As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " & Ex.Message & " does not exist in table " & Table)
        Catch E As Exception
            Reader.Close()
            Throw E
        End Try
    End Sub
				End Class
