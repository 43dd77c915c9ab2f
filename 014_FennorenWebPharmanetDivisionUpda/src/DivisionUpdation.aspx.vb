' On a button click, reads division rows from an XML file in the page's folder and inserts each
' one into the PNetDivisions table through a data adapter. The connection is opened first and
' closed in the Finally block, and any error is written to the response.
Option Strict On

Imports System.Data.SqlClient
Imports Fennoren.Web.Help

Partial Public Class DivisionUpdation
    Inherits System.Web.UI.Page

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim ds As DataSet
            ds = New DataSet

            ' MapPath("") resolves to the current page's directory, and only the first table read
            ' from the XML is used.
            ds.ReadXml(Server.MapPath("") + "\Divisions.xml")

            Dim cnr As SqlConnection
            cnr = New SqlConnection
            cnr.ConnectionString = Helper.GetConnectionString()
            cnr.Open()
            Try

            Dim dataAdaptor1 As SqlDataAdapter
            Dim cmdBuilder As SqlCommandBuilder
            Dim dataSet1 As DataSet
            Dim dRw As DataRow
            Dim dRwNew As DataRow

            dataSet1 = New DataSet("PNetDivision")
            ' WHERE 1 = 2 returns no rows, so Fill only builds an empty table with the right
            ' schema to append into.
            dataAdaptor1 = New SqlDataAdapter("SELECT DivisionCode, DivisionName, ManufacturerCode FROM PNetDivisions WHERE 1 = 2 ", cnr)

            dataAdaptor1.Fill(dataSet1, "Division")

            For Each dRw In ds.Tables(0).Rows
                With dataSet1.Tables(0)
                    dRwNew = .NewRow()
                    ' Columns are copied by position, so the XML's first three columns must be in
                    ' DivisionCode, DivisionName, ManufacturerCode order.
                    dRwNew.Item(0) = dRw.Item(0)
                    dRwNew.Item(1) = dRw.Item(1)
                    dRwNew.Item(2) = dRw.Item(2)
                    .Rows.Add(dRwNew)
                End With
                cmdBuilder = New SqlCommandBuilder(dataAdaptor1)
                ' Each Update sends INSERTs for rows still marked Added, so rows already saved are
                ' not sent again.
                dataAdaptor1.Update(dataSet1, "Division")
            Next

            Finally
                cnr.Close()
            End Try
        Catch x As Exception
            ' With no transaction, rows inserted before a failure stay in the table.
            Response.Write(x.Message)
        End Try
    End Sub

End Class
