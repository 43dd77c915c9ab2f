' Prepares organisation header text, tracks which database session belongs to a user, backs up the
' database and prunes old backups, and generates new customer codes. SaveOrgDetails fills shared
' Util fields with the organisation name and address lines for other code to read.
' UpdateClientConnection writes the current session id and login time into ClientInformation, and
' ClientIsActive later checks that the pair still matches a live server session. BackupDatabase
' leaves its paths in the shared fields databasepath, srcpath, destpath and filename.
' DeleteBakFilesOnGivenDirectory keeps only the newest backups, and PMatch resolves the host part
' of a UNC path.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.Shopaid4Sql
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports System.Management
Imports System.Text.RegularExpressions
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Imports System.Data.SqlClient
Imports Fennoren.Win.ShopaidExceptions
Imports System.Runtime.InteropServices
Imports Fennoren.Win.DShopaid.ReportDesigner

Partial Public Class Util

#Region "Utility Subs/Funcs"

    ''' <summary>
    ''' Errors are shown in a message box and not rethrown, so callers carry on with whatever shared
    ''' fields were already assigned.
    ''' </summary>
    Public Shared Sub SaveOrgDetails(ByVal OrgInf As Secure.OrgInfo)

        Try

            ' Each of the three texts is trimmed, then loses its trailing run of spaces and "~"
            ' separators. For example, "Acme~~ " becomes "Acme~~" and then "Acme", so the split
            ' below yields no empty trailing lines.
            OrgInf.OrgName = Trim(OrgInf.OrgName)
            'added to clean the spaces 
            Dim s As String
            s = OrgInf.OrgName
            Dim i As Integer
            ' The loop scans the unchanged copy s from its end while cutting one character off the
            ' field on each step. Both stay aligned because only the last character is ever
            ' removed.
            For i = Len(s) To 1 Step -1
                If Mid(s, i, 1) <> " " And _
                   Mid(s, i, 1) <> "~" Then

                    Exit For
                Else
                    OrgInf.OrgName = Left(OrgInf.OrgName, Len(OrgInf.OrgName) - 1)
                End If
            Next

            OrgInf.OrgBillAddress = Trim(OrgInf.OrgBillAddress)
            s = OrgInf.OrgBillAddress

            For i = Len(s) To 1 Step -1
                If Mid(s, i, 1) <> " " And _
                   Mid(s, i, 1) <> "~" Then

                    Exit For
                Else
                    OrgInf.OrgBillAddress = Left(OrgInf.OrgBillAddress, Len(OrgInf.OrgBillAddress) - 1)
                End If
            Next

            OrgInf.OrgReportAddress = Trim(OrgInf.OrgReportAddress)
            s = OrgInf.OrgReportAddress
            For i = Len(s) To 1 Step -1
                If Mid(s, i, 1) <> " " And _
                   Mid(s, i, 1) <> "~" Then

                    Exit For
                Else
                    OrgInf.OrgReportAddress = Left(OrgInf.OrgReportAddress, Len(OrgInf.OrgReportAddress) - 1)
                End If
            Next

            ' "~" separates lines. A name "Acme~North Wing" becomes two name lines.
            OrgName = Split(OrgInf.OrgName, "~")
            OrgBillAddress = Split(OrgInf.OrgBillAddress, "~")
            OrgReportAddress = Split(OrgInf.OrgReportAddress, "~")
            ' UBound + 1 is the element count. Split of an empty string still returns one element,
            ' so each count is at least 1.
            OrgNameLines = UBound(OrgName) + 1
            OrgBillAddressLines = UBound(OrgBillAddress) + 1
            OrgReportAddressLines = UBound(OrgReportAddress) + 1
            OrgNameAndBillAddressLines = OrgNameLines + OrgBillAddressLines
            OrgNameAndReportAddressLines = OrgNameLines + OrgReportAddressLines
            TotalNoOfUsers = OrgInf.TotalNoOfUsers
            ' The combined arrays hold the name lines first and then the address lines. Slots
            ' whose source line is blank are left as Nothing.
            ReDim OrgNameAndBillAddress(OrgNameAndBillAddressLines - 1)
            ReDim OrgNameAndReportAddress(OrgNameAndReportAddressLines - 1)
            Dim k As Integer = 0
            ' Only non-blank name lines are copied, and k counts them. The address lines then
            ' start at index k.
            For i = 0 To UBound(OrgName)
                If Trim(OrgName(i)) <> "" Then
                    OrgNameAndBillAddress(k) = OrgName(i)
                    OrgNameAndReportAddress(k) = OrgName(i)
                    k = k + 1

                End If
            Next
            ' Blank bill-address lines are skipped without closing the gap, so each line keeps its
            ' own offset k + i.
            For i = 0 To UBound(OrgBillAddress)
                If Trim(OrgBillAddress(i)) <> "" Then
                    OrgNameAndBillAddress(k + i) = OrgBillAddress(i)
                End If
            Next
            ' Every report-address line is copied, blank or not.
            For i = 0 To UBound(OrgReportAddress)
                OrgNameAndReportAddress(k + i) = OrgReportAddress(i)
            Next
            LicenseNo = OrgInf.LicNo
            PackageId = OrgInf.PackageId
            ' A package id of 0 is treated as package 1.
            If PackageId = 0 Then PackageId = 1
            PrintCompanyInfo = OrgInf.PrintCompanyInfo
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.ErrorMsgOnly), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only while some server session has both the spid and the login time stored for
    ''' this user. Matching on login time as well means a spid that the server has since reused for
    ''' another login does not count.
    ''' </summary>
    Public Shared Function ClientIsActive(ByVal UserName As String, ByVal Con As IDbConnection) As Boolean
        Dim cm As IDbCommand

        Try

            Dim i As Integer
            Dim Sql As String

            Try
                ' The query builds a one-row status of 1 or 0 on the server. The user name is
                ' compared in upper case, with single quotes doubled.
                Sql = "if exists("
                Sql &= vbTab & "select * from Master.dbo.sysprocesses" & vbCrLf
                Sql &= vbTab & "inner join ClientInformation" & vbCrLf
                Sql &= vbTab & "on ClientInformation.ConnectionId=Master.dbo.sysprocesses.spid" & vbCrLf
                Sql &= vbTab & "and ClientInformation.ConnectionTime=Master.dbo.sysprocesses.Login_Time" & vbCrLf
                Sql &= vbTab & "where upper(ClientInformation.UserName)='" & Replace(UCase(UserName), "'", "''") & "'" & vbCrLf
                Sql &= vbTab & ")" & vbCrLf
                Sql &= "select 1 as status" & vbCrLf
                Sql &= "else" & vbCrLf
                Sql &= "select 0 as status"

                cm = GetCommand()
                With cm
                    .Connection = Con
                    .CommandType = CommandType.Text
                    .CommandText = Sql
                End With
                ' ExecuteScalar reads the status column. Any nonzero value means active.
                i = CInt(cm.ExecuteScalar)
                Return i <> 0
            Catch ex As Exception
                Throw ex
            End Try
        Finally
            cm.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Opens fresh connections into the shared SMSCon and UserCon. It records the spid reported by
    ''' the helper query, plus that session's login time, against the user's ClientInformation row,
    ''' which is the pair ClientIsActive later tests.
    ''' </summary>
    Public Shared Function UpdateClientConnection(ByVal UserName As String)
        Dim rsUpdate As DataSet
        Dim cm As IDbCommand
        Try
            Dim spid As Integer
            SMSCon = GetConnection()
            SMSCon.Open()
            UserCon = GetConnection()
            UserCon.Open()
            cm = GetCommand()
            Dim sql As String

            'Check if the SPID Exists Or not (IN PARTICULAR CASES)
            rsUpdate = GetDataSet4Querywithactiveconnection("select spid from master.dbo.sysprocesses where spid=@@SPID")
            ' If the spid query returns no table or no row, no update is made and the user's
            ' stored connection stays as it was.
            If rsUpdate.Tables.Count > 0 Then

                If rsUpdate.Tables(0).Rows.Count > 0 Then
                    spid = Val(rsUpdate.Tables(0).Rows(0)(0))
                    ' The login time is read from sysprocesses for that same spid, so it matches
                    ' exactly what ClientIsActive joins on.
                    sql = "update ClientInformation set ConnectionId=" & spid & "," & vbCrLf
                    sql &= " ConnectionTime=(select login_Time from master.dbo.sysprocesses where spid=" & spid & ")" & vbCrLf
                    sql &= " where upper(ClientInformation.UserName)='" & Replace(UCase(UserName), "'", "''") & "'"

                    With cm
                        .Connection = UserCon
                        .CommandType = CommandType.Text
                        .CommandText = sql
                    End With
                    cm.ExecuteNonQuery()

                End If

            End If
            rsUpdate.Dispose()
        Catch ex As Exception
            Throw ex
        Finally
            If Not rsUpdate Is Nothing Then
                rsUpdate.Dispose()

            End If
            If Not cm Is Nothing Then cm.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' ModeOfOperation picks the backup kind: 1 is a month-end backup in a MonthEndBkup folder
    ''' named by month, 2 is housekeeping with a file name that includes the time, and 3 is a
    ''' split-database backup. Any other value is an ordinary backup that is copied to BackUpPath,
    ''' or to AppPath\DatabaseBackup, and then removed from the server folder.
    ''' </summary>
    Public Shared Sub BackupDatabase(ByVal Con As IDbConnection, Optional ByVal BackUpPath As String = Nothing _
                                    , Optional ByVal ModeOfOperation As Integer = 0)
        Dim cm As IDbCommand
        Dim BackupWasSuccessful As Integer = 0
        Dim s As String
        Dim ConfigIp, ClientIp As String
        ConfigIp = ""
        ClientIp = ""
        Try

            ' For ordinary backups, writability of BackUpPath is proven by creating and deleting a
            ' test file. If that fails, the user is told and the method returns before any backup
            ' runs.
            If Not ModeOfOperation = 1 And _
               Not ModeOfOperation = 2 And _
               Not ModeOfOperation = 3 Then
                If Not BackUpPath Is Nothing Then
                    Try

                        ' Create the file, or overwrite if the file exists.
                        File.Create(BackUpPath.TrimEnd("\") & "\test.txt").Close()
                        File.Delete(BackUpPath.TrimEnd("\") & "\test.txt")
                    Catch ex As Exception
                        XtraMessageBox.Show("Cannot Take Backup!, Backup path is not writable", MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End Try
                End If
            End If

            'Do the backup

            ClientIp = Util.GetSystemIpaddress(Environment.MachineName)
            ' ServerIP may carry an instance name, e.g. "SRV\SQLEXPRESS", or a port, "SRV,1433", so
            ' only the part before them is compared with this machine; the loopback address is it.
            Dim Ips() As String = ServerIP.Split("\"c, ","c)
            ConfigIp = Ips(0)
            ' A loopback server address means the server is this machine, so ClientIp is forced
            ' equal to ConfigIp and the local-path branches below are taken.
            If ConfigIp = "127.0.0.1" Or UCase(ConfigIp) = "LOCALHOST" Then ClientIp = ConfigIp

            Dim dt As Date
            ' dt supplies the day and month parts of names. dti adds the time and is used wherever
            ' names must not collide within a day.
            dt = Util.GetDate(Nothing, Nothing, "")
            Dim dti As Date
            dti = Util.GetDateTime(Nothing, Nothing)

            cm = GetCommand()
            cm.Connection = Con
            cm.CommandType = CommandType.Text
            Dim sql As String

            ' File 1 is the primary data file. For a FileName of "D:\Data\Shop.mdf", s becomes
            ' "D:\Data\", the folder as seen on the server machine.
            sql = "select  FileName from sysfiles where FileId=1"
            cm.CommandText = sql
            databasepath = cm.ExecuteScalar()
            s = Mid(databasepath, 1, InStrRev(databasepath, "\"))
            ' databasepath drops the trailing file name and is then converted by
            ' GetProperDestination for ServerIP. It is the form used when the server is another
            ' machine.
            databasepath = databasepath.Replace(databasepath.Split("\"c, "/"c)(databasepath.Split("\"c, "/"c).Length - 1), "")
            databasepath = Util.GetProperDestination(ServerIP, databasepath)
            '---------------SET THE DATABASE DIRECTORY DONE
            databasepath &= "\"
            ' From here s and databasepath are extended in step. s is used when this machine is
            ' the server (machine name or IP equals the configured server), and databasepath is
            ' used otherwise.
            If ModeOfOperation = 1 Then
                '---------------FOR MONTH END BACKUP
                databasepath &= "MonthEndBkup" & Format(dt, "MMMyyyy")
                s &= "MonthEndBkup" & Format(dt, "MMMyyyy")

                If UCase(Environment.MachineName) = UCase(ConfigIp) Then
                    If Not Directory.Exists(s) Then Directory.CreateDirectory(s)
                ElseIf ClientIp = ConfigIp Then
                    If Not Directory.Exists(s) Then Directory.CreateDirectory(s)
                Else
                    If Not Directory.Exists(databasepath) Then Directory.CreateDirectory(databasepath)
                End If
                databasepath &= "\"
                s &= "\"
            ElseIf ModeOfOperation = 2 Then
                '---------------FOR HOUSE KEEPING BACKUP
                databasepath &= "HouseKeepingBkup"
                s &= "HouseKeepingBkup"
                If Not Directory.Exists(databasepath) Then Directory.CreateDirectory(databasepath)
                databasepath &= "\"
                s &= "\"
            ElseIf ModeOfOperation = 3 Then

                databasepath &= "SplitDbBackup"
                s &= "SplitDbBackup"


                ' For split backups, any existing .bak files in the folder are first moved into a
                ' subfolder named with the ddMMyyHHmmsstt timestamp. The fresh backup therefore
                ' lands in an otherwise empty set.
                If UCase(Environment.MachineName) = UCase(ConfigIp) Then
                    If Not Directory.Exists(s) Then
                        Directory.CreateDirectory(s)
                    Else
                        'move the exist back to other directory
                        Dim diSplitBackupNew As DirectoryInfo
                        diSplitBackupNew = New DirectoryInfo(s)
                        ' Files are moved with Directory.Move, which also relocates a single file
                        ' to the new path.
                        If diSplitBackupNew.GetFiles("*.bak").Length > 0 Then
                            'create the directory presentdatetime
                            Directory.CreateDirectory(s & Format(dti, "ddMMyyHHmmsstt"))
                            For Each fli As System.IO.FileInfo In diSplitBackupNew.GetFiles("*.bak")
                                Directory.Move(fli.FullName, s & Format(dti, "ddMMyyHHmmsstt") & "\" & fli.Name)
                            Next
                        End If
                    End If
                ElseIf ClientIp = ConfigIp Then
                    If Not Directory.Exists(s) Then
                        Directory.CreateDirectory(s)
                    Else
                        'move the exist back to other directory
                        Dim diSplitBackupNew As DirectoryInfo
                        diSplitBackupNew = New DirectoryInfo(s)
                        If diSplitBackupNew.GetFiles("*.bak").Length > 0 Then
                            'create the directory presentdatetime
                            Directory.CreateDirectory(s & Format(dti, "ddMMyyHHmmsstt"))
                            For Each fli As System.IO.FileInfo In diSplitBackupNew.GetFiles("*.bak")
                                Directory.Move(fli.FullName, s & Format(dti, "ddMMyyHHmmsstt") & "\" & fli.Name)
                            Next
                        End If
                    End If
                Else
                    If Not Directory.Exists(databasepath) Then
                        Directory.CreateDirectory(databasepath)
                    Else
                        'move the exist back to other directory
                        Dim diSplitBackup As DirectoryInfo
                        diSplitBackup = New DirectoryInfo(databasepath)
                        If diSplitBackup.GetFiles("*.bak").Length > 0 Then
                            'create the directory presentdatetime
                            Directory.CreateDirectory(databasepath & Format(dti, "ddMMyyHHmmsstt"))
                            For Each fli As System.IO.FileInfo In diSplitBackup.GetFiles("*.bak")
                                Directory.Move(fli.FullName, databasepath & Format(dti, "ddMMyyHHmmsstt") & "\" & fli.Name)
                            Next
                        End If
                    End If
                End If

                databasepath &= "\"
                s &= "\"

            End If

            ' Names are the database name, "on" and ddMMyy. For database Shop, that is "Shopon"
            ' plus six digits. A second backup of the same kind on the same day replaces the
            ' first, because any existing file is deleted before backing up. Housekeeping adds
            ' HHmmsstt so each run keeps its own file.
            If ModeOfOperation <> 2 Then
                filename = Con.Database & "on" & Format(dt, "ddMMyy")
            Else
                filename = Con.Database & "on" & Format(dti, "ddMMyyHHmmsstt")
            End If

            ' The machine-name match counts only for modes 1 to 3. An ordinary backup uses the
            ' local s path only when the IP test holds; otherwise it uses databasepath.
            If UCase(Environment.MachineName) = UCase(ConfigIp) And ModeOfOperation > 0 Then
                s &= filename
                srcpath = s
                If File.Exists(s & ".Bak") Then File.Delete(s & ".Bak")
                ' The database name is bracket-quoted with "]" doubled, and the path has single
                ' quotes doubled. The server writes the .bak itself, so the path must be valid on
                ' the server.
                sql = "Backup Database [" & Replace(Con.Database, "]", "]]") & "] to disk='" & Replace(s, "'", "''") & ".bak'"


            ElseIf ClientIp = ConfigIp Then
                s &= filename
                srcpath = s
                If File.Exists(s & ".Bak") Then File.Delete(s & ".Bak")
                sql = "Backup Database [" & Replace(Con.Database, "]", "]]") & "] to disk='" & Replace(s, "'", "''") & ".bak'"
            Else
                srcpath = databasepath & filename
                If File.Exists(srcpath & ".Bak") Then File.Delete(srcpath & ".Bak")
                sql = "Backup Database [" & Replace(Con.Database, "]", "]]") & "]  to disk='" & Replace(srcpath, "'", "''") & ".bak'"
            End If

            ' A CommandTimeout of 0 lets the backup run without a time limit, however large the
            ' database.
            cm.CommandTimeout = 0
            cm.CommandText = sql
            ' Pending window messages are processed just before and just after the blocking
            ' ExecuteNonQuery. During the backup the UI does not respond.
            Application.DoEvents()
            cm.ExecuteNonQuery()

            Application.DoEvents()
            ' Only ordinary backups move the file off the server folder. The copy overwrites an
            ' existing destination of the same name, and the source is deleted only after the copy
            ' succeeds.
            If Not ModeOfOperation = 1 And _
              Not ModeOfOperation = 2 And _
              Not ModeOfOperation = 3 Then
                If Not BackUpPath Is Nothing Then
                    destpath = BackUpPath.TrimEnd("\") & "\" & filename

                Else
                    If Not Directory.Exists(AppPath & "\DatabaseBackup") Then Directory.CreateDirectory(AppPath & "\DatabaseBackup")
                    destpath = AppPath & "\DatabaseBackup\" & filename
                End If
                File.Copy(srcpath & ".bak", destpath & ".bak", True)
                File.Delete(srcpath & ".bak")
            End If

        Catch ex As Exception

            Throw ex
        Finally

            If Not cm Is Nothing Then cm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' When the StoreCodeInCustomer option is 1, codes are the store code as three digits followed
    ''' by a six-digit sequence. Otherwise they are simply the highest existing code plus one. A
    ''' missing store code, or any error, shows a message and returns the default 0.
    ''' </summary>
    Public Shared Function GetCustomerCode() As Integer
        Dim Str As String
        Dim rs As DataSet
        Try
            ' A store code that is null or evaluates to 0 stops generation. The user must set it
            ' in server setup first.
            If ((Val(GetOptionParameter(3, "StoreCodeInCustomer", False, False, Nothing, Nothing, Nothing)) = 1)) Then
                If IsDBNull(GetOptionParameter(1, "Store Code", False, False, Nothing, Nothing, Nothing)) Or Val(GetOptionParameter(1, "Store Code", False, False, Nothing, Nothing, Nothing)) = 0 Then
                    XtraMessageBox.Show("Enter Storecode in Serversetup and Continue!", MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Function
                Else

                    Dim StoreCd As String
                    StoreCd = Val(GetOptionParameter(1, "Store Code", False, False, Nothing, Nothing, Nothing))

                    ' Only customers whose code, minus its last six characters, casts to this
                    ' store code are considered. Their highest six-character suffix plus one is
                    ' the next number. For store 7 with "007000041" present, the query gives 42
                    ' and Str becomes "007000042".
                    rs = GetDataSet4Query("select isnull(max(right(customercode,6)),0)+1 as CustomerCode from customers" & _
                                          " where cast(Reverse(substring(Reverse(customerCode),7,len(Reverse(customerCode)))) as int)=" & StoreCd, Nothing)

                    If rs.Tables.Count > 0 Then
                        If rs.Tables(0).Rows.Count > 0 Then
                            Str = Format(Val(GetOptionParameter(1, "Store Code", False, False, Nothing, Nothing, Nothing)), "000") & Format(rs.Tables(0).Rows(0)("CustomerCode"), "000000")
                        End If
                    End If
                End If
            Else
                ' With no customers yet, isnull yields 0 and the first code is 1.
                rs = GetDataSet4Query("select isnull(max(customercode),0)+1 as CustomerCode from customers", Nothing)
                If rs.Tables.Count > 0 Then
                    If rs.Tables(0).Rows.Count > 0 Then
                        Str = rs.Tables(0).Rows(0)("CustomerCode")
                    End If
                End If
            End If
            Return Str
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.ErrorMsgOnly), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function

    ''' <summary>
    ''' Keeps the newest N .bak files directly in Dir by last-write time and deletes the rest, where
    ''' N is the "No Of Backup Files to be Maintained" option, falling back to 3 when that is 0 or
    ''' less. Errors while sorting or deleting return False. Listing the directory happens before
    ''' the Try, so its errors reach the caller.
    ''' </summary>
    Public Shared Function DeleteBakFilesOnGivenDirectory(ByVal Dir As String) As Boolean

        Dim di As New DirectoryInfo(Dir)
        Dim diDirectories As DirectoryInfo() = di.GetDirectories("*.*")
        Dim FI As System.IO.FileInfo
        Dim fiBakFiles As System.IO.FileInfo()
        Dim File_Names(), DirectoryToDelete() As String
        Dim File_DateTimes(), Directory_Date_Times() As Date
        Dim Lst_Bkfiles_To_Retain() As String
        Dim i, c As Integer
        Dim NoOfFllstoRetain As Integer = 3
        fiBakFiles = di.GetFiles("*.bak")
        ' With 5 backups and the option at 3, the two oldest files are deleted.
        NoOfFllstoRetain = Val(GetOptionParameter(1, "No Of Backup Files to be Maintained", False, False, Nothing, Nothing, Nothing))
        If NoOfFllstoRetain <= 0 Then NoOfFllstoRetain = 3
        ReDim File_Names(fiBakFiles.Length - 1)
        ReDim File_DateTimes(fiBakFiles.Length - 1)
        ReDim DirectoryToDelete(fiBakFiles.Length - 1)
        ReDim Directory_Date_Times(fiBakFiles.Length - 1)
        ReDim Lst_Bkfiles_To_Retain(fiBakFiles.Length - 1)
        Try
            If fiBakFiles.Length > 0 Then
                For i = 0 To fiBakFiles.Length - 1

                    File_Names(i) = fiBakFiles(i).FullName
                    File_DateTimes(i) = fiBakFiles(i).LastWriteTime
                    Directory_Date_Times(i) = fiBakFiles(i).LastWriteTime

                Next


                ' Sorting the copied times and reversing them gives newest first.
                ' Directory_Date_Times keeps the original order, which lines up with File_Names.
                Array.Sort(File_DateTimes)
                Array.Reverse(File_DateTimes)

                ' Each sorted time is matched back to its file name by comparing against the
                ' unsorted times. A name already placed in the list is skipped, so files with
                ' equal times still each take one slot.
                For i = 0 To File_DateTimes.Length - 1

                    For c = 0 To Directory_Date_Times.Length - 1

                        If File_DateTimes(i) = Directory_Date_Times(c) Then

                            If Array.IndexOf(Lst_Bkfiles_To_Retain, File_Names(c)) = -1 Then
                                Lst_Bkfiles_To_Retain(i) = File_Names(c)
                            End If
                        End If

                    Next
                Next

                ' Blanking the first N entries, which are the newest, marks them as kept. Math.Min
                ' stops this at the list length when there are fewer files than N.
                For i = 0 To Math.Min(NoOfFllstoRetain, Lst_Bkfiles_To_Retain.Length) - 1
                    Lst_Bkfiles_To_Retain(i) = ""
                Next
                ' Every non-empty entry left is an older file and is deleted.
                For i = 0 To Lst_Bkfiles_To_Retain.Length - 1
                    If Not Convert.ToString(Lst_Bkfiles_To_Retain(i)) = "" Then
                        File.Delete(Lst_Bkfiles_To_Retain(i))
                    End If

                Next

            End If

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' For a UNC path, takes the host part, the text between the leading "\\" and the next "\".
    ''' Only when that host starts with two digits is it treated as an address.
    ''' </summary>
    Public Shared Function PMatch(ByRef bPath As String) As String
        Dim entry As System.Net.IPHostEntry
        Dim pMatch1, pMatch2 As String
        Try
            'This function returns the primary match of user and the path
            'i.e the drive name when UNC naming is used, the server name (computer name), or IP Address
            ' We will check first 2 characters for the "\\" or "//" Forms
            If Mid(bPath, 1, 2) = "\\" Then
                ' "\\SRV01\Backup" gives "SRV01", which does not start with two digits, so an
                ' empty string is returned.
                pMatch1 = Mid(bPath, 3, Len(bPath))
            End If
            ' If no further "\" is found, the whole remainder is kept as the host.
            pMatch1 = Mid(pMatch1, 1, IIf(InStr(pMatch1, "\") > 1, InStr(pMatch1, "\") - 1, Len(pMatch1)))
            'At this point, pMatch1 should be either the Computer Name or it's IP Address. If it is IP Address,_
            'let's try to work out the server name. If even this fails, better to return nothing!
            If pMatch1 Like "#[0-9]*" Then
                ' The address is stored in the shared BkIP field before lookup, so it is set even
                ' if the reverse lookup then fails.
                BkIP = pMatch1
                entry = System.Net.Dns.GetHostByAddress(pMatch1)
                ' The resolved host name is upper-cased and a fixed domain suffix is removed,
                ' leaving the short computer name.
                pMatch2 = Replace(UCase(entry.HostName), UCase(".stores.example"), "", 1, , CompareMethod.Binary)
            Else
                pMatch2 = ""
            End If
            ' Any failure, including a failed DNS lookup, returns an empty string.
            pMatch = pMatch2
        Catch ex As Exception
            pMatch = ""
        End Try
    End Function

#End Region

End Class
