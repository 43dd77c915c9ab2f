Imports System.IO
Imports Fennoren.PNet

Public Class OfferUpdation
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Used by btnUpdateProduct_Click: Con and PW are replaced for each input line, and the outer
    ''' Finally closes whichever connection was opened last.
    ''' </summary>
    Dim Con As Common.DbConnection
    Dim PW As Data4Sql.PNetWProduct
    Dim FilePath, Condition As String
    Dim DS As DataSet
    Protected Sub btnUpdateProduct_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdateProduct.Click
        Try


            Dim SR As StreamReader
           
            If Not (fileBrowser.PostedFile Is Nothing) Then
                If Not (fileBrowser.PostedFile.ContentLength = 0) Then
                    ' The upload is stored beside this page under the customer code plus the
                    ' original name with .txt appended; for code W12 and file offers.csv the path
                    ' ends in W12_offers.csv.txt.
                    FilePath = Path.GetFileName(fileBrowser.FileName) & ".txt"
                    fileBrowser.PostedFile.SaveAs(Server.MapPath("") + "\" + Session("UniversalCustomerCode") + "_" + FilePath)
                    FilePath = Server.MapPath("") + "\" + Session("UniversalCustomerCode") + "_" + FilePath
                    If System.IO.File.Exists(FilePath) Then
                        SR = New StreamReader(FilePath)
                        Dim Data As String
                        Dim Datas() As String       

                        Dim Failed As Boolean = False
                        ' Each line holds bar-separated fields
                        ' UPC|OrderQuantity|FreeQuantity|DiscountPercentage|DiscountAmount|OfferText|Remarks,
                        ' for example 1001|10|2|5|0|Buy 10 get 2|none.
                        Do While (SR.Peek() <> -1)
                            Data = SR.ReadLine()
                            Datas = Data.Split("|")
                            Dim UPC As Integer
                            ' A bad line, whether it has a non-numeric field, fewer than seven
                            ' fields or an unknown product, is handled here, so processing
                            ' continues with the next line.
                            Try
                                UPC = CInt(Datas(0))
                                ' A fresh connection is opened for each line and closed in the
                                ' Finally below, whatever the outcome.
                                Con = Helper.GetConnection
                                Con.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")
                                Con.Open()
                                ' The record is selected by the session's supplier code, with
                                ' single quotes doubled inside the quoted literal, together with
                                ' the numeric product code.
                                PW = New Data4Sql.PNetWProduct("SupplierCode='" & Replace(CStr(Session("UniversalCustomerCode")), "'", "''") & "' and UniversalProductCode=" & UPC, Con)
                                PW.OrderQuantity = CDbl(Datas(1))
                                PW.FreeQuantity = CDbl(Datas(2))
                                PW.DiscountPercentage = CDbl(Datas(3))
                                PW.DiscountAmount = CDbl(Datas(4))
                                PW.OfferText = Datas(5)
                                PW.Remarks = Datas(6)
                                PW.Update()
                                ' Once any line has failed, later successes no longer replace the
                                ' red message, so the label shows the last failure's text.
                                If Not Failed Then
                                    lblMsg.ForeColor = Drawing.Color.Green
                                    lblMsg.Text = "Updation Successfully"
                                End If
                            Catch ex As PNetWProductNotFoundException
                                Failed = True
                                lblMsg.ForeColor = Drawing.Color.Red
                                lblMsg.Text = ex.Message
                            Catch ex As Exception
                                Failed = True
                                lblMsg.ForeColor = Drawing.Color.Red
                                lblMsg.Text = ex.Message
                            Finally
                                If Not (Con Is Nothing) Then
                                    Con.Close()
                                End If
                            End Try

                        Loop
                        SR.Close()

                    End If
                Else
                    lblMsg.ForeColor = Drawing.Color.Red
                    lblMsg.Text = "Browse Correct File"
                End If
            Else
                lblMsg.ForeColor = Drawing.Color.Red
                lblMsg.Text = "Browse File"
            End If
        Catch ex As Exception
            lblMsg.ForeColor = Drawing.Color.Red
            lblMsg.Text = ex.Message
        Finally
            If Not (Con Is Nothing) Then
                Con.Close()
            End If
        End Try

    End Sub

#Region " Web Form Designer Generated Code "

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try


            ' A missing session value compares equal to an empty string in Visual Basic, so an
            ' absent login also redirects.
            If Session("UserName") = "" Then

                Response.Redirect("../htmlpages/LoginRequest.htm")
            End If


            ' Only customer codes beginning with W may use this page; all other codes are sent to
            ' the login page with t1=R.
            If Not (Left(Session("UniversalCustomerCode"), 1) = "W") Then

                Response.Redirect("../htmlpages/LoginRequest.htm?t1=R")
            End If
        Catch ex As Exception
            Response.Write(ex.Message)
        End Try

    End Sub

#End Region

End Class
