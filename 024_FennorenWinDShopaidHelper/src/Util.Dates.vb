Imports Fennoren
Imports Fennoren.DShopaid
Imports System.Data
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports System.Windows.Forms
Imports System.Math
Imports FarPoint.Win.Spread
Imports DevExpress.XtraEditors.Repository
Imports Fennoren.Win.DShopaid.Helper.UserRightsDAL

Partial Public Class Util

#Region " Global Variables "

    ' Criteria will be set by the module which calls the AutoList search function so that
    ' it would return the set of values under columns Assignfield, SearchField and UniqueField
    ' from the table TName

    ' Connection object to be used for the GUI. Should be set to the user's connection string in the Main
    ' module of the project.

    'To be used as header for message boxes in the application

    ' Used by the Reports to save the ToDate value, since reports cannot be called with a date.

#End Region

    ''' <summary>
    ''' Returns the business date, with no time part except when a division's operating date is
    ''' returned. The "Use Operating Date" option (group 1) picks the path. When it is 0, the
    ''' database server's GetDate() is the base. Otherwise the configured "Set Operating Date" is
    ''' used, or GetDateTime when that option is empty. In both paths a division's own operating
    ''' date takes priority when a division code is given.
    ''' </summary>
    Public Shared Function GetDate(Optional ByVal TCon As IDbConnection = Nothing, Optional ByVal Trans As IDbTransaction = Nothing, Optional ByVal DivisionCode As String = "") As Date
        Dim Dad As IDbDataAdapter
        Dim Dac As IDbCommand
        Dim Con As IDbConnection
        Dim SqlStr As String
        Dim CurrDate As Date

        Try
            ' Val turns a missing or non-numeric option value into 0, so this server-clock branch
            ' is also taken when the option is absent.
            If Val(GetOptionParameter(1, "Use Operating Date", True)) = 0 Then
                If TCon Is Nothing Then
                    Con = UserCon
                Else
                    Con = TCon
                End If

                ' The command runs on the caller's connection and transaction when given, so the
                ' read can take part in an open transaction; otherwise it uses the shared UserCon.
                Dac = GetCommand()
                SqlStr = "Select GetDate()"
                With Dac
                    .Connection = Con
                    If Trans IsNot Nothing Then
                        .Transaction = Trans
                    End If
                    .CommandText = SqlStr
                    .CommandType = CommandType.Text
                End With

                ' ExecuteScalar returns an Object, and the implicit conversion to Date relies on
                ' the query yielding exactly one datetime value.
                CurrDate = Dac.ExecuteScalar
                Dac.Dispose()

                ' The division override applies only when a code is passed and "Division Based
                ' MonthEnd" is on. Single quotes are doubled so the criteria stays a valid SQL
                ' literal. A division with an unset, midnight-only operating date falls through to
                ' the server date. So does an unknown division, whose DivisionNotFoundException is
                ' swallowed.
                If DivisionCode <> "" Then
                    If CBool(GetOptionParameter(1, "Division Based MonthEnd", True)) Then
                        Try
                            Dim Div As New Data4Sql.Division("DivisionCode='" & Replace(DivisionCode, "'", "''") & "'", Con, Trans, False)

                            If IsDate(Div.OperatingDate) And Div.OperatingDate <> CDate("#12:00:00 AM#") Then
                                Return Div.OperatingDate
                            End If
                        Catch ex As DivisionNotFoundException

                        End Try
                    End If
                End If
                ' .Date drops the clock time, so a server time of 14:05 on day D returns D at
                ' 00:00.
                Return CurrDate.Date
            Else
                If TCon Is Nothing Then
                    Con = UserCon
                Else
                    Con = TCon
                End If
                ' Same division override as in the other branch. It is checked before the fixed
                ' operating date, so a division's own date wins over the global setting.
                If DivisionCode <> "" Then
                    If CBool(GetOptionParameter(1, "Division Based MonthEnd", True)) Then
                        Try
                            Dim Div As New Data4Sql.Division("DivisionCode='" & Replace(DivisionCode, "'", "''") & "'", Con, Trans, False)

                            If IsDate(Div.OperatingDate) And Div.OperatingDate <> CDate("#12:00:00 AM#") Then
                                Return Div.OperatingDate
                            End If
                        Catch ex As DivisionNotFoundException

                        End Try
                    End If
                End If
                ' With no fixed operating date configured, the server date and time from
                ' GetDateTime is used, truncated to midnight. Otherwise the option string is
                ' converted with CDate, so it must be in a format CDate accepts.
                If String.IsNullOrEmpty(GetOptionParameter(1, "Set Operating Date")) Then
                    Return GetDateTime(Con, Trans).Date
                Else
                    Return CDate(GetOptionParameter(1, "Set Operating Date")).Date
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the server's current date and time. If the latest recorded day-end falls on a later
    ''' calendar date, that day-end timestamp is returned instead, so work after a day-end that was
    ''' run ahead does not go back to an earlier date.
    ''' </summary>
    Public Shared Function GetServerDate(Optional ByVal TCon As IDbConnection = Nothing, Optional ByVal Trans As IDbTransaction = Nothing) As Date
        Dim Dad As IDbDataAdapter
        Dim Dac As IDbCommand
        Dim Con As IDbConnection
        Dim SqlStr As String
        Dim CurrDate As Date

        Try
            If TCon Is Nothing Then
                Con = UserCon
            Else
                Con = TCon
            End If

            Dac = GetCommand()
            SqlStr = "Select GetDate()"
            With Dac
                .Connection = Con
                If Trans IsNot Nothing Then
                    .Transaction = Trans
                End If
                .CommandText = SqlStr
                .CommandType = CommandType.Text
            End With

            CurrDate = Dac.ExecuteScalar
            Dac.Dispose()
            Dim ds As New DataSet
            Dim LastDayendDt As Date
            ' MAX over Dayend returns one row even when the table is empty, with a null value. The
            ' IsDate check therefore catches the no-day-end case and falls back to the server
            ' time.
            ds = GetDataSet4Query("select max(dayendtime) from Dayend with (nolock)")
            If ds.Tables(0).Rows.Count > 0 Then
                If IsDate(ds.Tables(0).Rows(0)(0)) Then
                    LastDayendDt = ds.Tables(0).Rows(0)(0)
                Else
                    LastDayendDt = CurrDate
                End If
            Else
                LastDayendDt = CurrDate
            End If

            ' Only the date parts are compared. With the server on day N and the last day-end on
            ' day N+1 at 02:00, the result is N+1 at 02:00. A day-end on day N itself leaves the
            ' server time unchanged.
            If CurrDate.Date < LastDayendDt.Date Then
                Return LastDayendDt
            Else
                Return CurrDate
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reads the server time through GetDataSet4Query. When no row came back, the function value
    ''' stays at its midnight-only default, and the function calls itself to query again until a
    ''' real timestamp arrives.
    ''' </summary>
    Public Shared Function ServerTime() As Date
        Try
            Dim ds As New DataSet
            ds = GetDataSet4Query("Select Getdate()")
            If ds.Tables(0).Rows.Count > 0 Then
                ServerTime = ds.Tables(0).Rows(0)(0)
            End If
            If ServerTime = CDate("12:00:00 AM") Then
                ServerTime = ServerTime()
            End If
            Return ServerTime
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the server date and time. When the operating-date options are active, the date part
    ''' is swapped for the configured operating date while the clock time is kept.
    ''' </summary>
    Public Shared Function GetDateTime(Optional ByVal TCon As IDbConnection = Nothing, Optional ByVal Trans As IDbTransaction = Nothing) As Date
        Dim Dad As IDbDataAdapter
        Dim Dac As IDbCommand
        Dim Con As IDbConnection
        Dim SqlStr As String
        Dim CurrDateTime As Date
        Dim CurrDate As Date
        Dim ds As DataSet
        Try
            If TCon Is Nothing Then
                Con = UserCon
            Else
                Con = TCon
            End If

            Dac = GetCommand()
            SqlStr = "Select GetDate()"

            ' The timestamp is read through GetDataSet4Query on UserCon, so TCon and Trans do not
            ' affect this query.
            ds = GetDataSet4Query("Select getDate()", UserCon)

            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Rows.Count > 0 Then
                    CurrDateTime = CDate(ds.Tables(0).Rows(0)(0))
                End If
            End If

            ' An empty result leaves CurrDateTime at the midnight-only default, and the method
            ' calls itself again until a value is read.
            If CurrDateTime = CDate("12:00:00 AM") Then
                CurrDateTime = GetDateTime()
            End If
            If Val(GetOptionParameter(1, "Use Operating Date", True)) = 0 Then
                Return CurrDateTime
            Else
                If String.IsNullOrEmpty(GetOptionParameter(1, "Set Operating Date")) Then
                    Return CurrDateTime
                Else
                    CurrDate = CDate(GetOptionParameter(1, "Set Operating Date"))
                    ' The operating date and the current clock time are joined into one string and
                    ' parsed again. With operating date D and server time 14:05:30, the result is
                    ' D at 14:05:30.
                    CurrDateTime = CDate(DateSerial(CurrDate.Year, CurrDate.Month, CurrDate.Day) & " " & Format(CurrDateTime, "HH:mm:ss tt"))
                    Return CurrDateTime
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Fills a table with at most 100 rows of the three named columns from Tname for the lookup
    ''' list. Each call opens its own connection from GetConnection, which the Finally block closes
    ''' on both success and failure.
    ''' </summary>
    Public Shared Function AutoList(ByVal AssignField As String, ByVal SearchField As String, ByVal UniqueField As String, ByVal Tname As String, ByVal Criteria As String) As DataTable
        Dim Adp As IDbDataAdapter
        Dim Dc As IDbCommand
        Dim Con As IDbConnection
        Dim Ds As DataSet
        Dim dt As DataTable
        Dim sqlstr As String

        Try
            Con = GetConnection()
            Con.Open()

            Dc = GetCommand()
            Dc.Connection = Con

            If Criteria = "" Then
                sqlstr = "SELECT TOP 100 " + AssignField + "," + SearchField + "," + UniqueField + " FROM " + Tname
            Else
                ' In the criteria, single quotes are doubled and each * becomes the SQL wildcard
                ' %. A trailing % is then appended, so the criteria is expected to end in a LIKE
                ' pattern that is matched as a prefix.
                sqlstr = "SELECT TOP 100 " + AssignField + "," + SearchField + "," + UniqueField + " FROM " + Tname + " WHERE " + Replace(Replace(Criteria, "'", "''"), "*", "%") + "%"
            End If

            Dc.CommandText = sqlstr
            Dc.CommandType = CommandType.Text

            Adp = GetDataAdapter()
            Adp.SelectCommand = Dc
            Ds = New DataSet

            ' Fill runs the query and creates the result table. Only the first table is returned.
            Adp.Fill(Ds)
            dt = Ds.Tables(0)

            Dc.Dispose()
            Con.Close()

            Return dt
        Catch ex As Exception
            Throw ex
        Finally
            If Dc IsNot Nothing Then Dc.Dispose()
            If Con IsNot Nothing Then Con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds a zero-padded day, the three-letter month and a four-digit year: day 5 of month 3
    ''' gives "05-Mar-" followed by the year.
    ''' </summary>
    Public Shared Function Date2String(ByVal D As Date) As String
        'Converts standard date type variable values to a string of the format DD-MMM-YYYY
        Return GetDayString(D.Day) & "-" & GetMonthString(D.Month) & "-" & D.Year
    End Function

    ''' <summary>
    ''' Produces exactly the same text as Date2String.
    ''' </summary>
    Public Shared Function DateString(ByVal D As Date) As String
        Return GetDayString(D.Day) & "-" & GetMonthString(D.Month) & "-" & D.Year
    End Function

    ''' <summary>
    ''' Builds the date year first with dashes. Only the day is padded, so day 5 of month 3 gives
    ''' the year followed by "-3-05".
    ''' </summary>
    Public Shared Function FormatDateParameter(ByVal D As Date) As String
        'Returns a string formatted from a date suitable for passing as a Sql server
        'data constraint
        Return D.Year & "-" & D.Month & "-" & GetDayString(D.Day)
    End Function

    ''' <summary>
    ''' Maps 1 to 12 onto English month abbreviations. Any other number matches no case and returns
    ''' Nothing.
    ''' </summary>
    Private Shared Function GetMonthString(ByVal Month As Integer) As String
        Dim RetStr As String

        Try
            Select Case Month
                Case 1
                    RetStr = "Jan"
                Case 2
                    RetStr = "Feb"
                Case 3
                    RetStr = "Mar"
                Case 4
                    RetStr = "Apr"
                Case 5
                    RetStr = "May"
                Case 6
                    RetStr = "Jun"
                Case 7
                    RetStr = "Jul"
                Case 8
                    RetStr = "Aug"
                Case 9
                    RetStr = "Sep"
                Case 10
                    RetStr = "Oct"
                Case 11
                    RetStr = "Nov"
                Case 12
                    RetStr = "Dec"
            End Select
            Return RetStr
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

    ''' <summary>
    ''' Pads single-digit days with a leading zero, so 7 becomes "07" while 12 stays "12".
    ''' </summary>
    Private Shared Function GetDayString(ByVal Day As Integer) As String
        Return IIf(Len(Day.ToString) = 1, "0" & Day.ToString, Day.ToString)
    End Function

    ''' <summary>
    ''' Shifts each character code by its 1-based position plus one, adding at odd positions and
    ''' subtracting at even ones. "AB" becomes Chr(65+2) then Chr(66-3), giving "C?". Decrypt
    ''' applies the opposite shifts, so the pair round-trips as long as Chr accepts each shifted
    ''' code.
    ''' </summary>
    Public Shared Function Encrypt(ByVal S As String) As String
        Dim RetStr As String
        Dim AddOrNeg As Integer = 1
        Dim Counter As Integer
        For Counter = 1 To Len(S)
            RetStr = RetStr & Chr(Asc(Mid(S, Counter, 1)) + ((Counter + 1) * AddOrNeg))
            AddOrNeg = AddOrNeg * (-1)
        Next
        Return RetStr
    End Function

    ''' <summary>
    ''' The exact inverse of Encrypt: the same offsets with the signs swapped, so "C?" goes back to
    ''' "AB".
    ''' </summary>
    Public Shared Function Decrypt(ByVal S As String) As String
        Dim RetStr As String
        Dim AddOrNeg As Integer = 1
        Dim Counter As Integer
        For Counter = 1 To Len(S)
            RetStr = RetStr & Chr(Asc(Mid(S, Counter, 1)) - ((Counter + 1) * AddOrNeg))
            AddOrNeg = AddOrNeg * (-1)
        Next
        Return RetStr
    End Function

    ''' <summary>
    ''' Looks up the column in the first table by its Caption, not its ColumnName. It returns True
    ''' only if that column holds a non-null value in row Rno. A missing column and a null value
    ''' both return False. A bad row index shows an error box and returns the default False.
    ''' </summary>
    Public Shared Function IsColumnExistsinDataset(ByVal DS As DataSet, ByVal ColName As String, ByVal Rno As Short) As Boolean
        Dim ctr As Short
        Try
            For ctr = 0 To DS.Tables(0).Columns.Count - 1
                If DS.Tables(0).Columns(ctr).Caption = ColName Then
                    If Not IsDBNull(DS.Tables(0).Rows(Rno)(ctr)) Then
                        Return True
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

    ''' <summary>
    ''' Gives a spread column, or a single cell when Rowno is given, a fixed-point number cell type.
    ''' An explicit PreDigit sets the decimal places directly. With PreDigit 0, the places come from
    ''' the sales option "Precision" (group 1) or, for purchases, from "Set Precision In Purchase"
    ''' (group 5).
    ''' </summary>
    Public Shared Sub SetPrecision(ByVal SpName As FpSpread, ByVal ColNo As Integer, _
    Optional ByVal Rowno As Short = -1, Optional ByVal PreDigit As Short = 0, Optional ByVal IsPurchase As Boolean = False, Optional ByVal allownegative As Boolean = False)
        Dim ntCell As FarPoint.Win.Spread.CellType.NumberCellType
        Try
            ntCell = New FarPoint.Win.Spread.CellType.NumberCellType

            ntCell.FixedPoint = True
            If PreDigit = 0 Then
                If Not IsPurchase Then  'sales
                    ntCell.DecimalPlaces = Val(GetOptionParameter(1, "Precision"))
                Else 'Purchase
                    ntCell.DecimalPlaces = Val(GetOptionParameter(5, "Set Precision In Purchase"))
                    ' Purchase cells reject negative entries unless allownegative is set. Sales
                    ' cells and cells with an explicit PreDigit get no minimum.
                    If Not allownegative Then
                        ntCell.MinimumValue = 0
                    End If
                End If
            Else
                ntCell.DecimalPlaces = PreDigit
            End If
            ' -1 means no row, so the type applies to the whole column. Any other value targets
            ' only that one cell.
            If Rowno = -1 Then
                SpName.ActiveSheet.Columns(ColNo).CellType = ntCell
            Else
                SpName.ActiveSheet.Cells(Rowno, ColNo).CellType = ntCell
            End If
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Like SetPrecision, but it replaces the cell type only when none is set or when the current
    ''' NumberCellType has different decimal places. Cells with other cell types are left untouched.
    ''' A PreDigit of 0 leaves DecimalPlaces at the new cell type's default.
    ''' </summary>
    Public Shared Sub SetPrecisionNew(ByVal PreDigit As Short, ByVal SpName As FpSpread, ByVal ColNo As Integer, Optional ByVal Rowno As Short = -1)
        Dim ntCell As FarPoint.Win.Spread.CellType.NumberCellType
        Try
            ntCell = New FarPoint.Win.Spread.CellType.NumberCellType
            ntCell.FixedPoint = True
            If PreDigit <> 0 Then
                ntCell.DecimalPlaces = PreDigit
            End If
            If Rowno = -1 Then
                If SpName.ActiveSheet.Columns(ColNo).CellType Is Nothing Then
                    ' New and replaced number cells are capped at this maximum value.
                    ntCell.MaximumValue = 9999999999999.99#
                    SpName.ActiveSheet.Columns(ColNo).CellType = ntCell
                ElseIf TypeOf (SpName.ActiveSheet.Columns(ColNo).CellType) Is FarPoint.Win.Spread.CellType.NumberCellType Then
                    If DirectCast(SpName.ActiveSheet.Columns(ColNo).CellType, FarPoint.Win.Spread.CellType.NumberCellType).DecimalPlaces <> PreDigit Then
                        ntCell.MaximumValue = 9999999999999.99#
                        SpName.ActiveSheet.Columns(ColNo).CellType = ntCell
                    End If

                End If
            Else
                If SpName.ActiveSheet.Cells(Rowno, ColNo).CellType Is Nothing Then
                    ntCell.MaximumValue = 9999999999999.99#
                    SpName.ActiveSheet.Cells(Rowno, ColNo).CellType = ntCell
                Else
                    If TypeOf (SpName.ActiveSheet.Cells(Rowno, ColNo).CellType) Is FarPoint.Win.Spread.CellType.NumberCellType Then
                        If DirectCast(SpName.ActiveSheet.Cells(Rowno, ColNo).CellType, FarPoint.Win.Spread.CellType.NumberCellType).DecimalPlaces <> PreDigit Then
                            ntCell.MaximumValue = 9999999999999.99#
                            SpName.ActiveSheet.Cells(Rowno, ColNo).CellType = ntCell
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


    ''' <summary>
    ''' Checks a typed key code against the ASCII set allowed for Mode and returns 3 to reject it.
    ''' Accepted keys, and any unknown mode, fall through and return the default 0. Every mode
    ''' allows digits (48–57), Enter (13) and Backspace (8). Because And binds tighter than Or, the
    ''' digit range is tested as one unit.
    ''' </summary>
    Public Shared Function FilterInput(ByVal keyvalue As Integer, ByVal Mode As String) As Integer
        Try
            Select Case UCase(Mode)
                Case "KEY_PHONE"
                    ' Phone input also allows space (32) and the parentheses "(" (40) and ")"
                    ' (41).
                    If Not (keyvalue > 47 And keyvalue < 58 Or keyvalue = 13 Or keyvalue = 8 Or keyvalue = 32 Or keyvalue = 40 Or keyvalue = 41) Then
                        Return 3
                    End If
                Case "KEY_NUMBER_SIGN"
                    ' Signed integers also allow "+" (43) and "-" (45).
                    If Not (keyvalue > 47 And keyvalue < 58 Or keyvalue = 13 Or keyvalue = 8 Or keyvalue = 43 Or keyvalue = 45) Then
                        Return 3
                    End If
                Case "KEY_NUMBER"
                    ' Uses the same key set as KEY_PHONE, including space and parentheses.
                    If Not (keyvalue > 47 And keyvalue < 58 Or keyvalue = 13 Or keyvalue = 8 Or keyvalue = 32 Or keyvalue = 40 Or keyvalue = 41) Then
                        Return 3
                    End If
                Case "KEY_REAL_SIGN"
                    ' Signed reals allow "+", "-" and "." (46). KEY_REAL below allows only ".".
                    If Not (keyvalue > 47 And keyvalue < 58 Or keyvalue = 13 Or keyvalue = 8 Or keyvalue = 43 Or keyvalue = 45 Or keyvalue = 46) Then
                        Return 3
                    End If
                Case "KEY_REAL"
                    If Not (keyvalue > 47 And keyvalue < 58 Or keyvalue = 13 Or keyvalue = 8 Or keyvalue = 46) Then
                        Return 3
                    End If
            End Select

        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

    ''' <summary>
    ''' Saves a spread's column layout for the module and spread name, so it can be restored later.
    ''' The layout is four pipe-delimited strings holding each column's identifier, width, locked
    ''' flag and visible flag, in column order. It returns True on success.
    ''' </summary>
    Public Shared Function SetSpreadSettings(ByVal ModuleName As String, ByVal OrgHashTableName As Hashtable, ByVal SpreadControl As FarPoint.Win.Spread.FpSpread, ByVal con As IDbConnection, Optional ByVal Skipcolumns As Hashtable = Nothing) As Boolean

        Try
            Dim TagChk As Integer
            TagChk = 0

            If SpreadControl.Tag IsNot Nothing Then
                If UCase(SpreadControl.Tag.ToString) = "TAG" Then ' in the Tag property u have to set the text as "Tag" otherwise the control will take the lable.caption as the identity(only in updation mode)

                    TagChk = 1
                End If
            End If
            ' The function's own return variable serves as the flag: when the spread's Tag is
            ' "TAG" in any case, columns are identified by their Tag instead of their Label.
            If TagChk Then
                SetSpreadSettings = True
            End If
            Dim ColumnIndex As String
            Dim ColumnWidth As String
            Dim LockedColumn As String
            Dim VisibleColumn As String
            ColumnIndex = ""
            ColumnWidth = ""
            Dim Strname As String
            LockedColumn = ""
            VisibleColumn = ""

            With SpreadControl.ActiveSheet
                If Skipcolumns IsNot Nothing Then
                    For i As Integer = 0 To .ColumnCount - 1
                        If SetSpreadSettings Then
                            Strname = CStr(.Columns(i).Tag)
                        Else
                            Strname = .Columns(i).Label

                        End If
                        ' Columns whose identifier is in Skipcolumns are left out of all four
                        ' strings, so their positions stay aligned. Columns "Code" (width 80,
                        ' locked, visible) and "Qty" (width 60, unlocked, hidden) give "Code|Qty",
                        ' "80|60", "1|0" and "1|0".
                        If Not Skipcolumns.Contains(Strname) Then
                            ColumnIndex = ColumnIndex & Strname & "|"
                            ColumnWidth = ColumnWidth & .Columns(i).Width & "|"
                            LockedColumn = LockedColumn & (IIf(.Columns(i).Locked, "1", "0") + "|")
                            VisibleColumn = VisibleColumn & (IIf(.Columns(i).Visible, "1", "0") + "|")
                        End If
                    Next
                Else

                    For i As Integer = 0 To .ColumnCount - 1
                        If SetSpreadSettings Then
                            Strname = CStr(.Columns(i).Tag)
                        Else
                            Strname = .Columns(i).Label

                        End If

                        ColumnIndex = ColumnIndex & Strname & "|"
                        ColumnWidth = ColumnWidth & .Columns(i).Width & "|"
                        LockedColumn = LockedColumn & (IIf(.Columns(i).Locked, "1", "0") + "|")
                        VisibleColumn = VisibleColumn & (IIf(.Columns(i).Visible, "1", "0") + "|")
                    Next
                End If

            End With
            ' Each string has a trailing "|" removed. If no column was written, the length is -1
            ' and Mid throws, which is passed on to the caller.
            ColumnIndex = Mid(ColumnIndex, 1, Len(ColumnIndex) - 1)
            ColumnWidth = Mid(ColumnWidth, 1, Len(ColumnWidth) - 1)
            LockedColumn = Mid(LockedColumn, 1, Len(LockedColumn) - 1)
            VisibleColumn = Mid(VisibleColumn, 1, Len(VisibleColumn) - 1)
            Dim tcriteria As String

            tcriteria = "ModuleName = '" & Replace(ModuleName, "'", "''") & "' and SpreadName = '" & Replace(SpreadControl.Name, "'", "''") & "'"
            Dim SpInfo As Data4Sql.SpreadHeaderInfo
            ' An existing header row for this module and spread is loaded for update. If none
            ' exists, a new one is created with the same two key values, so one row is kept per
            ' module and spread.
            Try
                SpInfo = New Data4Sql.SpreadHeaderInfo(tcriteria, con, Nothing, False)
            Catch ex As SpreadHeaderInfoNotFoundException
                SpInfo = New Data4Sql.SpreadHeaderInfo(con, Nothing)
                With SpInfo
                    .ModuleName = ModuleName
                    .SpreadName = SpreadControl.Name
                End With
            End Try
            With SpInfo
                .ColumnIndexes = ColumnIndex
                .ColumnWidth = ColumnWidth
                .LockedColumn = LockedColumn
                .VisibleColumn = VisibleColumn
                ' Update saves all four layout strings together on the caller's connection,
                ' without a transaction.
                .Update()
            End With
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function


End Class
