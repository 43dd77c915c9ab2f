Imports Fennoren.PNet
Imports Fennoren.PNet.Data4Sql
Imports Xunit

' A PNet row class writes, finds, changes and removes its row.
Public Class RowTests

    <Fact>
    Public Sub MemberIsInsertedReadUpdatedAndDeleted()
        Dim code = PNetDb.NewCode("W")
        Using con = PNetDb.Open()
            Try
                Dim created As New DateTime(2024, 5, 6, 7, 8, 9)
                Dim m As New PNetMember(con)
                m.UserCode = code
                m.UserName = "Test Wholesale"
                m.CityCode = 11
                m.CustomerType = "2"
                m.CreationDate = created
                m.LastOrderNumber = 4
                Assert.Equal(1, m.Update())

                Dim cond = "UserCode='" & code & "'"
                Dim read As New PNetMember(cond, con)
                Assert.Equal("Test Wholesale", read.UserName)
                Assert.Equal(11, read.CityCode)
                Assert.Equal(created, read.CreationDate)
                Assert.Equal(4, read.LastOrderNumber)

                read.LastOrderNumber = 5
                read.Email = "orders@example.test"
                Assert.Equal(1, read.Update())
                Dim again As New PNetMember(cond, con)
                Assert.Equal(5, again.LastOrderNumber)
                Assert.Equal("orders@example.test", again.Email)
                Assert.Equal("Test Wholesale", again.UserName)

                Assert.Equal(1, again.Delete())
                Assert.Throws(Of PNetMemberNotFoundException)(Function() New PNetMember(cond, con))
            Finally
                PNetDb.Remove(con, "PNetMembers", "UserCode", code)
            End Try
        End Using
    End Sub

    ' SetProperties takes a key with spaces ("Area Name"), as GetProperties does; the value reads
    ' back through its property and is saved to its column.
    <Fact>
    Public Sub AreaSetThroughPropertiesReadsBackAndIsSaved()
        Dim code = PNetDb.NewNumber()
        Using con = PNetDb.Open()
            Try
                Dim a As New PNetArea(con)
                a.SetProperties(New Hashtable From {{"Area Code", code}, {"Area Name", "Old Town"}})
                Assert.Equal("Old Town", a.AreaName)
                Assert.Equal(1, a.Update())
                Assert.Equal("Old Town", New PNetArea("AreaCode = " & code, con).AreaName)
            Finally
                PNetDb.Remove(con, "PNetArea", "AreaCode", code)
            End Try
        End Using
    End Sub

End Class
