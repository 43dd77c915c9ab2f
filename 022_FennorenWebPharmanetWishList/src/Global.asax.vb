Imports Fennoren.Web.Help

Public Class Global_asax
    Inherits System.Web.HttpApplication

    Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires when the application is started
    End Sub

    Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        Dim Con As System.Data.IDbConnection
        Dim ex As Exception
        'Code that runs when a new session is started
        Con = Helper.GetConnection
        Con.Open()
        Session("Connection") = Con
        Try
            Session("TimeDiff") = Helper.GetTimeDiff
        Catch ex
        End Try
    End Sub

    Sub Application_BeginRequest(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires at the beginning of each request
    End Sub

    Sub Application_AuthenticateRequest(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires upon attempting to authenticate the use
    End Sub

    Sub Application_Error(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires when an error occurs
        Try
            Session("CurrentException") = Server.GetLastError().GetBaseException
        Catch ex As Exception
        End Try
    End Sub

    Sub Session_End(ByVal sender As Object, ByVal e As EventArgs)
        Dim Con As System.Data.IDbConnection
        Con = Session("Connection")

        If Con IsNot Nothing Then
            If Not Con.State = System.Data.ConnectionState.Closed Then
                Con.Close()
            End If
        End If

        Application.Lock()
        Application.Contents.Remove(Session("UserStore") & Session("SystemID"))
        Application.UnLock()
        Session.Contents.Clear()
    End Sub

    Sub Application_End(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires when the application ends
    End Sub

End Class
