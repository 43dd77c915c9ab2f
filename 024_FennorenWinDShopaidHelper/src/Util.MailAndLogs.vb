' Shared helpers of the partial Util class: they import an XML file into a database table, refresh
' the year-end menu record, write product-deletion, audit, event and back-dated log rows through
' data-layer objects, send SMTP mail, report a login process in progress, show a modification
' dialog and run existence and permission checks. Most methods take a connection and an optional
' transaction and pass them to each query, so their work joins the caller's transaction. Errors
' are mostly caught and shown in a message box, and the method returns False or nothing. The event
' and back-dated log writers rethrow to the caller instead. State shared with the rest of Util
' includes UserName, UserCon and MsgHeader, which are read here, and MailSent, which both mail
' senders set.
#Region "Imports"
Imports System
Imports System.Diagnostics
Imports System.Data.SqlTypes
Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports Fennoren
Imports System.Security.Cryptography
Imports System.Management
Imports WebMail = System.Web.Mail
Imports System.Runtime.InteropServices
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread
Imports System.IO.Compression
Imports Fennoren.Win.DShopaid.ReportDesigner
Imports DevExpress.Utils
Imports System.Net.Mail
Imports System.Xml
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports System.Net
Imports System.Net.Sockets
Imports ASCIIEncoding = System.Text.ASCIIEncoding
Imports FarPoint.Excel
Imports Fennoren.win.DShopaid.PrintSettings
Imports Fennoren.Win.ShopaidExceptions
Imports DevExpress.XtraBars

#End Region

#Region "Class Util"
Partial Public Class Util

#Region "Function CreateXMLTable"
    ''' <summary>
    ''' This function is to create the table using the Xml Schema
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Shared Function CreateXmlTable(ByVal FileName As String, ByVal TableName As String, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Corrected As Boolean = False) As Boolean
        Dim ds As DataSet
        Dim ret As Boolean = True
        Try
            Dim cmd As New SqlClient.SqlCommand
            cmd.Connection = TempCon
            cmd.Transaction = TempTrans
            ' The filter 1=2 matches no row, so Fill brings only the column layout of TableName
            ' into ds. This gives ReadXml and the command builder an empty table that matches the
            ' database. TableName is joined into the SQL text exactly as given.
            cmd.CommandText = "Select * from " + TableName + " where 1=2"
            If Not (ds Is Nothing) Then ds.Dispose()
            ds = New DataSet(TableName)
            Dim da = New SqlClient.SqlDataAdapter()
            da.SelectCommand = cmd
            da.Fill(ds)
            Try
                ' Rows loaded by ReadXml are in the Added state. This is why Update below sends
                ' them as inserts.
                ds.ReadXml(FileName)
                ' The command builder derives the insert, update and delete commands from the
                ' select command of da. Update then writes through the same connection and
                ' transaction.
                Dim cb As New SqlClient.SqlCommandBuilder(da)
                da.Update(ds)
            Catch ex As Exception
                If Not (ds Is Nothing) Then ds.Dispose()
                ' A corrected file that still fails is not corrected again.
                If Corrected Then Throw
                Try
                    ' After a failed load the file goes through CheckAndCorrectXml and the whole
                    ' import starts again. ret takes the result of the repeated import.
                    CheckAndCorrectXml(FileName, TableName, TempCon, TempTrans)
                    ' In the repeated call, a failure rethrows at the Corrected check. That
                    ' rethrow is caught by the outer handler of the same call, which shows the
                    ' plain import message and returns False. So ret becomes False here without
                    ' reaching ex2, and ex2 mainly catches failures of CheckAndCorrectXml itself.
                    ret = CreateXmlTable(FileName, TableName, TempCon, TempTrans, True)
                Catch ex2 As Exception
                    ret = False
                    ' An empty result from CheckXml means no reason was found, so the message
                    ' leaves out the "due to" part.
                    Dim ds23 As String = CheckXml(FileName, TempCon, TempTrans)
                    If ds23 = "" Then
                        MessageBox.Show("Error in importing File " & FileName, "Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("Error in importing File " & FileName & vbNewLine & " due to " & ds23, "Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End Try

            End Try
        Catch ex As Exception
            ' Reached when the command, adapter or Fill fails, for example when TableName does not
            ' exist, and also by the rethrow of a repeated call.
            If Not (ds Is Nothing) Then ds.Dispose()
            MessageBox.Show("Error in importing File " & FileName, "Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ret = False
        Finally
            If Not (ds Is Nothing) Then ds.Dispose()
        End Try
        ' True unless one of the failure paths set ret to False.
        Return ret
    End Function
#End Region

#Region "Procedure UpdateValidMenu4YearEnd"
    ''' <summary>
    ''' This Procedure Updates the Mennuid from the master Year end table.
    ''' </summary>
    Public Shared Sub UpdateValidMenu4YearEnd(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Try
            Dim ys As DataSet
            Dim mcolParam As MyParameterCollection
            ' This call runs with mcolParam not yet assigned, and its returned data set is not
            ' kept. It only has to run before the dsp_validMenu4YearEnd query below.
            GetDataSet4SP("dsp_YearEndMasterMenu", mcolParam, TempCon, TempTrans)
            mcolParam = New MyParameterCollection
            ys = GetDataSet4SP("dsp_validMenu4YearEnd", mcolParam, TempCon, TempTrans)
            ' Only the first column of the first row is used. An empty result leaves SysMenu
            ' unchanged.
            If ys.Tables(0).Rows.Count > 0 Then
                Dim strscrambletwo As String
                strscrambletwo = Secure.ScrambleTwo(ys.Tables(0).Rows(0).Item(0))
                ' Single quotes are doubled because the scrambled value is placed inside a quoted
                ' SQL literal in the set text passed to Update.
                Update("SysMenu", "Info='" & Replace(strscrambletwo, "'", "''") & "'", TempCon, TempTrans)
            End If
            mcolParam = New MyParameterCollection
        Catch ex As Exception
            ' Errors are shown, not thrown, so the caller gets no sign that the update failed.
            MessageBox.Show(FormatErrorMessage(ex), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
#End Region

#Region "Procedure UpdateProductDeletionLog"
    ''' <summary>
    ''' This function is used to update use deleted the product.
    ''' </summary>
    Public Shared Sub UpdateProductDeletionLog(
    ByVal TransId As Integer,
    ByVal TransTime As Date,
    ByVal ProductCode As Integer,
    ByVal Quantity As Double,
    ByVal FreeQty As Double,
    ByVal Rate As Double,
    ByVal ProductDiscount As Double,
    ByVal OverallDiscount As Double,
    ByVal SalesrepCode As Integer,
    ByVal UserName As String,
    ByVal CustomerCode As Integer,
    ByVal HallCode As Integer,
    ByVal TableName As String,
    ByVal ProductDiscountPercentage As Double,
    ByVal OverallDiscountPercentage As Double
    )
        Try
            ' The record always uses the shared UserCon with no transaction, so it is written
            ' apart from any transaction the caller has open.
            Dim pl As New Fennoren.DShopaid.Data4Sql.Productdeletionlog(UserCon)
            pl.TransId = TransId
            pl.TransTime = TransTime
            pl.ProductCode = ProductCode
            pl.Quantity = Quantity
            pl.FreeQty = FreeQty
            pl.Rate = Rate
            pl.ProductDiscount = ProductDiscount
            pl.OverallDiscount = OverallDiscount
            pl.SalesrepCode = SalesrepCode
            pl.UserName = UserName
            pl.CustomerCode = CustomerCode
            pl.HallCode = HallCode
            ' The nested Ifs make sure Trim is never called on Nothing. TableName is only assigned
            ' when it is a non-blank string; otherwise pl.TableName keeps whatever the new object
            ' holds.
            If Not IsDBNull(TableName) Then If Not TableName Is Nothing Then If Not TableName.Trim = "" Then pl.TableName = TableName
            pl.ProductDiscountPercentage = ProductDiscountPercentage
            pl.OverallDiscountPercentage = OverallDiscountPercentage
            pl.Update()
        Catch ex As Exception
            ' A failed write is only shown to the user. The caller carries on as if the log was
            ' written.
            XtraMessageBox.Show(FormatErrorMessage(ex), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
#End Region


#Region "Function SendEmailMessage"
    Public Shared Function SendEmailMessage(ByVal strFrom As String, ByVal strTo As String, ByVal strSubject As String, ByVal strMessage As String, Optional ByVal FleName As String = "", Optional ByVal strCc As String = Nothing) As Boolean

        '----------------------------------------------------------------------------
        'The Function is to send mail messgae t to the destination
        '----------------------------------------------------------------------------

        Dim smtp As New SmtpClient()
        Dim msg As New MailMessage
        Try

            Dim strarr() As String


            smtp.UseDefaultCredentials = False
            ' The login comes from option group 1: "mailid" supplies the user and "UserPassword"
            ' the password.
            smtp.Credentials = New NetworkCredential(GetOptionParameter(1, "mailid"), GetOptionParameter(1, "UserPassword"))
            Try
                ' Val turns the stored text into a number. For example, "abc" gives 0, and Port
                ' rejects 0 with an exception. That exception is swallowed, so the client keeps
                ' its default port.
                smtp.Port = Val(GetOptionParameter(1, "Port", True))
            Catch exx As Exception
            End Try

            Try
                ' A missing or rejected host is swallowed here too. The failure then shows up only
                ' when Send runs.
                smtp.Host = GetOptionParameter(1, "ServerHostName")
            Catch exx As Exception
            End Try

            Try
                ' SSL is turned on only when the stored value reads as exactly 1. For example, "1"
                ' turns it on, while "true" gives 0 through Val and leaves it off.
                Dim ssl As Integer = Val(GetOptionParameter(1, "enablessl", True))
                If ssl = 1 Then
                    smtp.EnableSsl = True
                Else
                    smtp.EnableSsl = False
                End If
            Catch exx As Exception
                smtp.EnableSsl = False
            End Try

            msg = New MailMessage
            ' The sender address is always the configured "mailid" option.
            msg.From = New MailAddress(GetOptionParameter(1, "mailid"))
            ' MailAddressCollection.Add accepts a comma-separated list, so strTo may name several
            ' recipients.
            msg.To.Add(strTo)
            ' In Visual Basic, Nothing compares equal to "", so the default Nothing skips the Cc
            ' block.
            If strCc <> "" Then
                ' Each comma-separated piece must be a valid address. An empty piece, such as one
                ' after a trailing comma, makes MailAddress throw.
                strarr = strCc.Split(",")
                Dim i As Integer
                For i = 0 To strarr.Length - 1
                    msg.CC.Add(New MailAddress(strarr(i)))
                Next
            End If
            msg.Subject = strSubject
            Dim j As Integer
            ' A new MailMessage has no attachments, so FleName is attached whenever it is not
            ' empty. The default empty name sends the mail without an attachment.
            If msg.Attachments.Count > 0 Then
                For j = 0 To msg.Attachments.Count - 1
                    msg.Attachments.RemoveAt(j)
                Next
            ElseIf FleName <> "" Then
                msg.Attachments.Add(New Mail.Attachment(FleName))
            End If

            msg.Body = strMessage
            msg.Priority = MailPriority.High
            smtp.Send(msg)
            ' MailSent mirrors the return value, so code elsewhere can read the outcome of the
            ' last send.
            MailSent = True
            Return True
        Catch webex As Net.WebException
            MailSent = False
            Return False
        Catch smtpex As SmtpException
            MailSent = False
            Return False
        Finally
            ' Disposing the message also releases the attachment streams, so the attached file is
            ' no longer held open after the send.
            msg.Dispose()
            smtp.Dispose()

        End Try
    End Function
#End Region

#Region "Funciton SendEmailMessage4MultiSheet"
    ''' <summary>
    ''' Works like SendEmailMessage, with the same settings, recipients and error handling. The
    ''' difference is that it attaches every file found in a folder instead of a single file.
    ''' </summary>
    Public Shared Function SendEmailMessage4MultiSheet(ByVal strFrom As String, ByVal strTo As String, ByVal strSubject As String, ByVal strMessage As String, Optional ByVal FolderName As String = "", Optional ByVal strCc As String = Nothing) As Boolean

        '----------------------------------------------------------------------------
        'The Function is to send mail messgae t to the destination
        '----------------------------------------------------------------------------

        Dim smtp As New SmtpClient()
        Dim msg As New MailMessage
        Try

            Dim strarr() As String


            smtp.UseDefaultCredentials = False
            smtp.Credentials = New NetworkCredential(GetOptionParameter(1, "mailid"), GetOptionParameter(1, "UserPassword"))
            Try
                smtp.Port = Val(GetOptionParameter(1, "Port", True))
            Catch exx As Exception
            End Try

            Try
                smtp.Host = GetOptionParameter(1, "ServerHostName")
            Catch exx As Exception
            End Try

            Try
                Dim ssl As Integer = Val(GetOptionParameter(1, "enablessl", True))
                If ssl = 1 Then
                    smtp.EnableSsl = True
                Else
                    smtp.EnableSsl = False
                End If
            Catch exx As Exception
                smtp.EnableSsl = False
            End Try

            msg = New MailMessage
            msg.From = New MailAddress(GetOptionParameter(1, "mailid"))
            msg.To.Add(strTo)
            If strCc <> "" Then
                strarr = strCc.Split(",")
                Dim i As Integer
                For i = 0 To strarr.Length - 1
                    msg.CC.Add(New MailAddress(strarr(i)))
                Next
            End If
            msg.Subject = strSubject
            Dim j As Integer
            ' A new MailMessage has no attachments, so the ElseIf branch runs whenever FolderName
            ' is not empty.
            If msg.Attachments.Count > 0 Then
                For j = 0 To msg.Attachments.Count - 1
                    msg.Attachments.RemoveAt(j)
                Next
            ElseIf FolderName <> "" Then
                ' Every file directly in FolderName is attached, with no filter and no subfolders.
                ' An empty folder, or the default empty name, sends the mail without attachments.
                Dim di As New IO.DirectoryInfo(FolderName)
                ' GetFiles throws when the folder does not exist. That exception is not a
                ' WebException or SmtpException, so it reaches the caller.
                Dim aryFi As IO.FileInfo() = di.GetFiles()
                Dim fi As IO.FileInfo
                For Each fi In aryFi
                    msg.Attachments.Add(New Mail.Attachment(fi.FullName))
                Next
            End If

            msg.Body = strMessage
            msg.Priority = MailPriority.High
            smtp.Send(msg)
            MailSent = True
            Return True
        Catch webex As Net.WebException
            MailSent = False
            Return False
        Catch smtpex As SmtpException
            MailSent = False
            Return False
        Finally
            msg.Dispose()
            smtp.Dispose()

        End Try
    End Function
#End Region

#Region "Funciton LoginUnderProcessNew"
    ''' <summary>
    ''' No return type is declared, so the result is an Object holding a Boolean. It is True when a
    ''' login process row exists and the user has been told, and False when there is none or the
    ''' query failed.
    ''' </summary>
    Public Shared Function LoginUnderProcessNew(ByVal TempCon As IDbConnection)
        Dim Msg As String
        Try
            Dim ds As New DataSet
            ' The nolock hint reads the view without waiting on locks held by the process being
            ' checked.
            ds = GetDataSet4Query("Select * from dvw_LoginProcess with (nolock)", TempCon)
            If ds.Tables(0).Rows.Count <= 0 Then
                LoginUnderProcessNew = False
                Exit Function
            End If
            With ds.Tables(0)
                ' Only the first row is examined. ProcessId values 0 to 3 select a label, and any
                ' other value leaves Msg unset.
                Select Case .Rows(0)("ProcessId")
                    Case Is = 0
                        Msg = "Sql Upd "
                    Case Is = 1
                        Msg = "Split Db "
                    Case Is = 2
                        Msg = "DayEnd "
                    Case Is = 3
                        Msg = "MonthEnd "

                End Select
                ' Msg starts as Nothing, which equals "" in Visual Basic. An unmatched ProcessId
                ' therefore falls back to the Other Login label.
                If Msg = "" Then Msg = "Other Login "

                ' A blank user name gives the wording without a name; the system name is always
                ' included.
                If .Rows(0)("UserName") <> "" Then
                    Msg = Msg & " Process is Undergone by the User " & .Rows(0)("UserName") & " in the System " & .Rows(0)("SystemName") & "." & vbNewLine & " Please wait for the Process to Complete."
                Else
                    Msg = Msg & " Process is Undergone by the some other User  in the System " & .Rows(0)("SystemName") & " ." & vbNewLine & " Please wait for the Process to Complete."
                End If

                MessageBox.Show(Msg, MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            End With
        Catch ex As Exception
            MessageBox.Show(FormatErrorMessage(ex), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function
#End Region

#Region "Procedure WriteAuditLog"
    ''' <summary>
    ''' This Function is used to write thir log during the login and the logout
    ''' </summary>
    Public Shared Sub WriteAuditLog(ByVal Logtype As Integer, ByVal menuid As Integer, ByVal Tempcon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal ClsStatus As Integer = 0)
        Try
            Dim mal As Fennoren.DShopaid.Data4Sql.AuditLog
            ' A transaction, when given, is handed to the log object so that the row is written
            ' inside it.
            If Not TempTrans Is Nothing Then
                mal = New Fennoren.DShopaid.Data4Sql.AuditLog(Tempcon, TempTrans)
            Else
                mal = New Fennoren.DShopaid.Data4Sql.AuditLog(Tempcon)
            End If
            mal.UserName = UserName
            mal.ModuleId = menuid
            mal.SystemName = Environment.MachineName
            ' Logtype 0 stamps the login date, and any other value stamps the logout date. Each
            ' call fills only one of the two.
            If Logtype = 0 Then
                mal.LoginDate = GetDateTime()
            Else
                mal.LogoutDate = GetDateTime()
            End If
            mal.ClosedStatus = ClsStatus

            mal.Update()
        Catch ex As Exception
            ' Failures are shown and swallowed, so a login or logout goes on even when its audit
            ' row is not written.
            MessageBox.Show(FormatErrorMessage(ex), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
#End Region

#Region "Function WriteEventLogMaster"
    ''' <summary>
    ''' To log the changing in object while editing or updating
    ''' Eventtype 1-Addition 2-deletion 3-updation
    ''' </summary>
    Public Shared Sub WriteEventLogMaster(ByVal EventType As Integer, ByVal Moduleid As Integer, ByVal Mastercode As String, ByVal masterName As String, Optional ByVal Transno As String = Nothing, Optional ByVal Transdate As Date = Nothing, Optional ByVal Description As String = Nothing, Optional ByVal evstatus As String = Nothing, Optional ByVal Tempcon As IDbConnection = Nothing, Optional ByVal temptrans As IDbTransaction = Nothing)

        Try
            'Eventtype 1-Addition 2-deletion 3-updation'
            If Tempcon Is Nothing Then
                ' When no connection is passed, the shared UserCon is used.
                Tempcon = UserCon
            End If
            Dim mes As Fennoren.DShopaid.Data4Sql.EventLog
            If temptrans Is Nothing Then
                mes = New Fennoren.DShopaid.Data4Sql.EventLog(Tempcon)
            Else
                mes = New Fennoren.DShopaid.Data4Sql.EventLog(Tempcon, temptrans)
            End If
            mes.EventDate = GetDate()
            mes.EventTime = GetDateTime()
            mes.UserName = UserName
            mes.SystemName = Environment.MachineName
            mes.EventType = EventType
            ' Moduleid always goes into TransID. It is also copied into Master only for EventType
            ' 4.
            If EventType = 4 Then
                mes.Master = Moduleid
            End If
            mes.MasterCode = Mastercode
            mes.MasterName = masterName
            mes.TransID = Moduleid
            ' Since Nothing equals "" in Visual Basic string comparison, an empty Transno is
            ' skipped as well as a missing one. Description and evstatus below follow the same
            ' rule.
            If Transno <> Nothing Then
                mes.TransNo = Transno
            End If
            If Transdate <> Nothing Or Transdate <> "#12:00:00 AM#" Then
                mes.TransDate = Transdate
            End If
            If Description <> Nothing Then
                mes.Description = Description
            End If
            If evstatus <> Nothing Then
                mes.Status = evstatus
            End If
            mes.Update()
        Catch ex As Exception
            ' Unlike the audit and deletion logs, errors go back to the caller instead of being
            ' shown here.
            Throw ex
        End Try
    End Sub
#End Region

#Region "Function WriteBackDatedlog"
    '-------------------------------------------------------------------------------------------------------------------------------
    'To log the data changes for the Entry Cutt off date'
    '---------------------------------------------------------------------------------------------------------------------------------

    Public Shared Sub WriteBackDatedlog(ByVal Seriestransid As Integer, ByVal Transno As String, ByVal TransDate As Date, ByVal Backdatetag As Integer, Optional ByVal Transactionvalidity As Short = 0, Optional ByVal Modificationcount As Short = 0, Optional ByVal Exporttag As Boolean = False, Optional ByVal Tempcon As IDbConnection = Nothing, Optional ByVal temptrans As IDbTransaction = Nothing)
        Try
            If Tempcon Is Nothing Then
                ' When no connection is passed, the shared UserCon is used.
                Tempcon = UserCon
            End If
            Dim mbdl As Fennoren.DShopaid.Data4Sql.BackDatedLog
            If temptrans Is Nothing Then
                mbdl = New Fennoren.DShopaid.Data4Sql.BackDatedLog(Tempcon)
            Else
                mbdl = New Fennoren.DShopaid.Data4Sql.BackDatedLog(Tempcon, temptrans)
            End If

            ' Only the date part is kept; the time of day is dropped.
            mbdl.Serverdate = CDate(GetServerDate()).Date
            ' Servertime keeps the full server date and time, next to the date-only Serverdate.
            mbdl.Servertime = GetServerDate()
            mbdl.Seriestransid = Seriestransid
            mbdl.Transdate = TransDate
            mbdl.Transno = Transno
            mbdl.Transactionvalidity = Transactionvalidity
            mbdl.Modificationcount = Modificationcount
            mbdl.Exporttag = Exporttag
            mbdl.Backdatetag = Backdatetag
            ' The user and machine are taken from the shared UserName and the local machine name,
            ' not from parameters.
            mbdl.Username = UserName
            mbdl.Systemname = Environment.MachineName
            mbdl.Update()

        Catch ex As Exception
            ' Errors go back to the caller unchanged in type.
            Throw ex
        End Try
    End Sub
#End Region

#Region "Procedure DsiplayModifiedInformation"
    ''' <summary>
    ''' This procedure displays the information modified on a form
    ''' </summary>
    Public Shared Sub DsiplayModifiedInformation(ByRef actfrm As XtraForm, ByRef actcntrl As Control, ByVal OrginalHash As Hashtable, ByVal ModifiedHash As Hashtable, ByVal mFormid As Integer, Optional ByVal show As Boolean = False)
        Try
            Dim Modified As Boolean = False
            Dim key As String
            ' Only keys present in ModifiedHash are checked. Values are compared as strings, so
            ' Nothing and "" count as equal, and 5 equals "5". A key missing from OrginalHash with
            ' an empty modified value is therefore not a change.
            For Each key In ModifiedHash.Keys
                If Convert.ToString(ModifiedHash.Item(key)) <> Convert.ToString(OrginalHash.Item(key)) Then
                    Modified = True
                    Exit For
                End If
            Next

            Dim f1 As New ModificationDisplay(actfrm, actcntrl)
            f1.HashOriginal = OrginalHash
            f1.HashModified = ModifiedHash
            f1.formid = mFormid
            ' When show is True, or nothing changed, the form stays hidden and displayinmaster is
            ' called. Only real changes without show open the form as a modal dialog, which is
            ' disposed once it closes.
            If show = True Then
                f1.Visible = False
                f1.displayinmaster()
            Else
                If Not Modified Then
                    f1.Visible = False
                    f1.displayinmaster()
                Else
                    f1.ShowDialog()
                    f1.BringToFront()
                    f1.Dispose()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(FormatErrorMessage(ex), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub
#End Region

#Region "Procedure CheckTableExist"
    ''' <summary>
    ''' This function is used to check whether the table exists or not.
    ''' </summary>
    Public Shared Function CheckTableExist(ByVal tablename As String, ByVal con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Boolean
        Try
            Dim ds As DataSet
            If Not Trans Is Nothing Then
                ' The full table is queried just to see whether the statement runs. tablename is
                ' joined into the SQL text as given.
                ds = GetDataSet4Query("Select * from " + tablename, con, Trans)
            Else
                ds = GetDataSet4Query("Select * from " + tablename, con)
            End If
            Return True
        Catch ex As Exception
            ' Any exception gives False. This includes a missing table, but also a lost connection
            ' or a missing permission.
            Return False
        End Try
    End Function
#End Region

#Region "Function IsmenuEnabled"
    ''' <summary>
    ''' This function is used to Check whether the System menu is enabled in the System role menu.
    ''' </summary>
    ''' <returns>boolean</returns>
    Public Shared Function IsmenuEnabled(ByVal MenuName As String, ByVal tempCon As IDbConnection, Optional ByVal Temptrans As IDbTransaction = Nothing)
        Dim ds1 As DataSet
        Try
            ds1 = New DataSet
            ' Both sides are upper-cased, so the caption match ignores case. Quotes in MenuName
            ' are doubled for the SQL literal, and only rows with ModuleId 0 count.
            ds1 = GetDataSet4Query("select * from MenuPermission4Roles where upper(Caption)=upper('" & Replace(MenuName, "'", "''") & "') and ModuleId=0", tempCon, Temptrans)
            ' Any matching row means enabled. The return type is undeclared, so the Boolean comes
            ' back as an Object.
            If ds1.Tables(0).Rows.Count > 0 Then Return True
            Return False
        Catch ex As Exception
            MessageBox.Show(FormatErrorMessage(ex), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' On a query failure the error is shown and the menu is treated as not enabled.
            Return False
        End Try
    End Function
#End Region

End Class
#End Region
