Imports System.Data.Common
Imports System.Data
Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql
Imports System.Web.UI.WebControls
Partial Class ViewMembers
    Inherits System.Web.UI.Page
    Private Register As PNetRegister
    Private Con As DbConnection
    Private Trans As DbTransaction
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This runs on every load, postbacks included, so the grid already has a fresh DataSource
        ' when the paging handler below runs.
        FillGrid()
    End Sub

    Private Sub FillGrid()
        Try
            Con = Helper.GetConnectionFromSession
            ' Both member queries share one transaction on the session connection, which is
            ' committed on success and rolled back before rethrowing on failure.
            Trans = Con.BeginTransaction()
            ' The first call only tests for rows and the second supplies the data, so the query
            ' runs twice; with zero rows the grid is bound to Nothing and renders empty.
            If PNetRegister.GetMembers(Con, Trans).Rows.Count > 0 Then
                GrdMembers.DataSource = PNetRegister.GetMembers(Con, Trans)
                GrdMembers.DataBind()
            Else
                GrdMembers.DataSource = Nothing
                GrdMembers.DataBind()
            End If
            Trans.Commit()
            Trans.Dispose()
        Catch ex As Exception
            If Trans IsNot Nothing Then Trans.Rollback()
            Throw
        End Try

    End Sub
    Protected Sub GrdMembers_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles GrdMembers.PageIndexChanging
        GrdMembers.PageIndex = e.NewPageIndex
        ' This rebinds the DataSource that FillGrid assigned earlier in the same postback.
        GrdMembers.DataBind()
    End Sub

    ''' <summary>
    ''' Cells are read by position: 1 date, 4 authority, 5 platform, 6 store. Codes are compared as
    ''' numbers through implicit conversion, and unmatched codes keep their text, so 2 in cell 4
    ''' becomes Silver while 7 stays 7.
    ''' </summary>
    Protected Sub GrdMembers_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs)
        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim AuthorityLevel As String
            Dim Platform As String
            Dim UserStore As String
            ' The cell text is parsed as a Date and then reformatted by Helper.GetDate.
            e.Row.Cells(1).Text = Helper.GetDate(CType(e.Row.Cells(1).Text, Date))
            AuthorityLevel = e.Row.Cells(4).Text
            If AuthorityLevel = 1 Then
                AuthorityLevel = "Basic"
            ElseIf AuthorityLevel = 2 Then
                AuthorityLevel = "Silver"
            ElseIf AuthorityLevel = 3 Then
                AuthorityLevel = "Gold"
            End If
            e.Row.Cells(4).Text = AuthorityLevel
            Platform = e.Row.Cells(5).Text
            If Platform = 1 Then
                Platform = "Windows"
            ElseIf Platform = 2 Then
                Platform = "DOS"
            End If
            e.Row.Cells(5).Text = Platform
            UserStore = e.Row.Cells(6).Text
            If UserStore = 1 Then
                UserStore = "Retail"
            ElseIf UserStore = 2 Then
                UserStore = "Wholesale"
            End If
            e.Row.Cells(6).Text = UserStore
        End If
    End Sub

End Class
