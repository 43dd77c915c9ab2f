' Displays equivalent products in a grid, using one of two lookups chosen by the Mode query value.
' On each load, Page_Load reads Mode and Type, opens a UniversalProduct on the session connection,
' and then either passes PCode to GetEquivalentProducts or turns up to five drug and strength
' pairs into two key strings for GetEquivalentProducts4Drugs. Any exception hides the grid and
' shows its message in the label instead.
Imports DevExpress.Web.ASPxGridView

Partial Public Class ShowProductEquivalence
    Inherits System.Web.UI.Page

    Dim Con As System.Data.Common.DbConnection
    Dim UP As Fennoren.PNet.Data4Sql.UniversalProduct
    Dim Mode As Integer
    Dim Type As Integer
    Dim PCode As Integer

    ''' <summary>
    ''' The Drug and Strength fields with the same number form one pair, read from the query string
    ''' on each load.
    ''' </summary>
    Dim Drug1 As String
    Dim Drug2 As String
    Dim Drug3 As String
    Dim Drug4 As String
    Dim Drug5 As String

    Dim Strength1 As String
    Dim Strength2 As String
    Dim Strength3 As String
    Dim Strength4 As String
    Dim Strength5 As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim dtProducts As New DataTable
        Dim Salts As String = ""
        Dim Strengths As String = ""

        Try

            lblProducts.Visible = False
            ' The query values are converted implicitly to Integer, so a non-numeric value throws
            ' and ends in the Catch block.
            Mode = Request.QueryString("Mode")
            Type = Request.QueryString("Type")
            Con = Fennoren.Web.PharmaNet.Helper.GetConnectionFromSession()
            UP = New Fennoren.PNet.Data4Sql.UniversalProduct(Con)

            If Mode = 1 Then

                PCode = Request.QueryString("PCode")

                grdProducts.DataSource = UP.GetEquivalentProducts(PCode, Type)
                grdProducts.DataBind()

            Else

                Drug1 = Request.QueryString("Drug1")
                Drug2 = Request.QueryString("Drug2")
                Drug3 = Request.QueryString("Drug3")
                Drug4 = Request.QueryString("Drug4")
                Drug5 = Request.QueryString("Drug5")

                Strength1 = Request.QueryString("Strength1")
                Strength2 = Request.QueryString("Strength2")
                Strength3 = Request.QueryString("Strength3")
                Strength4 = Request.QueryString("Strength4")
                Strength5 = Request.QueryString("Strength5")

                dtProducts.Columns.Add("DrugCode", GetType(Integer))
                dtProducts.Columns.Add("DrugStrength")
                dtProducts.Columns.Add("DrugName")

                ' A missing query value is Nothing, which VB treats as equal to "", so absent
                ' drugs add no row.
                If Drug1 <> "" Then
                    dtProducts.Rows.Add(Drug1, Strength1, Drug1)
                End If

                If Drug2 <> "" Then
                    dtProducts.Rows.Add(Drug2, Strength2, Drug2)
                End If

                If Drug3 <> "" Then
                    dtProducts.Rows.Add(Drug3, Strength3, Drug3)
                End If

                If Drug4 <> "" Then
                    dtProducts.Rows.Add(Drug4, Strength4, Drug4)
                End If

                If Drug5 <> "" Then
                    dtProducts.Rows.Add(Drug5, Strength5, Drug5)
                End If

                ' Rows are sorted by DrugCode, so the same set of drugs gives the same keys in any
                ' order.
                Dim view As DataView = New DataView(dtProducts, "DrugCode is not null", "DrugCode", DataViewRowState.CurrentRows)
                Dim dr As DataRow

                For Each dr In view.ToTable().Rows

                    ' Each code is left-padded to five digits, so codes 42 and 7 sort to 7, 42 and
                    ' give "0000700042". The strengths are appended in the same order with no
                    ' separator.
                    Salts = Salts & Microsoft.VisualBasic.Right("00000" & dr(0).ToString(), 5)
                    Strengths = Strengths & dr(1)

                Next dr

                grdProducts.Settings.VerticalScrollableHeight = 185

                grdProducts.DataSource = UP.GetEquivalentProducts4Drugs(Salts, Strengths, Type)
                grdProducts.DataBind()

            End If

        Catch ex As Exception

            grdProducts.Visible = False
            lblProducts.Visible = True
            ' The message is HTML-encoded so the label shows it as plain text.
            lblProducts.Text = Server.HtmlEncode(ex.Message)

        End Try

    End Sub

End Class
