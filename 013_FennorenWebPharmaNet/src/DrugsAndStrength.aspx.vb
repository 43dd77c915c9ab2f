' Rebuilds the Drugs and DrugsWithStrength summary columns of UniversalProducts from the rows of
' DrugProductLink. Both click handlers follow the same path. Cmd lists product codes into Ds
' through an adapter, and is then reused to read each product's links. Cmd1 writes each update on
' the same open connection. btnDrugs covers every product, while ASPxButton1 covers only products
' whose Drugs is still null. The outcome or error goes to divMsg, and the connection is closed in
' Finally.
Imports Fennoren.PNet.Data4Sql
Imports System.Data.Common
Imports System.Configuration

Partial Public Class DrugsAndStrength
    Inherits System.Web.UI.Page


    Private U As UniversalProduct
    Dim Con As DbConnection
    Dim Cmd, Cmd1 As DbCommand
    Dim RDr As DbDataReader
    Dim Adp As DbDataAdapter
    ''' <summary>
    ''' Tables(0) holds the product list filled by whichever handler runs in this request.
    ''' </summary>
    Dim Ds As DataSet = New DataSet

    Protected Sub btnDrugs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDrugs.Click

        Try
            divMsg.InnerText = ""
            Con = Helper.GetConnection
            Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()

            Cmd = Helper.GetCommand
            Cmd.Connection = Con
            ' Cmd is reused for every per-product read, while Cmd1 carries the writes. The reader
            ' is always closed before Cmd1 runs on the shared connection.
            Cmd1 = Helper.GetCommand
            Cmd1.Connection = Con

            Cmd.CommandText = "Select ProductCode from UniversalProducts order by ProductCode"
            Adp = Helper.GetDataAdapter()
            Adp.SelectCommand = Cmd
            ' The adapter runs on the connection that is already open, and it stays open for the
            ' loop below.
            Adp.Fill(Ds)

            Dim dr As DataRow, Drugs, DrugsWithStrength As String
            For Each dr In Ds.Tables(0).Rows
                Drugs = ""
                DrugsWithStrength = ""
                Cmd.CommandText = "Select DrugCode,DrugStrength from DrugProductLink where ProductCode=" + CStr(dr(0)) + " order by DrugCode"
                RDr = Cmd.ExecuteReader
                While RDr.Read
                    ' Each code is padded to five digits, so codes 7 and 123 give "0000700123". A
                    ' code longer than five digits keeps only its last five.
                    Drugs += Right("00000" + RDr(0).ToString, 5)
                    ' Strengths are joined with no separator, in DrugCode order.
                    DrugsWithStrength &= RDr(1)
                End While
                ' The reader must be closed before Cmd1 executes and before Cmd's text changes on
                ' the next product.
                RDr.Close()
                ' Single quotes are doubled so the values sit inside SQL string literals. A
                ' product with no links gets empty strings, not null.
                Cmd1.CommandText = "Update UniversalProducts set Drugs='" + Drugs.Replace("'", "''") + "',DrugsWithStrength='" + DrugsWithStrength.Replace("'", "''") + "' where ProductCode=" + CStr(dr(0))
                Cmd1.ExecuteNonQuery()

            Next

            divMsg.InnerText = "Updated Successfully"
        Catch ex As Exception
            divMsg.InnerText = ex.Message
        Finally
            If Con IsNot Nothing Then
                Con.Close()
            End If
        End Try

    End Sub

    Protected Sub ASPxButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ASPxButton1.Click
        Try
            divMsg.InnerText = ""
            Con = Helper.GetConnection
            Con.ConnectionString = ConfigurationManager.AppSettings("ConnectionString4SS")
            Con.Open()

            Cmd = Helper.GetCommand
            Cmd.Connection = Con
            Cmd1 = Helper.GetCommand
            Cmd1.Connection = Con

            ' An empty string written by a previous run is not null, so products with no links are
            ' not picked up again.
            Cmd.CommandText = "Select ProductCode from UniversalProducts where Drugs is null order by ProductCode"
            Adp = Helper.GetDataAdapter()
            Adp.SelectCommand = Cmd
            Adp.Fill(Ds)

            Dim dr As DataRow, Drugs, DrugsWithStrength As String
            For Each dr In Ds.Tables(0).Rows
                Drugs = ""
                DrugsWithStrength = ""
                Cmd.CommandText = "Select DrugCode,DrugStrength from DrugProductLink where ProductCode=" + CStr(dr(0)) + " order by DrugCode"
                RDr = Cmd.ExecuteReader
                While RDr.Read
                    Drugs += Right("00000" + RDr(0).ToString, 5)
                    DrugsWithStrength &= RDr(1)
                End While
                RDr.Close()
                Cmd1.CommandText = "Update UniversalProducts set Drugs='" + Drugs.Replace("'", "''") + "',DrugsWithStrength='" + DrugsWithStrength.Replace("'", "''") + "' where ProductCode=" + CStr(dr(0))
                Cmd1.ExecuteNonQuery()

            Next

            divMsg.InnerText = "Updated Successfully"
        Catch ex As Exception
            divMsg.InnerText = ex.Message
        Finally
            If Con IsNot Nothing Then
                Con.Close()
            End If
        End Try

    End Sub

End Class
