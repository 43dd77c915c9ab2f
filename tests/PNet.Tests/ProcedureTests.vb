Imports System.Linq
Imports Fennoren.PNet.Data4Sql
Imports Xunit

' Lists that 010 takes from procedures of db/pnet.sql.
Public Class ProcedureTests

    ' Equivalents share the product's drugs; Type 1 asks for the same strengths too.
    <Fact>
    Public Sub EquivalentProductsShareTheDrugs()
        Dim drugs = PNetDb.NewCode("")
        Dim codes As New List(Of Integer)
        Using con = PNetDb.Open()
            Try
                For Each row In {Tuple.Create("Para 500", "500mg"), Tuple.Create("Calpol 500", "500mg"),
                                 Tuple.Create("Para 650", "650mg"), Tuple.Create("Other drug", "500mg")}
                    Dim up As New UniversalProduct(con)
                    Dim code = PNetDb.NewNumber()
                    codes.Add(code)
                    up.ProductCode = code
                    up.ProductName = row.Item1
                    up.SetProperties(New Hashtable From {
                        {"Drugs", If(row.Item1 = "Other drug", drugs & "X", drugs)},
                        {"DrugsWithStrength", row.Item2}})
                    up.Update()
                Next
                Dim finder As New UniversalProduct(con)

                Dim sameStrength = finder.GetEquivalentProducts(codes(0), 1).Tables(0)
                Assert.Equal({codes(1)}, RowCodes(sameStrength))

                Dim anyStrength = finder.GetEquivalentProducts(codes(0), 2).Tables(0)
                Assert.Equal({codes(1), codes(2)}.OrderBy(Function(c) c), RowCodes(anyStrength).OrderBy(Function(c) c))
                Assert.Contains("Para 650", anyStrength.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("ProductName"))))
            Finally
                For Each code In codes
                    PNetDb.Remove(con, "UniversalProducts", "ProductCode", code)
                Next
            End Try
        End Using
    End Sub

    ' A wholesaler sees its waiting executives apart from the ones it has approved.
    <Fact>
    Public Sub PendingAndApprovedExecutivesAreListedApart()
        Dim wholesaler = PNetDb.NewCode("W")
        Dim waiting = PNetDb.NewNumber()
        Dim approved = waiting + 1
        Using con = PNetDb.Open()
            Try
                For Each id In {waiting, approved}
                    Dim er As New ExecutiveRegister(con)
                    er.ExecutiveID = id
                    er.Name = "Executive " & id
                    er.UserID = "e" & id & "@" & wholesaler
                    er.IsActive = 0
                    er.Update()
                    Dim link As New ExecutiveDistributorLink(con)
                    link.ExecutiveID = id
                    link.DistributorCode = wholesaler
                    link.RequestedOn = Date.Now
                    link.IsApproved = (id = approved)
                    link.Update()
                Next

                Dim pending = ExecutiveDistributorLink.GetExecutives(con, wholesaler).Tables(0)
                Assert.Equal({waiting}, pending.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("ExecutiveID"))))
                Assert.Equal("Executive " & waiting, CStr(pending.Rows(0)("Name")))

                Dim accepted = ExecutiveDistributorLink.GetApprovedExecutives(con, wholesaler).Tables(0)
                Assert.Equal({approved}, accepted.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("ExecutiveID"))))
            Finally
                PNetDb.Remove(con, "ExecutiveDistributorLink", "DistributorCode", wholesaler)
                PNetDb.Remove(con, "ExecutiveRegister", "ExecutiveID", waiting)
                PNetDb.Remove(con, "ExecutiveRegister", "ExecutiveID", approved)
            End Try
        End Using
    End Sub

    Private Shared Function RowCodes(t As DataTable) As IEnumerable(Of Integer)
        Return t.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("ProductCode"))).ToList()
    End Function

End Class
