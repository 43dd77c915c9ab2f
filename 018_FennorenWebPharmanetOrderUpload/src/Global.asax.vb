Imports Fennoren.Web.PharmaNet
Imports System.Data
Imports Fennoren.PNet

Public Class Global_asax
    Inherits System.Web.HttpApplication

    Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires when the application is started
    End Sub

    Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires when the session is started

        Dim conn As IDbConnection = Helper.GetConnection()
        conn.Open()
        Session("Connection") = conn

        Try
            Session("TimeDiff") = Helper.GetTimeDiff()
        Catch ex As Exception
        End Try

    End Sub

    Sub Application_BeginRequest(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires at the beginning of each request

    End Sub

    Sub Application_PreRequestHandlerExecute(ByVal sender As Object, ByVal e As EventArgs)
        ' Opens the session connection for the duration of the request
        If Context.Session Is Nothing Then Return
        Dim conn As IDbConnection = TryCast(Context.Session("Connection"), IDbConnection)
        If Not conn Is Nothing AndAlso conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
    End Sub

    Sub Application_PostRequestHandlerExecute(ByVal sender As Object, ByVal e As EventArgs)
        ' Returns the session connection to the pool after the request
        If Context.Session Is Nothing Then Return
        Dim conn As IDbConnection = TryCast(Context.Session("Connection"), IDbConnection)
        If Not conn Is Nothing AndAlso conn.State <> ConnectionState.Closed Then
            conn.Close()
        End If
    End Sub

    Sub Application_AuthenticateRequest(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires upon attempting to authenticate the user

    End Sub

    Sub Application_Error(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Session("CurrentException") = Server.GetLastError.GetBaseException()
        Catch ex As Exception
        End Try

    End Sub

    Sub Session_End(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires when the session ends
        Dim conn As IDbConnection = CType(Session("Connection"), IDbConnection)
        If Not conn Is Nothing Then
            If conn.State <> ConnectionState.Closed Then
                conn.Close()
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
