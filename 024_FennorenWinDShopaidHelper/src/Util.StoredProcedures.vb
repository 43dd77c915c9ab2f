' Runs stored procedures and text commands through the provider-neutral ADO.NET interfaces,
' building each command and its parameters from a MyParameterCollection. It also finds a row in a
' Spread sheet by column values, rounds amounts to a step under one of three methods, appends an
' audit row to a DataTable, and reads a role's option setting. The command helpers use the
' connection the caller passes and do not open or close it. GetOptionParameter4Role opens and
' closes its own connection. RoundTo reads and fills in the shared Globe rounding settings.
Imports System.Printing
Imports System.runtime.serialization.formatters.binary
Imports system.diagnostics.eventlog
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports System.Drawing.printing
Imports DevExpress.XtraEditors
Imports System.Management
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.DShopaid
Imports System.xml
Imports System.Web.Services
Imports System.Data.SqlClient
Imports System.Threading.Thread
Imports System.Math
Imports Fennoren.Shopaid.Data.Data4sql4win
Imports Fennoren.Win.DShopaid.PrintSettings
Imports System.Drawing.Drawing2D
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports DevExpress.Spreadsheet
Imports DevExpress.Utils


Partial Public Class Util


    ''' <summary>
    ''' Copies each parameter's name and value only, so the parameters keep the provider's default
    ''' direction and infer their type from the value. Each result set the procedure returns becomes
    ''' one table in the DataSet. Any failure is rethrown as an ApplicationException that carries
    ''' only the original message.
    ''' </summary>
    Public Shared Function GetDataSet4SP(ByVal StoredProcedureName As String, ByVal MyParameters As MyParameterCollection, ByVal con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As DataSet
        Try
            Dim cmd As IDbCommand
            Dim pm As IDbDataParameter
            With cmd
                cmd = GetCommand()
                cmd.Connection = con
                cmd.CommandText = StoredProcedureName
                cmd.CommandType = CommandType.StoredProcedure
                ' A timeout of 0 makes ADO.NET wait without limit, so a long procedure is never
                ' cut off here.
                cmd.CommandTimeout = 0
                ' The transaction is attached only when one is given. A command on a connection
                ' with an open transaction fails without it.
                If Not Trans Is Nothing Then
                    cmd.Transaction = Trans
                End If
                If Not MyParameters Is Nothing Then
                    For Each Par As MyParameter In MyParameters
                        pm = GetParameter()
                        pm.ParameterName = Par.ParameterName
                        pm.Value = Par.parameterValue
                        cmd.Parameters.Add(pm)
                    Next
                End If
            End With

            Dim Da As IDbDataAdapter
            Da = GetDataAdapter()
            Da.SelectCommand = cmd
            Dim Ds As New DataSet()
            ' A data adapter opens a closed connection for the fill and closes it again, so this
            ' method, unlike the others, also works with a closed connection.
            Da.Fill(Ds)
            Return Ds
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Returns the first column of the first row the procedure yields, as text. No transaction is
    ''' set, and the connection must already be open for ExecuteScalar.
    ''' </summary>
    Public Shared Function GetOutput4SP(ByVal StoredProcedureName As String, ByVal MyParameters As MyParameterCollection, ByVal con As IDbConnection) As String
        Try
            Dim cmd As IDbCommand
            Dim pm As IDbDataParameter
            With cmd
                cmd = GetCommand()
                cmd.Connection = con
                cmd.CommandText = StoredProcedureName
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandTimeout = 0


                If Not MyParameters Is Nothing Then
                    For Each Par As MyParameter In MyParameters
                        pm = GetParameter()
                        pm.ParameterName = Par.ParameterName
                        pm.Value = Par.parameterValue
                        cmd.Parameters.Add(pm)
                    Next
                End If
            End With
            Dim Output As String
            Dim Scalar As Object = cmd.ExecuteScalar
            ' A database NULL becomes an empty string. Any other value goes through CStr, so a
            ' number such as 12.5 comes back as its string form.
            Output = If(IsDBNull(Scalar), "", CStr(Scalar))
            Return Output
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Runs either the text in Qry or the procedure in SPname. The choice depends on Cmdtype, and
    ''' parameters are added only for a procedure. In ExecuteNonQuery mode it returns 1 whatever the
    ''' row count. Otherwise it returns the raw scalar, which can be DBNull. Errors are rethrown
    ''' unwrapped.
    ''' </summary>
    Public Shared Function ExecuteQryNSP(ByVal TempCon As IDbConnection, ByVal Cmdtype As CmdType, ByVal ExecMode As ExecuteMode, Optional ByVal TTrans As IDbTransaction = Nothing, Optional ByVal Qry As String = Nothing, Optional ByVal SPname As String = Nothing, Optional ByVal Tempparam As MyParameterCollection = Nothing) As Object

        Dim cmd As IDbCommand
        Dim pm As IDbDataParameter
        Try
            With cmd
                cmd = GetCommand()
                cmd.Connection = TempCon
                ' Assigned even when TTrans is Nothing, which leaves the command outside any
                ' transaction.
                cmd.Transaction = TTrans
                If Cmdtype = CmdType.Text Then
                    cmd.CommandType = CommandType.Text
                    cmd.CommandText = Qry
                Else
                    cmd.CommandText = SPname
                    cmd.CommandType = CommandType.StoredProcedure
                    If Not Tempparam Is Nothing Then
                        For Each Par As MyParameter In Tempparam
                            pm = GetParameter()
                            pm.ParameterName = Par.ParameterName
                            pm.Value = Par.parameterValue
                            cmd.Parameters.Add(pm)
                        Next
                    End If
                End If
                cmd.CommandTimeout = 0
            End With
            If ExecMode = ExecuteMode.ExecuteNonQuery Then
                cmd.ExecuteNonQuery()
                Return 1
            Else
                Return cmd.ExecuteScalar
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs a procedure for its side effects on an already open connection. It returns True on
    ''' success. On failure it throws an ApplicationException, so the caller never receives False.
    ''' </summary>
    Public Shared Function ExecuteSP(ByVal StoredProcedureName As String, ByVal MyParameters As MyParameterCollection, ByVal con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Boolean
        Try
            Dim cmd As IDbCommand
            Dim pm As IDbDataParameter
            With cmd
                cmd = GetCommand()
                cmd.Connection = con
                cmd.Transaction = Trans
                cmd.CommandText = StoredProcedureName
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandTimeout = 0

                If Not MyParameters Is Nothing Then
                    For Each Par As MyParameter In MyParameters
                        pm = GetParameter()
                        pm.ParameterName = Par.ParameterName
                        pm.Value = Par.parameterValue
                        cmd.Parameters.Add(pm)
                    Next
                End If
            End With

            Dim Da As IDbDataAdapter
            Da = GetDataAdapter()
            cmd.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns the index of the first row in StartRowid..EndRowId whose cells match every
    ''' parameter. ActiveRow is skipped so that a row is not matched against itself. It returns -1
    ''' when nothing matches, when the sheet is empty or when an error is shown.
    ''' </summary>
    Public Shared Function GetRowIndex(ByVal SpreadName As FpSpread, ByVal Myparameters As MyParameterCollection, Optional ByVal ActiveRow As Integer = -1, Optional ByVal StartRowid As Integer = 0, Optional ByVal EndRowId As Integer = 0) As Integer
        Try
            Dim i As Integer
            Dim result As Boolean = False
            Dim nFormat As New FarPoint.Win.Spread.CellType.NumberCellType
            With SpreadName.ActiveSheet
                If .RowCount = 0 Then
                    Return -1
                End If

                ' An EndRowId of 0 means "to the last row", so a search limited to row 0 alone
                ' cannot be asked for.
                If EndRowId = 0 Then
                    EndRowId = .RowCount - 1
                End If

                For i = StartRowid To EndRowId
                    result = True
                    ' With an empty parameter collection the inner loop never runs, result stays
                    ' True, and the first row that is not the active one is returned.
                    If i <> ActiveRow Or ActiveRow = -1 Then
                        For Each Par As MyParameter In Myparameters
                            ' The parameter name serves as the column twice, both times passed
                            ' through Val, so it must be a column number such as "3". Val("Qty")
                            ' is 0 and would read column 0.
                            If TypeOf .Columns(CInt(Val(Par.ParameterName))).CellType Is FarPoint.Win.Spread.CellType.NumberCellType Then
                                ' Number columns are compared by numeric value, so a cell "5.0"
                                ' matches a parameter 5. All other columns need an exact,
                                ' case-sensitive text match.
                                If Val(.Cells(i, Val(Par.ParameterName)).Text) <> Val(Par.parameterValue) Then
                                    result = False
                                    Exit For
                                End If
                            Else
                                If .Cells(i, Val(Par.ParameterName)).Text <> CStr(Par.parameterValue) Then
                                    result = False
                                    Exit For
                                End If
                            End If
                        Next
                        If result = True Then
                            Return i
                        End If
                    Else
                        result = False
                    End If
                Next
                If result = True Then
                    Return i
                End If
                Return -1
            End With
        Catch ex As Exception
            ' Errors, including a Nothing parameter collection, are shown to the user and reported
            ' the same way as "not found".
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Details), "GetRowIndex", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return -1

        End Try
    End Function
    ''' <summary>
    ''' Rounds X to a multiple of rndTo. bMethod 1 truncates, 2 rounds half up and 3 always rounds
    ''' up. The work is done on the absolute value and the sign is restored at the end, so "down"
    ''' means toward zero. Any other bMethod only applies the format and the final Math.Round.
    ''' </summary>
    Public Shared Function RoundTo(ByVal X As Double, ByVal rndTo As Double, ByVal bMethod As Long) As Double
        Try
            Dim sgn As Boolean
            Dim fractionalPart As Long
            Dim intRTM As Long

            Const RND_NONE As Long = 1
            Const RND_SYMMETRIC As Long = 3
            Const RND_ASYMMETRIC As Long = 2

            'define locals
            Dim differenc As Double
            sgn = False
            differenc = 0

            If X < 0 Then
                X *= -1
                sgn = True

            End If
            ' Fills in defaults for the shared settings when they are unset. Every later caller
            ' then sees "0.00" and 2.
            If Globe.RoundToDecimal = "" Then
                Globe.RoundToDecimal = "0.00"
            End If
            If Globe.RegionalPrecision = 0 Then
                Globe.RegionalPrecision = 2
            End If
            ' Format returns a string that is converted back to Double, so X is first rounded to
            ' the pattern. With "0.00", 2.374 becomes 2.37.
            X = Format(X, Globe.RoundToDecimal)
            'Return X if precision is non-positive or X itself equals zero
            If (rndTo <= 0) Or (X = 0) Then GoTo End_Label
            intRTM = bMethod

            Select Case intRTM
                Case RND_NONE
RND_NONE_1:
                    ' Every branch exits after one pass. The loop serves only as a block that the
                    ' asymmetric case can jump into.
                    Do While True
                        If rndTo = 1 Then
                            X = Int(X)
                            Exit Do
                        ElseIf rndTo > 1 Then
                            ' Whole steps: X=127 and rndTo=5 give a difference of 2, so X becomes
                            ' 125.
                            differenc = Format(X Mod rndTo, Globe.RoundToDecimal)
                            X -= differenc
                            Exit Do
                        Else
                            ' Fractional steps walk down by 0.01 until the hundredths are a
                            ' multiple of rndTo's. X=2.37 and rndTo=0.05 go 37, 36, 35 and stop at
                            ' 2.35. GetFraction rounds, which absorbs drift such as 2.3599999.
                            Do While X > 0
                                fractionalPart = GetFraction(X)
                                If (fractionalPart = 0) Then
                                    Exit Do
                                ElseIf (fractionalPart Mod GetFraction(rndTo)) = 0 Then
                                    Exit Do
                                Else
                                    X -= 0.01
                                End If
                            Loop
                            Exit Do
                        End If
                    Loop

                Case RND_ASYMMETRIC
                    ' Only one of fractionalPart and differenc is computed. The other keeps its
                    ' starting 0, so the check below in effect tests only the one that was set.
                    If rndTo < 1 Then
                        fractionalPart = GetFraction(X)
                    Else
                        differenc = Format(X Mod rndTo, Globe.RoundToDecimal)
                    End If

                    If (fractionalPart = 0 And differenc = 0) Then GoTo End_Label

                    If rndTo < 1 Then

                        ' Compares the remainder to half a step. With X=2.38 and rndTo=0.05: 38
                        ' mod 5 = 3, and 3/5 = 0.6 reaches 0.5, so X rounds up to 2.40. With
                        ' X=2.37 the ratio is 0.4, so X truncates to 2.35.
                        If (((fractionalPart Mod (rndTo * 100)) / GetFraction(rndTo)) >= 0.5) Then
                            GoTo RND_SYMMETRIC_1
                        Else
                            GoTo RND_NONE_1
                        End If

                    Else
                        ' Half-way or more rounds up. With X=128 and rndTo=5: the difference is 3,
                        ' and 2.5 <= 3 gives 130. With X=127, X drops to 125.
                        If (rndTo / 2 <= differenc) Then
                            X = X - differenc + rndTo
                        Else
                            X -= differenc
                        End If

                    End If

                Case RND_SYMMETRIC
RND_SYMMETRIC_1:
                    If rndTo > 0 Then

                        ' The difference is formatted like X so that floating remainders compare
                        ' cleanly to 0. X=2.31 and rndTo=0.05 give 0.01, so X becomes 2.35. An
                        ' exact multiple is left unchanged.
                        differenc = Format(X Mod rndTo, Globe.RoundToDecimal)
                        If differenc <> 0 Then
                            X = X - differenc + rndTo
                        End If

                    Else
                        Do While X <> 0
                            fractionalPart = GetFraction(X)
                            If (fractionalPart = 0) Then
                                GoTo End_Label
                            ElseIf (fractionalPart Mod GetFraction(rndTo)) = 0 Then
                                GoTo End_Label
                            Else
                                X += 0.01
                            End If
                        Loop

                    End If

            End Select

End_Label:
            If sgn = True Then X = X * -1
            ' Math.Round without a midpoint mode rounds halves to even, so with 2 decimals 2.125
            ' gives 2.12.
            Return System.Math.Round(X, Globe.RegionalPrecision)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the first two decimals of X as a whole number, so 2.37 gives 37. CLng rounds to the
    ''' nearest value rather than truncating. For a negative X, Int rounds down, so -2.37 gives 63.
    ''' </summary>
    Public Shared Function GetFraction(ByVal X As Double) As Long
        Return CLng((X - Int(X)) * 100)
    End Function
    ''' <summary>
    ''' Adds seven unnamed columns, which ADO.NET names Column1, Column2 and so on. It then adds one
    ''' row with the user, the current date and date-time, the logged-in name, the module, the
    ''' remarks and the reason. Calling it again on the same table adds seven more columns. Errors
    ''' are shown to the user and swallowed, so the caller gets no signal.
    ''' </summary>
    Public Shared Sub AddUserAuthentication(ByVal us As DataTable, ByVal User As String, ByVal Remarks As String, ByVal ReasonId As Short, ByVal ModuleId As Integer)
        Dim drow As DataRow = us.NewRow
        Dim ColUser, ColDate, ColDateTime As New DataColumn
        Dim LoginUser As New DataColumn
        Dim ModuleId1 As New DataColumn
        Dim Remarks1 As New DataColumn
        Dim ReasonId1 As New DataColumn
        Try
            us.Columns.Add(ColUser)
            us.Columns.Add(ColDate)
            us.Columns.Add(ColDateTime)
            us.Columns.Add(LoginUser)
            us.Columns.Add(ModuleId1)
            us.Columns.Add(Remarks1)
            us.Columns.Add(ReasonId1)
            drow(ColUser) = User
            drow(ColDate) = Util.GetDate(Nothing, Nothing, "")
            drow(ColDateTime) = Util.GetDateTime(Nothing, Nothing)
            drow(LoginUser) = Util.LoginName
            drow(ModuleId1) = ModuleId
            drow(Remarks1) = Remarks
            drow(ReasonId1) = ReasonId
            us.Rows.Add(drow)
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Details), Util.MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try
    End Sub

    ''' <summary>
    ''' Looks up the option parameter by key. Single quotes are doubled so the key stays inside the
    ''' filter literal. The value is read globally or, for role-specific options, from the role's
    ''' own row. Any error returns "".
    ''' </summary>
    Public Shared Function GetOptionParameter4Role(ByVal OptGrpId As Short, ByVal Key As String, ByVal RoleId As Integer, Optional ByVal RowID As Boolean = False, Optional ByVal isRoleSpecific As Boolean = False) As String
        Dim con As IDBConnection
        Dim Data1 As Option4Role
        Try

            con = GetConnection()
            con.Open()
            Dim Data As New OptionParameter("Parameterkey ='" & Replace(Key, "'", "''") & "'", con, Nothing)
            If Data.IsRoleSpecific = False Then
                ' Type 2 keeps its choices in Parametertext as "label-value" entries separated by
                ' ";". The entry whose value equals Parametervalue decides the result. For
                ' example, "Yes-1;No-2" with a value of 2 returns "0".
                If Data.Parametertype = 2 Then
                    ' In VB a string equals Nothing when it is empty too, so empty text also
                    ' returns "".
                    If Data.Parametertext <> Nothing Then
                        Dim Allowedmodule As Object
                        Allowedmodule = Split(Data.Parametertext, ";")
                        ' A list of one entry has no ";", so UBound is 0 and "" is returned
                        ' without reading the entry.
                        If UBound(Allowedmodule) = 0 Then
                            Return ""
                        Else
                            For i As Integer = 0 To UBound(Allowedmodule)
                                ' An entry without "-" makes allow(1) fail, and the outer handler
                                ' then returns "". If no entry matches, the loop ends without a
                                ' Return and the function returns Nothing.
                                Dim allow As Object = Split(Allowedmodule(i), "-")
                                If allow(1) = Data.Parametervalue Then
                                    If UCase(allow(0)) = "YES" Then
                                        ' YES and NO map to "1" and "0" through the String return
                                        ' type. Any other label returns the value part when RowID
                                        ' is set and the label otherwise.
                                        Return (1)
                                    ElseIf UCase(allow(0)) = "NO" Then
                                        Return (0)
                                    Else
                                        If RowID = True Then
                                            Return (allow(1))
                                        Else
                                            Return (allow(0))
                                        End If

                                    End If
                                End If
                            Next
                        End If
                    Else
                        Return ""
                    End If


                ElseIf IsDBNull(Data.Parametervalue) = True Then
                    ' A NULL value falls back to the default value, and to "" when the default is
                    ' NULL as well.
                    If IsDBNull(Data.Defaultvalue) = True Then
                        Return ""
                    Else
                        Return (Data.Defaultvalue)
                    End If
                Else
                    Return (Data.Parametervalue)
                End If
            Else
                If Data.IsRoleSpecific = True Then

                    Try
                        ' The role row is keyed by parameter id, option group and the RoleId
                        ' passed in as GroupId.
                        Data1 = New Option4Role("ParameterId=" & Val(Data.Parameterid) & " and OptionGroupId=" & Data.Optiongroupid & " and GroupId=" & RoleId, con, Nothing, False)
                    Catch roleex As Option4RoleNotFoundException
                        ' When the role has no row, only these two keys default to "1". Every
                        ' other key gives "".
                        If Key = "AllowOverallDiscountEdit" Or Key = "AllowReturnProcess" Then
                            Return (1)
                        Else
                            Return ("")
                        End If

                    End Try
                    If IsDBNull(Data1.ParameterValue) = True Then
                        Return ""
                    Else
                        Return (Data1.ParameterValue)
                    End If

                End If
            End If


        Catch ex As Exception
            Return ""
        Finally
            ' Closes the connection this method opened, on every return path.
            If con.State = ConnectionState.Open Then con.Close()
        End Try
    End Function


End Class
