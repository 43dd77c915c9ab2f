Imports System.Web
Imports System.Web.SessionState
Imports System.Data
Imports Fennoren.Web.PharmaNet


Public Class Global_asax
    Inherits System.Web.HttpApplication

    Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires when the application is started
    End Sub

    ''' <summary>
    ''' Stores the server name as the session's connection key, opens one connection and keeps it in
    ''' the session for later requests. Any failure while reading the time difference is swallowed,
    ''' so the session still starts and "TimeDiff" stays unset.
    ''' </summary>
    Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        Session("ConnectionKey") = Request.ServerVariables("SERVER_NAME")
        Dim Con As IDbConnection = Helper.GetConnection()
        Con.Open()
        Session("Connection") = Con
        Try
            Session("TimeDiff") = Helper.GetTimeDiff()
        Catch ex As Exception
        End Try
    End Sub

    Sub Application_BeginRequest(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires at the beginning of each request
    End Sub

    Sub Application_PostRequestHandlerExecute(ByVal sender As Object, ByVal e As EventArgs)
        ' Returns the session connection to the pool after the request; UtilPage.GetConnectionFromSession reopens it
        If Context.Session Is Nothing Then Return
        ' TryCast gives Nothing when the entry is missing or holds something else, so nothing is
        ' closed in that case.
        Dim Conx As IDbConnection = TryCast(Context.Session("Connection"), IDbConnection)
        If Conx IsNot Nothing AndAlso Conx.State <> ConnectionState.Closed Then Conx.Close()
    End Sub

    Sub Application_AuthenticateRequest(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires upon attempting to authenticate the use
    End Sub

    Sub Application_Error(ByVal sender As Object, ByVal e As EventArgs)
        ' The Try is needed because reading Session throws when the failing request has no
        ' session; the base exception is kept so a later page can read the root cause.
        Try
            Session("CurrentException") = Server.GetLastError.GetBaseException
        Catch ex As Exception
        End Try
    End Sub

    Sub Session_End(ByVal sender As Object, ByVal e As EventArgs)
        Dim Conx As IDbConnection
        ' DirectCast passes Nothing through, so a session without a stored connection skips the
        ' close.
        Conx = DirectCast(Session("Connection"), IDbConnection)
        If Conx IsNot Nothing Then

            If Conx.State <> ConnectionState.Closed Then
                Conx.Close()
            End If
        End If

        ' The application-state key is UserStore joined to SystemID, for example "S1" & "7" gives
        ' "S17". The lock stops other requests from changing Application state during the removal.
        Application.Lock()
        Application.Contents.Remove(Session("UserStore") & Session("SystemID"))
        Application.UnLock()
        Session.Contents.Clear()
    End Sub

    Sub Application_End(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires when the application ends
    End Sub

End Class
