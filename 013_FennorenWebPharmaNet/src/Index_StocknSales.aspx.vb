Imports Fennoren
Imports System.Data.Common
Imports System.Data


Public Class Index_StockNSales
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' ErrorCheck records the last step reached in the second Try block and is written out with any
    ''' error message.
    ''' </summary>
    Dim ImageName, ErrorCheck As String
    Dim Cmd As DbCommand
    Dim DS As DataSet
    Dim Adp As DbDataAdapter
    Dim Param As DbParameter
    Public Sub New()
        ErrorCheck = ""
    End Sub


    ''' <summary>
    ''' Loads distributor options into session, gathers executive popup messages, checks the
    ''' session, then fills the hidden fields with pipe-delimited values.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            Dim dbConnection As System.Data.Common.DbConnection = Helper.GetWSalConnection(Session("ConnectionKey"))
            dbConnection.Open()
            ' distcode and distabbr changes
            Session("DistAbbr") = Helper.GetOptionParamValue("PnetDistAbbr", dbConnection)
            Session("DistCode") = Helper.GetOptionParamValue("PnetDistCode", dbConnection)
            hdnPopUpMessage.Value = ""
            ' Reset on each load because the multi-row branch appends to this value with +=.
            Session("PopUpMessage") = ""
            ' Only executive logons (Type 1) fetch messages and the change-password option.
            If Session("Type") = 1 Then ' If the Executive Logon
                DS = New DataSet
                Cmd = Factory.CreateCommand(dbConnection)
                Param = Factory.CreateParameter(dbConnection, "Excutiveid", Session("Executiveid"))
                Cmd.Connection = dbConnection
                Cmd.CommandText = "Pnsp_GetMessage"
                Cmd.CommandType = CommandType.StoredProcedure
                Cmd.Parameters.Add(Param)
                Adp = Factory.CreateAdapter(Cmd)
                Adp.SelectCommand = Cmd
                Adp.Fill(DS)
                ' One row goes straight to the hidden field. Several rows are joined into session
                ' as "Message|DivisionCode;" entries, so two rows give "A|D1;B|D2;". No rows leave
                ' both empty.
                If DS.Tables(0).Rows.Count = 1 Then
                    hdnPopUpMessage.Value = DS.Tables(0).Rows(0).Item("Message")
                ElseIf DS.Tables(0).Rows.Count > 1 Then
                    For Each row As DataRow In DS.Tables(0).Rows
                        Session("PopUpMessage") += row("Message") & "|" & row("DivisionCode") & ";"
                    Next
                End If

                hdnpasswordvisible.Value = Helper.GetOptionParamValue("ShowChangePassword", dbConnection)


            End If
            dbConnection.Close()

            If Request.QueryString("IsNewExecutive") Is Nothing Then
                If Session("Type") = 0 Then
                    ' And binds tighter than Or. Inside the outer check IsNewExecutive is already
                    ' Nothing, so a Type 0 user is redirected whenever DistCode is Nothing.
                    If Session("DistCode") = Nothing And Request.QueryString("IsNewExecutive") Is Nothing Or IsValidSession() = False Then
                        Response.Redirect("../aspxpages/SessionExpire.aspx")
                    End If
                End If
            End If



        Catch ex As Exception
            ' Only the message is carried over, so the original exception type and stack trace are
            ' lost.
            Throw New ApplicationException(ex.Message)
        End Try

        Try
            ErrorCheck = "1"

            ' In VB, Nothing = "" is True, so a missing IsNewExecutive takes the Else branch.
            If Not Request.QueryString("IsNewExecutive") = "" Then
                ErrorCheck = "2"
                ' IsNewExecutive "1" with DistCode "D5" gives "1|D5".
                hdnNewExecutuive.Value = Request.QueryString("IsNewExecutive") + "|" + Session("DistCode")
                ErrorCheck = "2.5"
                hdnValues.Value = "Test|" + Session("DistCode").ToString() + "|" + Session("DistAbbr")
            Else
                ErrorCheck = "3"
                hdnNewExecutuive.Value = False
                ' The format is Type|DistCode|DistAbbr|UPPERCASED USERNAME, for example
                ' "0|D5|AB|USER1".
                hdnValues.Value = Session("Type").ToString() + "|" + Session("DistCode").ToString() + "|" + Session("DistAbbr") + "|" + Session("UserName").ToString().ToUpper
                ErrorCheck = "4"
            End If

        Catch Ex As Exception
            ' Errors here are written into the response with the step marker instead of being
            ' rethrown.
            Response.Write(Ex.Message + "Errchk=" + ErrorCheck)
        End Try
    End Sub
    ''' <summary>
    ''' The session is valid exactly when DistCode is present in it.
    ''' </summary>
    Public Function IsValidSession() As Boolean
        If Session("DistCode") IsNot Nothing Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
