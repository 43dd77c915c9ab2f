' Shows the popup-message history: once the session's customer code is confirmed, Page_Load opens
' a connection chosen by the session ConnectionKey, GetMessageHistory runs the
' web_GetPopupmessageHistory procedure on it into a DataSet, and the grid is bound when a result
' comes back. The connection is closed in every case, and errors are rethrown to the caller.
Imports Fennoren.Web.PharmaNet
Imports System.Data.Common

Public Class h_DivisionPopUpMessage
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Session("UniversalCustomerCode") = Nothing Then
            Session.Clear()
            Session.Abandon()
            Response.Redirect("../aspxpages/SessionExpire.aspx")
        End If
        Dim ds As DataSet = Nothing
        Dim Con As IDbConnection
        Try
            Con = Helper.GetWSalConnection(Session("ConnectionKey"))
            Con.Open()
            ds = GetMessageHistory(Con)
            If Not ds Is Nothing Then
                ASPxGridView1.DataSource = ds
                ASPxGridView1.DataBind()
            End If
        Catch Ex As Exception
            Throw
        Finally
            If Not Con Is Nothing Then Con.Close()
        End Try
    End Sub
    ''' <summary>
    ''' The Con parameter has no declared type, so it is cast to DbConnection for the factory call,
    ''' and the caller must have opened it.
    ''' </summary>
    Private Function GetMessageHistory(ByVal Con) As DataSet
        Dim da As IDbDataAdapter = Nothing
        Dim sqlcmd As IDbCommand = Nothing
        Dim ds As DataSet = Nothing
        Try
            ds = New DataSet
            sqlcmd = Factory.CreateCommand(CType(Con, DbConnection))
            sqlcmd.Connection = Con
            sqlcmd.CommandText = "web_GetPopupmessageHistory"
            sqlcmd.CommandType = CommandType.StoredProcedure
            da = Factory.CreateAdapter(CType(sqlcmd, DbCommand))
            ' The command is set as the adapter's SelectCommand before Fill.
            da.SelectCommand = sqlcmd
            da.Fill(ds)
        Catch ex As Exception
            Throw (ex)
        End Try
        Return ds
    End Function
End Class
