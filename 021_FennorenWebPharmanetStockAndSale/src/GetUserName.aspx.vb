' Reports through the response whether a user ID, paired with a distributor abbreviation, already
' exists in ExecutiveRegister, writing "True" or "False". Page_Load reads the query string, opens
' a connection from the ConnectionString4SS setting, and passes it to the shared IsUserAvailable,
' which runs a parameterized COUNT query. The connection is closed in Finally before the result is
' written.
Partial Public Class GetUserName
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim bIsUserAvailable As Boolean
        Dim Con As System.Data.Common.DbConnection
        Try
            Dim DistCode As String = Request.QueryString("DistCode")
            Dim DistAbbr As String = Request.QueryString("DistAbbr")
            ' Only the part before the first "@" is kept, so "jsmith@abc" becomes "jsmith".
            Dim UserID As String = Request.QueryString("UserID").Split("@"c)(0)

            Con = Fennoren.Web.PharmaNet.Helper.GetConnection()
            Con.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()
            bIsUserAvailable = IsUserAvailable(Con, UserID, DistAbbr)
        Catch ex As Exception
            Throw ex
        Finally
            If Not Con Is Nothing Then
                Con.Close()
            End If
        End Try
        ' Writing a Boolean sends the text "True" or "False"; ending the response stops any
        ' further page output.
        Response.Write(bIsUserAvailable)
        Response.End()
    End Sub
    Public Shared Function IsUserAvailable(ByVal Con As System.Data.Common.DbConnection, ByVal UserID As String, ByVal DistAbbr As String) As Boolean
        Dim Da As System.Data.Common.DbDataAdapter
        Dim Cmd As System.Data.Common.DbCommand
        Dim Prm As System.Data.Common.DbParameter
        Dim Ds As DataSet
        Dim iCount As Integer
        Try
            Cmd = Factory.CreateCommand(Con)
            With Cmd
                .Connection = Con
                .CommandText = "SELECT COUNT(*)[User] FROM ExecutiveRegister WHERE UserID= @UserID"
                Prm = .CreateParameter()
                Prm.ParameterName = "@UserID"
                ' Stored IDs are matched as "id@abbr", so "jsmith" with "ABC" queries
                ' "jsmith@ABC".
                Prm.Value = UserID & "@" & DistAbbr
                .Parameters.Add(Prm)
            End With
            Da = Factory.CreateAdapter(Cmd)
            Ds = New DataSet
            Da.Fill(Ds)
            ' The count is the first column of the single returned row.
            iCount = Ds.Tables(0).Rows(0).Item(0)
        Catch ex As Exception
            Throw ex
        End Try
        If iCount > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
