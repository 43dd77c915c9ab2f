Imports System.Web.SessionState
Imports System.Data.Common
Imports Fennoren.PNet.DataL

Public Class Global_asax
    Inherits System.Web.HttpApplication

    Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs) ' Fires when the application is started
    End Sub

    ''' <summary>
    ''' Each session gets its own open connection, which is closed in Session_End.
    ''' </summary>
    Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs) ' Fires when the session is started
        Dim Con As Data.IDbConnection
        Con = PharmaNet.Helper.GetConnection
        Con.Open()
        Session("Connection") = Con
        ' A failed time-difference lookup is ignored and leaves Session("TimeDiff") unset.
        Try
            Session("TimeDiff") = PharmaNet.Helper.GetTimeDiff
        Catch ex As Exception

        End Try
    End Sub

    Sub Application_BeginRequest(ByVal sender As Object, ByVal e As EventArgs) ' Fires at the beginning of each request
    End Sub

    Sub Application_AuthenticateRequest(ByVal sender As Object, ByVal e As EventArgs) ' Fires upon attempting to authenticate the use
    End Sub

    Sub Application_Error(ByVal sender As Object, ByVal e As EventArgs) ' Fires when an error occurs
        ' Session can be unavailable when the error occurs, so any failure here is swallowed.
        Try
            Session("CurrentException") = Server.GetLastError.GetBaseException
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs only with in-process session state.
    ''' </summary>
    Sub Session_End(ByVal sender As Object, ByVal e As EventArgs) ' Fires when the session ends
        Dim con As IDbConnection = Session("Connection")
        If con IsNot Nothing Then
            If con.State <> ConnectionState.Closed Then
                con.Close()
            End If
        End If
        ' The lock serialises this removal against other requests using Application state; the key
        ' is UserStore and SystemID joined together.
        Application.Lock()
        Application.Contents.Remove(Session("UserStore") & Session("SystemID"))
        Application.UnLock()
        Session.Contents.Clear()
    End Sub

    Sub Application_End(ByVal sender As Object, ByVal e As EventArgs) ' Fires when the application ends
    End Sub

End Class
