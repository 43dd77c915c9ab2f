Imports System.Web.UI
Imports Fennoren.Web.PharmaNet.Helper
Imports System.Web
Imports System.Web.SessionState
Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql

Public Class Global_asax
    Inherits System.Web.HttpApplication

    Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Opens one database connection per session and keeps it open in session state under
    ''' "Connection" until Session_End closes it.
    ''' </summary>
    Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        Dim Con As System.Data.IDbConnection

        Con = GetConnection()
        Con.Open()
        Session("Connection") = Con
        ' Any failure while fetching the time difference is swallowed, so the session still
        ' starts, only without a "TimeDiff" entry.
        Try
            Session("TimeDiff") = GetTimeDiff()
        Catch ex As Exception
        End Try
    End Sub

    Sub Application_BeginRequest(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Sub Application_AuthenticateRequest(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Sub Application_Error(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Stores the innermost exception for later display; the Try covers errors raised where
            ' session state is unavailable.
            Session("CurrentException") = Server.GetLastError.GetBaseException()
        Catch ex As Exception
        End Try
    End Sub

    Sub Session_End(ByVal sender As Object, ByVal e As EventArgs)
        Dim Con As System.Data.IDbConnection

        Con = Session("Connection")
        ' Missing or already closed connections are skipped.
        If Not Con Is Nothing Then If Con.State <> ConnectionState.Closed Then Con.Close()
        Application.Lock()
        ' The application key is the two session values joined, e.g. "X" and "12" give "X12"; the
        ' lock keeps other sessions from changing Application state meanwhile.
        Application.Contents.Remove(Session("UserStore") & Session("SystemID"))
        Application.UnLock()
        Session.Contents.Clear()
    End Sub

    Sub Application_End(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

End Class
