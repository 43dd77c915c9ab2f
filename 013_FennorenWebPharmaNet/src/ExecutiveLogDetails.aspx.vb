' Shows the activity log for the distributor code held in session in a grid. Page_Load redirects
' to the expiry page when either session key is missing. Otherwise it opens a connection and
' passes it to GetExecutiveLog, which runs the PnSp_GetExecutiveLog stored procedure with the code
' as its only parameter. The page binds the resulting DataSet and closes the connection itself.
Imports System.Data
Imports Fennoren.PNet.Data4Sql
Imports System.Configuration
Public Class ExecutiveLogDetails
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Con As IDbConnection
        Dim ds As DataSet = Nothing
        If Session("UniversalCustomerCode") = Nothing Then
            Session.Clear()
            Session.Abandon()
            ' Redirect without an endResponse argument ends the response, so the code below does
            ' not run for an expired session.
            Response.Redirect("../aspxpages/SessionExpire.aspx")
        End If
        Try
            If Session("DistCode") = Nothing Then
                Response.Redirect("../aspxpages/SessionExpire.aspx")
            Else
                ' An empty distributor code leaves the grid unbound and raises no error.
                If Session("DistCode") <> "" Then
                    Con = Helper.GetConnection
                    Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
                    Con.Open()
                    ds = GetExecutiveLog(Session("DistCode"), Con)
                    If Not (ds Is Nothing) Then
                        ASPxGridView1.DataSource = ds
                        ASPxGridView1.DataBind()
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        Finally
            If Not Con Is Nothing Then
                Con.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Uses the caller's connection and does not close it, so the caller handles closing.
    ''' </summary>
    Public Shared Function GetExecutiveLog(ByVal DistCode As String, ByVal Con As IDbConnection) As DataSet
        Dim ds As DataSet = Nothing
        Dim Cmd As IDbCommand = Nothing
        Dim Dadp As IDbDataAdapter = Nothing
        Dim prmt As IDataParameter
        Try
            ds = New DataSet
            Cmd = Factory.CreateCommand(Con)
            prmt = Factory.CreateParameter(Con, "Dcode", DistCode)

            Cmd.Connection = Con
            Cmd.CommandText = "PnSp_GetExecutiveLog"
            ' The parameter name "Dcode" must match what the stored procedure expects.
            Cmd.CommandType = Data.CommandType.StoredProcedure
            Cmd.Parameters.Add(prmt)
            Dadp = Factory.CreateAdapter(Cmd)
            Dadp.SelectCommand = Cmd
            Dadp.Fill(ds)
        Catch ex As Exception
            Throw ex
        End Try

        Return ds

    End Function
End Class
