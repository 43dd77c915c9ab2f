Imports System.Web.SessionState
Imports Fennoren.Web
Imports Fennoren.Web.PharmaNet
Imports System.Threading
Imports Fennoren.PNet
Public Class Global_asax
    Inherits System.Web.HttpApplication

    Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires when the application is started
    End Sub

    Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        Dim con As System.Data.IDbConnection
        con = Helper.GetConnection()
        con.Open()
        Session("Connection") = con
        Try

            Session("TimeDiff") = Helper.GetTimeDiff()
        Catch ex As Exception
        End Try
        ' Fires when the session is started
    End Sub

    Sub Application_BeginRequest(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires at the beginning of each request
    End Sub

    Sub Application_AuthenticateRequest(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires upon attempting to authenticate the use
    End Sub

    Sub Application_Error(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Session("CurrentException") = Server.GetLastError.GetBaseException
        Catch ex As Exception
        End Try
        ' Fires when an error occurs
    End Sub

    Sub Session_End(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires when the session ends
        Dim Con As IDbConnection
        Con = CType(Session("Connection"), IDbConnection)
        If Not Con Is Nothing Then
            If Not Con.State = ConnectionState.Closed Then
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
