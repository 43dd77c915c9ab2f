' Checks an XML data file cell by cell and creates a new SQL Server database by copying the files
' of a template database. CheckXml picks its rules from the first two letters of the file name,
' tests chosen columns as dates or numbers, and logs each bad cell through StoreLogInformation.
' CreateNewDbwithTemplate first asks CheckDbIsExists whether the template exists. It then detaches
' the template, copies its data and log files under the new name, attaches the copies and attaches
' the template again, using ReattachTemplate when a step fails. Errors are shown in message boxes
' and come back as False rather than being thrown.
Imports System.IO
Imports System
Imports System.Convert
Imports C = Fennoren.Win.ShopAid.CommonClasses
Imports ce = Fennoren.Win.Shopaid4Sql.CommonEngine
Imports E = Fennoren.Win.ShopaidExceptions
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports V = WsCreditCardValidator4Plutus.WsCardValidator
Imports System.Net.Mail
Imports System.Security.Permissions


Imports System.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports FarPoint.Win.Spread
Imports System.Management


Partial Public Class Util
    ''' <summary>
    ''' Each Util instance gets its own PrintUtility, created when the instance is constructed.
    ''' </summary>
    Private pur As New Fennoren.win.DShopaid.PrintSettings.PrintUtility

    ''' <summary>
    ''' Returns True only when no cell was logged. It returns False when at least one cell was
    ''' logged or when loading or scanning fails. Rows are the children of each top-level node, and
    ''' cells are the children of each row. A column is chosen by its position in the row, not by
    ''' its element name, so a missing or reordered element moves every check after it onto the
    ''' wrong cell.
    ''' </summary>
    Public Shared Function CheckXml(ByVal filenamewithpath As String) As Boolean

        Dim Doc As New Xml.XmlDocument
        Dim node As Xml.XmlNode = Nothing
        Dim start As Date
        Dim msg As String
        Dim filepath As String
        Dim filename As String
        Dim file_end As String

        Try

            msg = ""
            filepath = filenamewithpath
            start = Date.Now
            Dim currentdir As String


            currentdir = Environment.CurrentDirectory
            ' filenamewithpath must contain a backslash. Without one, LastIndexOf returns -1, Mid
            ' is given length -1 and raises an error, and the outer Catch handles it.
            filename = Mid(filepath, 1, filepath.LastIndexOf("\"))


            file_end = Mid(filepath, filepath.LastIndexOf("\") + 2, filepath.Length)
            ' A missing or badly formed file makes Load throw, which goes to the outer Catch, so
            ' no cell is checked and the function returns False.
            Doc.Load(filepath)
            ' The rule set is picked from the first two letters of the file name, upper-cased. For
            ' "C:\in\SH0412.xml", LastIndexOf gives the 0-based index 5, and 5 + 2 = 7 is the
            ' 1-based position of "S", so file_end is "SH".
            file_end = UCase(Mid(filepath, filepath.LastIndexOf("\") + 2, 2))

            Dim Date_1, Date_2 As Date

            ' The range 1753-01-01 to 9999-12-31 is what SQL Server datetime can store. CDate
            ' reads "01/01/1753" with the current culture, which gives the same date whether
            ' day or month comes first; the upper bound is built directly.
            Date_1 = CDate("01/01/1753")
            Date_2 = New Date(9999, 12, 31)

            ' Top-level nodes include the XML declaration and any comments. These have no
            ' children, so only the root element gives rows to scan.
            For z As Short = 0 To Doc.ChildNodes.Count - 1 'parent 

                For x As Long = 0 To Doc.ChildNodes(z).ChildNodes.Count - 1 'Table


                    ' d is the 0-based position of the cell within its row. A row with fewer cells
                    ' than a listed index never reaches that index, so that column goes unchecked
                    ' for that row.
                    For d As Integer = 0 To Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count - 1 'column
                        ' A prefix that matches no Case gets no checks at all, so any file that
                        ' loads without error returns True.
                        Select Case file_end
                            Case "PH"

                                If d = 1 Or d = 3 Or d = 9 Or d = 11 Or d = 19 Then

                                    Try
                                        Dim Date1 As Date
                                        ' CDate reads the text with the current culture. Empty or
                                        ' unreadable text throws, and the Catch below logs that
                                        ' instead of the range message.
                                        Date1 = CDate(Doc.ChildNodes(z).ChildNodes(x).ChildNodes(d).InnerText)
                                        If Date1 < Date_1 Or Date1 > Date_2 Then


                                            ' The reported line treats each row as its cell count
                                            ' plus 2 lines, adds 3 lines before the first row, and
                                            ' adds 1 for the 1-based cell. For a row with 20
                                            ' cells, x = 2 and d = 3, the result is 2 * 22 + 3 + 4
                                            ' = 51.
                                            msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                            StoreLogInformation(currentdir, start, file_end, 0, 0, "Error In Date:" & msg)
                                        End If
                                    Catch ex As Exception


                                        msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                        ' Logging does not stop the scan, so every bad cell in the
                                        ' file is reported in one pass.
                                        StoreLogInformation(currentdir, start, file_end, 0, 0, ex.Message & msg)
                                    End Try

                                End If
                            ' Each Case below lists its own date positions. The code gives no
                            ' meaning to the individual numbers.
                            Case "PD"

                                If d = 2 Or d = 19 Or d = 31 Or d = 54 Then

                                    Try
                                        Dim Date1 As Date
                                        Date1 = CDate(Doc.ChildNodes(z).ChildNodes(x).ChildNodes(d).InnerText)
                                        If Date1 < Date_1 Or Date1 > Date_2 Then

                                            msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                            StoreLogInformation(currentdir, start, file_end, 0, 0, "Error In Date:" & msg)
                                        End If
                                    Catch ex As Exception


                                        msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                        StoreLogInformation(currentdir, start, file_end, 0, 0, ex.Message & msg)
                                    End Try

                                End If
                            Case "SH"

                                If d = 1 Or d = 5 Or d = 21 Or d = 22 Or d = 35 Or d = 38 Or d = 41 Or d = 44 Or d = 46 Then

                                    Try
                                        Dim Date1 As Date
                                        Date1 = CDate(Doc.ChildNodes(z).ChildNodes(x).ChildNodes(d).InnerText)
                                        If Date1 < Date_1 Or Date1 > Date_2 Then

                                            msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                            StoreLogInformation(currentdir, start, file_end, 0, 0, "Error In Date:" & msg)
                                        End If
                                    Catch ex As Exception


                                        msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                        StoreLogInformation(currentdir, start, file_end, 0, 0, ex.Message & msg)
                                    End Try

                                End If
                            Case "SD"

                                If d = 5 Or d = 8 Or d = 18 Or d = 60 Then

                                    Try
                                        Dim Date1 As Date
                                        Date1 = CDate(Doc.ChildNodes(z).ChildNodes(x).ChildNodes(d).InnerText)
                                        If Date1 < Date_1 Or Date1 > Date_2 Then

                                            msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                            StoreLogInformation(currentdir, start, file_end, 0, 0, "Error In Date:" & msg)
                                        End If
                                    Catch ex As Exception


                                        msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                        StoreLogInformation(currentdir, start, file_end, 0, 0, ex.Message & msg)
                                    End Try

                                End If
                            Case "CA"

                                If d = 5 Or d = 6 Or d = 11 Or d = 18 Then

                                    Try
                                        Dim Date1 As Date
                                        Date1 = CDate(Doc.ChildNodes(z).ChildNodes(x).ChildNodes(d).InnerText)
                                        If Date1 < Date_1 Or Date1 > Date_2 Then

                                            msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                            StoreLogInformation(currentdir, start, file_end, 0, 0, "Error In Date:" & msg)
                                        End If
                                    Catch ex As Exception


                                        msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                        StoreLogInformation(currentdir, start, file_end, 0, 0, ex.Message & msg)
                                    End Try

                                ElseIf (d = 0 Or d = 1 Or d = 2 Or d = 7 Or d = 8 Or d = 19 Or d = 20 Or d = 21 Or d = 22 Or d = 12 Or d = 13 Or d = 14 Or d = 15 Or d = 16 Or d = 17) Then
                                    Try
                                        ' IsNumeric returns False for empty text, so an empty
                                        ' numeric cell is logged as a NumberFormatError.
                                        If IsNumeric(Doc.ChildNodes(z).ChildNodes(x).ChildNodes(d).InnerText) Then

                                        Else
                                            msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                            StoreLogInformation(currentdir, start, file_end, 0, 0, "NumberFormatError:-" & msg)
                                        End If
                                    Catch ex As Exception

                                        msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                        StoreLogInformation(currentdir, start, file_end, 0, 0, ex.Message & msg)

                                    End Try

                                End If


                            Case "CR"

                                If d = 1 Or d = 17 Then

                                    Try

                                        Dim Date1 As Date
                                        Date1 = CDate(Doc.ChildNodes(z).ChildNodes(x).ChildNodes(d).InnerText)
                                        If (Date1 < Date_1 Or Date1 > Date_2) Then
                                            msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                            StoreLogInformation(currentdir, start, file_end, 0, 0, "Error In Date:" & msg)
                                        End If
                                    Catch ex As Exception
                                        msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                        StoreLogInformation(currentdir, start, file_end, 0, 0, ex.Message & msg)
                                    End Try

                                ElseIf (d = 0 Or d = 2 Or d = 6 Or d = 8 Or d = 9 Or d = 10 Or d = 11 Or d = 12 Or d = 13 Or d = 14 Or d = 15 Or d = 19 Or d = 20 Or d = 21 Or d = 22 Or d = 27) Then
                                    Try
                                        If IsNumeric(Doc.ChildNodes(z).ChildNodes(x).ChildNodes(d).InnerText) Then
                                        Else
                                            msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                            StoreLogInformation(currentdir, start, file_end, 0, 0, "NumberFormatError:-" & msg)
                                        End If
                                    Catch ex As Exception

                                        msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                        StoreLogInformation(currentdir, start, file_end, 0, 0, ex.Message & msg)

                                    End Try

                                End If
                            Case "SA"
                                If d = 5 Or d = 6 Or d = 11 Or d = 18 Then

                                    Try
                                        Dim Date1 As Date
                                        Date1 = CDate(Doc.ChildNodes(z).ChildNodes(x).ChildNodes(d).InnerText)
                                        If Date1 < Date_1 Or Date1 > Date_2 Then

                                            msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                            StoreLogInformation(currentdir, start, file_end, 0, 0, "Error In Date:" & msg)
                                        End If
                                    Catch ex As Exception


                                        msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                        StoreLogInformation(currentdir, start, file_end, 0, 0, ex.Message & msg)
                                    End Try

                                ElseIf (d = 0 Or d = 1 Or d = 2 Or d = 7 Or d = 8 Or d = 12 Or d = 13 Or d = 14 Or d = 15 Or d = 16 Or d = 17 Or d = 20 Or d = 22) Then

                                    Try
                                        If IsNumeric(Doc.ChildNodes(z).ChildNodes(x).ChildNodes(d).InnerText) Then
                                        Else
                                            msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                            StoreLogInformation(currentdir, start, file_end, 0, 0, "NumberFormatError:-" & msg)
                                        End If
                                    Catch ex As Exception

                                        msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                        StoreLogInformation(currentdir, start, file_end, 0, 0, ex.Message & msg)

                                    End Try

                                End If
                            Case "SP"

                                If d = 2 Or d = 7 Or d = 9 Then
                                    Try
                                        Dim Date1 As Date
                                        Date1 = CDate(Doc.ChildNodes(z).ChildNodes(x).ChildNodes(d).InnerText)
                                        If Date1 < Date_1 Or Date1 > Date_2 Then

                                            msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                            StoreLogInformation(currentdir, start, file_end, 0, 0, "Error In Date:" & msg)
                                        End If
                                    Catch ex As Exception


                                        msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                        StoreLogInformation(currentdir, start, file_end, 0, 0, ex.Message & msg)
                                    End Try

                                ElseIf d = 0 Or d = 1 Or d = 10 Or d = 11 Or d = 12 Or d = 13 Then
                                    Try
                                        If IsNumeric(Doc.ChildNodes(z).ChildNodes(x).ChildNodes(d).InnerText) Then
                                        Else
                                            msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                            StoreLogInformation(currentdir, start, file_end, 0, 0, "NumberFormatError:-" & msg)
                                        End If
                                    Catch ex As Exception

                                        msg = "   in Line No: " & CStr(((x * (Val(Doc.ChildNodes(z).ChildNodes(x).ChildNodes.Count) + 2)) + 3) + (d + 1))
                                        StoreLogInformation(currentdir, start, file_end, 0, 0, ex.Message & msg)

                                    End Try

                                End If

                        End Select

                    Next d

                Next x
            Next z
            ' Every logging path sets msg to non-empty text before it logs, so an empty msg means
            ' no cell failed. msg keeps only the last location, while the log holds all of them.
            If msg = "" Then
                Return True

            ElseIf msg <> "" Then
                Return False


            End If


        Catch ex As Exception
            ' No Return follows, so after the message box the function returns the Boolean
            ' default, False.
            XtraMessageBox.Show(FormatErrorMessage(ex, 2), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Function

    ''' <summary>
    ''' Returns True only when the new database is attached and the template is attached again.
    ''' Every failure shows a message and gives False.
    ''' </summary>
    Public Shared Function CreateNewDbwithTemplate(ByVal NewDbName As String, ByVal TempCon As IDbConnection) As Boolean
        Try
            If Not CheckDbIsExists("DShopaidTemplate", TempCon) Then
                XtraMessageBox.Show("Required Settings not Found.Run SqlUpd and try Again ", MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Return Nothing in a Boolean function gives False.
                Return Nothing
            End If
            Dim tempcmd As IDbCommand = GetCommand()
            tempcmd.Connection = TempCon
            tempcmd.CommandType = CommandType.Text
            Dim sql As String
            ' FileId 1 in sysfiles is the primary data file of the database that TempCon is using.
            ' Its folder is where the template file names below are built.
            sql = "select  FileName from sysfiles where FileId=1"
            tempcmd.CommandText = sql
            Dim TempDbFileName, Destination As String, myParameters As MyParameterCollection

            TempDbFileName = tempcmd.ExecuteScalar
            ' InStrRev finds the last backslash, and Mid keeps everything up to and including it.
            ' For "D:\Data\master.mdf" the position is 8, so Destination is "D:\Data\".
            Destination = Mid(TempDbFileName, 1, InStrRev(TempDbFileName, "\"))

            'end to get the path where temp db file and stuff exist'

            myParameters = New MyParameterCollection
            myParameters.Add(New MyParameter("@dbname", "DshopaidTemplate"))
            ' SQL Server keeps an attached database's files open, so the template must be
            ' detached before its files can be copied. An early return after this point
            ' attaches the template again first.
            GetDataSet4SP("sp_detach_db", myParameters, TempCon, Nothing)

            Try
                ' Passing True overwrites any existing file with the new name, so a leftover file
                ' from an earlier run does not stop the copy.
                System.IO.File.Copy(Destination & "DShopaidTemplate_Data.MDF", Destination & NewDbName & "_Data.MDF", True)
            Catch ex As Exception
                XtraMessageBox.Show("Error in Copying Data File", MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' The template was detached above, so it is attached again before returning.
                ' Otherwise it would stay unavailable to later calls.
                ReattachTemplate(Destination, TempCon)
                Return Nothing

            End Try


            Try
                ' The log file is copied the same way. A failure here leaves the copied data file
                ' in place.
                System.IO.File.Copy(Destination & "DShopaidTemplate_log.LDF", Destination & NewDbName & "_log.LDF", True)
            Catch ex As Exception
                XtraMessageBox.Show("Error in Copying Log File", MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ReattachTemplate(Destination, TempCon)
                Return Nothing
            End Try

            myParameters = New MyParameterCollection
            myParameters.Add(New MyParameter("@dbname", NewDbName))
            myParameters.Add(New MyParameter("@filename1", Destination & NewDbName & "_Data.Mdf"))
            myParameters.Add(New MyParameter("@filename2", Destination & NewDbName & "_log.ldf"))
            Try

                ' The copies are attached under NewDbName, so the new database starts with the
                ' template's contents.
                GetDataSet4SP("sp_attach_db", myParameters, TempCon, Nothing)
            Catch ex As Exception
                XtraMessageBox.Show("Error in Attaching " & NewDbName, MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ReattachTemplate(Destination, TempCon)
                Return Nothing
            End Try

            myParameters = New MyParameterCollection

            myParameters.Add(New MyParameter("@dbname", "DshopaidTemplate"))
            myParameters.Add(New MyParameter("@filename1", Destination & "DShopaidTemplate_Data.MDF"))
            myParameters.Add(New MyParameter("@filename2", Destination & "DShopaidTemplate_log.ldf"))
            Try
                ' This attaches the template again on the success path. If it fails, the new
                ' database stays attached and the template stays detached, yet the function still
                ' returns False.
                GetDataSet4SP("sp_attach_db", myParameters, TempCon, Nothing)
            Catch ex As Exception
                XtraMessageBox.Show("Error in Attaching Template", MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return Nothing
            End Try

        Catch ex As Exception

            ' This also catches a failed detach, and any error from ReattachTemplate raised inside
            ' the inner Catch blocks above.
            XtraMessageBox.Show(FormatErrorMessage(ex, 2), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return Nothing
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Attaches the template from its two files in Destination. It has no error handling, so a
    ''' failure reaches the caller's enclosing Catch.
    ''' </summary>
    Private Shared Sub ReattachTemplate(ByVal Destination As String, ByVal TempCon As IDbConnection)
        Dim myParameters As New MyParameterCollection
        myParameters.Add(New MyParameter("@dbname", "DshopaidTemplate"))
        myParameters.Add(New MyParameter("@filename1", Destination & "DShopaidTemplate_Data.MDF"))
        myParameters.Add(New MyParameter("@filename2", Destination & "DShopaidTemplate_log.ldf"))
        GetDataSet4SP("sp_attach_db", myParameters, TempCon, Nothing)
    End Sub

    ''' <summary>
    ''' Asks the stored procedure dsp_CheckDbIsExist about DbName and reads the answer from the
    ''' first cell of its first result table.
    ''' </summary>
    Public Shared Function CheckDbIsExists(ByVal DbName As String, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Boolean

        Dim ExistDataSet As DataSet
        Try
            Dim param As New MyParameterCollection
            param.Add(New MyParameter("@DbName", DbName))
            ExistDataSet = New DataSet
            ExistDataSet = GetDataSet4SP("dsp_CheckDbIsExist", param, TempCon, Nothing)
            ' A first cell of 0 means the database does not exist. Any other value counts as
            ' existing.
            If ExistDataSet.Tables(0).Rows(0).Item(0) = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            ' A failed query or a missing table or row also gives False, so
            ' CreateNewDbwithTemplate treats it the same as a missing template.
            XtraMessageBox.Show(FormatErrorMessage(ex, 2), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Finally
            ' This runs on both the success and error paths, so the DataSet is disposed either
            ' way.
            If Not ExistDataSet Is Nothing Then
                ExistDataSet.Dispose()
            End If
        End Try
    End Function

End Class
