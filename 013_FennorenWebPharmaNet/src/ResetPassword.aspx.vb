Imports Fennoren.PNet
Imports System.configuration
Imports System.Data
Imports Fennoren.PNet.Data4Sql
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Public Class ResetPassword
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs on every request, postbacks included, so the check box and executive text are cleared
    ''' each time; any failure is shown in lblMessage instead of propagating.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Copies the session's customer code into a hidden field so the page's client-side
            ' markup can read it.
            hdnSupplierCode.Value = Session("UniversalCustomerCode")
            chkAll.Checked = False
            ASBExecutive.Text = ""
        Catch ex As Exception
            lblMessage.InnerText = ex.Message
        End Try
    End Sub


    ''' <summary>
    ''' Resets one executive's password to the configured default, limited to executives linked to
    ''' the session's distributor.
    ''' </summary>
    Protected Sub btnResetExecutive_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnResetExecutive.ServerClick
        Dim objSQLConnection As System.Data.Common.DbConnection = Nothing
        Try

            Dim executiveId As Long
            ' An empty or non-numeric selection skips the whole reset silently; "42" parses with
            ' the invariant culture to 42.
            If ASBExecutive.SelectedValue <> "" AndAlso Long.TryParse(ASBExecutive.SelectedValue, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, executiveId) Then
                objSQLConnection = Helper.GetConnection
                objSQLConnection.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")
                objSQLConnection.Open()
                ' Doubling single quotes keeps the session code inside the SQL literal; for ID 42
                ' the filter becomes ExecutiveID=42 AND ExecutiveID IN (the link-table subquery).
                Dim objexecutive As New ExecutiveRegister("ExecutiveID=" & executiveId.ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND ExecutiveID IN (SELECT ExecutiveID FROM ExecutiveDistributorLink WHERE DistributorCode='" & Replace(Session("UniversalCustomerCode"), "'", "''") & "')", objSQLConnection)
                ' Both handlers encrypt the same configured default password, so a single or a
                ' division reset stores the same value.
                objexecutive.Password = Helper.Encrypt(ConfigurationManager.AppSettings("ExecutiveResetPassword"))
                objexecutive.Update()
                Response.Write("<script>alert('Update Sucessfully');</script>")
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' The connection is still Nothing when the selection was rejected or GetConnection
            ' failed, hence the guard.
            If Not objSQLConnection Is Nothing Then
                objSQLConnection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Resets every executive of the chosen division for the session's distributor through the
    ''' web_ResetPassword stored procedure.
    ''' </summary>
    Protected Sub btnResetbydivision_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnResetbydivision.ServerClick

        If ASBDivision.SelectedValue <> "" Then

            Dim objSQLConnection As System.Data.Common.DbConnection
            objSQLConnection = Helper.GetConnection
            objSQLConnection.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")
            ' Open runs before the Try, so if it fails there is no Close in Finally; the exception
            ' goes straight to the caller.
            objSQLConnection.Open()
            Try
            Dim cmdDistExec As System.Data.Common.DbCommand
            cmdDistExec = Helper.GetCommand
            cmdDistExec.Connection = objSQLConnection
            cmdDistExec.CommandType = CommandType.StoredProcedure
            cmdDistExec.CommandText = "web_ResetPassword"
            Dim par As IDbDataParameter
            par = cmdDistExec.CreateParameter
            par.ParameterName = "@WCode"
            par.Value = Session("UniversalCustomerCode")
            cmdDistExec.Parameters.Add(par)
            par = cmdDistExec.CreateParameter
            par.ParameterName = "@DivisionCode"
            par.Value = ASBDivision.SelectedValue
            cmdDistExec.Parameters.Add(par)

            par = cmdDistExec.CreateParameter
            par.ParameterName = "@Password"
            par.Value = Helper.Encrypt(ConfigurationManager.AppSettings("ExecutiveResetPassword"))
            cmdDistExec.Parameters.Add(par)


            ' Parameters are bound by name, so their order does not matter.
            cmdDistExec.ExecuteNonQuery()
            Finally
                objSQLConnection.Close()
            End Try
            ' Reached only when the procedure ran without an exception, because a failure
            ' propagates past the Finally.
            Response.Write("<script>alert('Update Sucessfully');</script>")

        End If

    End Sub

End Class
