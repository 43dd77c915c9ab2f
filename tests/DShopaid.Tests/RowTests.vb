Imports Fennoren
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql

' A Data4Sql row class over Fennoren.GenericWrapper, on the shop database.
Public Class RowTests

    ' The wrapper updates a column by expression ("<operator>|<value>" queued under
    ' "@param_<Column>"); no row class queues one itself, a subclass reaches it.
    Private Class ExpressedArea
        Inherits Area
        ''' <summary>
        ''' The ExpressedArea constructor passes the condition and connection to Area's loading
        ''' constructor. The subclass therefore starts from the stored row, just as New Area(cond,
        ''' con) does, and only adds Express on top.
        ''' </summary>
        Public Sub New(condition As String, con As IDbConnection)
            MyBase.New(condition, con)
        End Sub
        Public Sub Express(column As String, op As String, value As Object)
            DirtyFields(column) = column
            ' The & operator turns the value into text, so an Integer 5 becomes "5" in the queued
            ' string.
            ExpressionParams("@param_" & column) = op & "|" & value
        End Sub
    End Class

    ''' <summary>
    ''' One row goes through insert, load, plain update, expression update and delete. Each check
    ''' reads through a fresh Area on the same condition, so the asserts see what the table holds
    ''' rather than fields left on an object.
    ''' </summary>
    <Fact>
    Public Sub AreaIsInsertedLoadedUpdatedAndDeleted()
        Dim code = ShopDb.NewCode()
        ' NewCode's value goes into the condition unquoted, so Areacode is compared as a number.
        Dim cond = "Areacode = " & code
        Using con = ShopDb.Open()
            Try
                ' The time has whole seconds and no fraction, so the Equal after the round trip
                ' does not depend on how finely the column keeps fractions.
                Dim created As New DateTime(2024, 5, 6, 7, 8, 9)
                ' An Area built from a connection alone has no stored row behind it, so its Update
                ' inserts and reports one row affected.
                Dim a As New Area(con)
                a.Areacode = code
                a.Description = "North Zone"
                a.isActive = True
                a.CreationDate = created
                a.LastBillAckNumber = 10
                Assert.Equal(1, a.Update())

                Dim read As New Area(cond, con)
                Assert.Equal("North Zone", read.Description)
                Assert.True(read.isActive)
                Assert.Equal(created, read.CreationDate)
                Assert.Equal(10, read.LastBillAckNumber)

                ' Update on a loaded Area also reports 1, changing the existing row instead of
                ' adding a second one; the ExpressedArea load below confirms both new values
                ' landed.
                read.Description = "North Zone 2"
                read.StateCode = 7
                Assert.Equal(1, read.Update())
                Dim expressed As New ExpressedArea(cond, con)
                Assert.Equal("North Zone 2", expressed.Description)
                Assert.Equal(7, expressed.StateCode)
                expressed.Express("LastBillAckNumber", "+", 5)
                ' CityCode was never set, yet 3 is expected after adding 3. That holds only if the
                ' column counts as 0 when the expression is applied.
                expressed.Express("CityCode", "+", 3)
                Assert.Equal(1, expressed.Update())
                Dim again As New Area(cond, con)
                Assert.Equal(15, again.LastBillAckNumber)
                Assert.Equal(3, again.CityCode)
                ' Description keeps the earlier plain change, so the expression update leaves
                ' columns it was not given alone.
                Assert.Equal("North Zone 2", again.Description)

                Assert.Equal(1, again.Delete())
                ' Once no row matches, the condition constructor throws AreaNotFoundException
                ' instead of returning an empty object.
                Assert.Throws(Of AreaNotFoundException)(Function() New Area(cond, con))
            Finally
                ' The Finally clause removes the row even when an assert fails partway through;
                ' after a successful Delete it affects no row.
                ShopDb.Run(con, "DELETE FROM Area WHERE Areacode = @p0", code)
            End Try
        End Using
    End Sub

    ' A locked load holds the row for its transaction: another transaction cannot lock it
    ' until the first ends, and a rolled back change is gone.
    <Fact>
    Public Sub LockedLoadHoldsTheRowUntilTheTransactionEnds()
        Dim code = ShopDb.NewCode()
        Dim cond = "Areacode = " & code
        Using con = ShopDb.Open(), other = ShopDb.Open()
            Try
                Dim a As New Area(con)
                a.Areacode = code
                a.LastBillAckNumber = 1
                ' This Update runs outside any transaction, so the row is committed before the
                ' locked load begins.
                a.Update()

                Using tran = con.BeginTransaction()
                    ' The fourth argument True asks for a locked load inside tran. Passing Nothing
                    ' for the transaction with True is refused with TransactionNullException, as
                    ' the wrapper test further down shows.
                    Dim locked As New Area(cond, con, tran, True)
                    ' A second connection, in a transaction of its own, asks for the same row WITH
                    ' (UPDLOCK). While the first transaction holds the row this request waits, and
                    ' the one-second CommandTimeout turns that wait into a SqlException instead of
                    ' a hang.
                    Using probe As New SqlCommand("SELECT Areacode FROM Area WITH (UPDLOCK) WHERE " & cond, other, other.BeginTransaction())
                        probe.CommandTimeout = 1
                        Assert.Throws(Of SqlException)(Function() probe.ExecuteScalar())
                    End Using
                    ' The second connection is closed before the row is changed, so its
                    ' transaction no longer stands beside the locked one.
                    other.Close()
                    locked.LastBillAckNumber = 2
                    Assert.Equal(1, locked.Update())
                    tran.Rollback()
                End Using
                ' A load outside the rolled-back transaction reads 1, so the 2 written under the
                ' lock went away with the rollback.
                Assert.Equal(1, New Area(cond, con).LastBillAckNumber)
            Finally
                ShopDb.Run(con, "DELETE FROM Area WHERE Areacode = @p0", code)
            End Try
        End Using
    End Sub

    ' A customer loaded with a lock, as the customer import loads it, holds the row for its
    ' transaction like any other row class.
    <Fact>
    Public Sub LockedCustomerLoadHoldsTheRowUntilTheTransactionEnds()
        Dim code = ShopDb.NewCode()
        Dim cond = "Customercode = " & code
        Using con = ShopDb.Open(), other = ShopDb.Open()
            Try
                ShopDb.Run(con, "INSERT INTO Customers (Customercode, Customername) VALUES (@p0, @p1)", code, "Lock Test")
                Using tran = con.BeginTransaction()
                    Dim locked As New Customer(cond, con, tran, True)
                    ' The locked load also fills the row's values, not only the lock.
                    Assert.Equal("Lock Test", locked.Customername)
                    Using probe As New SqlCommand("SELECT Customercode FROM Customers WITH (UPDLOCK) WHERE " & cond, other, other.BeginTransaction())
                        probe.CommandTimeout = 1
                        Assert.Throws(Of SqlException)(Function() probe.ExecuteScalar())
                    End Using
                    other.Close()
                    tran.Rollback()
                End Using
            Finally
                ShopDb.Run(con, "DELETE FROM Customers WHERE Customercode = @p0", code)
            End Try
        End Using
    End Sub

    ' Each of these row classes, loaded with a lock, holds its row for its transaction too.
    <Fact>
    Public Sub LockedLoadsOfOtherRowClassesHoldTheRowUntilTheTransactionEnds()
        Dim code = ShopDb.NewCode()
        ' Each entry holds a table, its key column, the tail appended to "INSERT INTO <table> "
        ' with @p0 bound to the code, and a loader. Every loader calls that class's four-argument
        ' constructor with lock True.
        Dim rows As (Table As String, Key As String, Insert As String, Load As Func(Of String, SqlConnection, SqlTransaction, Object))() = {
            ("CustomerInsurancePlanlink", "CustomerCode", "(CustomerCode, Plancode, PolicyNo) VALUES (@p0, 1, 'P1')", Function(c, con, t) New CustomerInsurancePlanlink(c, con, t, True)),
            ("CustomerPreferredStylists", "CustomerCode", "(CustomerCode) VALUES (@p0)", Function(c, con, t) New CustomerPreferredStylist(c, con, t, True)),
            ("StylistSkillSetServiceLink", "ID", "(ID) VALUES (@p0)", Function(c, con, t) New StylistSkillSetServiceLink(c, con, t, True)),
            ("BeatMaster", "BeatCode", "(BeatCode) VALUES (@p0)", Function(c, con, t) New BeatMaster(c, con, t, True)),
            ("DeliveryAddress", "Customercode", "(Customercode) VALUES (@p0)", Function(c, con, t) New Deliveryaddress(c, con, t, True)),
            ("FACostAllocationTrans", "CostAllocationId", "(CostAllocationId) VALUES (@p0)", Function(c, con, t) New FACostAllocationTrans(c, con, t, True)),
            ("KitchenMaster", "Kitchencode", "(Kitchencode) VALUES (@p0)", Function(c, con, t) New KitchenMaster(c, con, t, True)),
            ("Products", "ProductCode", "(ProductCode, ProductName, isActive) VALUES (@p0, 'Crocin 500', 1)", Function(c, con, t) New Product(c, con, t, True))}
        Using con = ShopDb.Open()
            For Each r In rows
                Dim cond = r.Key & " = " & code
                Try
                    ShopDb.Run(con, "INSERT INTO " & r.Table & " " & r.Insert, code)
                    ' A fresh second connection is opened for each table, so every probe starts
                    ' with no transaction of its own.
                    Using tran = con.BeginTransaction(), other = ShopDb.Open()
                        r.Load(cond, con, tran)
                        Using probe As New SqlCommand("SELECT " & r.Key & " FROM " & r.Table & " WITH (UPDLOCK) WHERE " & cond, other, other.BeginTransaction())
                            probe.CommandTimeout = 1
                            ' Record.Exception returns the thrown exception or Nothing, and TypeOf
                            ' Nothing Is SqlException is False. A row that is not held therefore
                            ' fails with the table's name in the message.
                            Assert.True(TypeOf Record.Exception(Function() probe.ExecuteScalar()) Is SqlException, r.Table & " row is not held")
                        End Using
                        other.Close()
                        tran.Rollback()
                    End Using
                Finally
                    ' The cleanup runs per table inside the loop, so a failing table does not
                    ' leave its row behind for the next.
                    ShopDb.Run(con, "DELETE FROM " & r.Table & " WHERE " & cond)
                End Try
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ConditionMatchingTwoRowsIsAnOverflow()
        ' The "T" prefix makes the abbreviation text, which is why it is quoted in the condition
        ' below.
        Dim abbreviation = "T" & ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                For i = 1 To 2
                    Dim a As New Area(con)
                    a.Areacode = ShopDb.NewCode()
                    a.Abbreviation = abbreviation
                    a.Update()
                Next
                ' Two rows with different Areacodes share the abbreviation. The condition
                ' constructor accepts exactly one match, so it throws AreaOverflowException here
                ' and AreaNotFoundException when nothing matches.
                Assert.Throws(Of AreaOverflowException)(Function() New Area("Abbreviation = '" & abbreviation & "'", con))
            Finally
                ShopDb.Run(con, "DELETE FROM Area WHERE Abbreviation = @p0", abbreviation)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub WrapperRefusesClosedConnectionBlankConditionAndLockWithoutTransaction()
        Using con = ShopDb.Open()
            ' The blank condition and the lock without a transaction are tried while the
            ' connection is still open, so those exceptions come from the arguments and not from a
            ' closed connection.
            Assert.Throws(Of ConditionNullException)(Function() New Area("", con))
            Assert.Throws(Of TransactionNullException)(Function() New Area("Areacode = 1", con, Nothing, True))
            con.Close()
            ' After Close, both the loading constructor and the connection-only constructor refuse
            ' the connection.
            Assert.Throws(Of DBConnectionClosedException)(Function() New Area("Areacode = 1", con))
            Assert.Throws(Of DBConnectionClosedException)(Function() New Area(con))
        End Using
    End Sub

    ' SetProperties takes a key with spaces ("Tax code"), as GetProperties does, for the column.
    <Fact>
    Public Sub TaxIsSavedFromPropertiesWhoseKeysHaveSpaces()
        Dim code = ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                Dim t As New Tax(con)
                ' The keys "Tax code" and "Local sales tax" carry spaces, yet they land in Taxcode
                ' and Localsalestax. The 5.0 is read back as 5.0.
                t.SetProperties(New Hashtable From {{"Tax code", code}, {"Description", "VAT 5"}, {"Local sales tax", 5.0}})
                Assert.Equal(1, t.Update())
                Dim read As New Tax("Taxcode = " & code, con)
                Assert.Equal("VAT 5", read.Description)
                Assert.Equal(5.0, read.Localsalestax)
            Finally
                ShopDb.Run(con, "DELETE FROM Tax WHERE Taxcode = @p0", code)
            End Try
        End Using
    End Sub

    ' A value set through SetProperties, as the import sets a packing's, reads back through its
    ' property before the save.
    <Fact>
    Public Sub PackingSetThroughPropertiesReadsBackAndIsSaved()
        Dim code = ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                Dim p As New Packing(con)
                p.SetProperties(New Hashtable From {{"PackingCode", code}, {"PackingName", "Strip of 10"}})
                ' PackingName reads back before Update, so SetProperties sets the property itself
                ' and not only what is saved.
                Assert.Equal("Strip of 10", p.PackingName)
                Assert.Equal(1, p.Update())
                Assert.Equal("Strip of 10", New Packing("PackingCode = " & code, con).PackingName)
            Finally
                ShopDb.Run(con, "DELETE FROM Packing WHERE PackingCode = @p0", code)
            End Try
        End Using
    End Sub

    ' Menutype is text: the menus of db/dshopaid-dialogs.sql are of type 'Master'.
    <Fact>
    Public Sub MenuWithATextMenutypeIsLoadedAndSaved()
        Dim id = ShopDb.NewCode()
        Dim cond = "MenuID = " & id
        Using con = ShopDb.Open()
            Try
                ' The row is inserted with plain SQL, so the load below meets a Menutype written
                ' outside the row class.
                ShopDb.Run(con, "INSERT INTO MenuPermission4Roles (MenuID, Caption, ModuleId, Menutype) VALUES (@p0, @p1, 0, 'Master')", id, "Menu " & id)
                Dim m As New MenuPermission4Roles(cond, con)
                Assert.Equal("Master", m.Menutype)
                m.Menutype = "Report"
                Assert.Equal(1, m.Update())
                Assert.Equal("Report", New MenuPermission4Roles(cond, con).Menutype)
            Finally
                ShopDb.Run(con, "DELETE FROM MenuPermission4Roles WHERE MenuID = @p0", id)
            End Try
        End Using
    End Sub

    ' A product's valid free schemes as XML: a discount of type 0 is an amount, any other type a
    ' percentage, each giving the scheme's discount value.
    <Fact>
    Public Sub FreeSchemesXmlGivesTheDiscountValues()
        Dim pc = ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                ' pc serves as both scheme code and product code; the second scheme takes pc + 1
                ' for the same product.
                ShopDb.Run(con, "INSERT INTO FreeSchemes (Schemecode, Description, Productcode, Orderquantity, Freequantity, Discounttype, Discountvalue, IsValid) VALUES (@p0, 'Ten plus one', @p1, 10, 1, 0, 5, 1)", pc, pc)
                ShopDb.Run(con, "INSERT INTO FreeSchemes (Schemecode, Description, Productcode, Orderquantity, Freequantity, Discounttype, Discountvalue, IsValid) VALUES (@p0, 'Twenty plus three', @p1, 20, 3, 1, 12, 1)", pc + 1, pc)
                Dim xml As New Xml.XmlDocument()
                xml.LoadXml(FreeScheme.GetFreeSchemeXML(pc, con))
                Dim schemes = xml.DocumentElement.ChildNodes
                Assert.Equal(2, schemes.Count)
                ' Discounttype 0 with value 5 comes out as DiscountAmount "5". Type 1 with value
                ' 12 comes out as DiscountPercentage "12", and FreeProduct carries the scheme's
                ' Description.
                Assert.Equal("5", schemes(0).Attributes("DiscountAmount").Value)
                Assert.Equal("12", schemes(1).Attributes("DiscountPercentage").Value)
                Assert.Equal("Twenty plus three", schemes(1).Attributes("FreeProduct").Value)
            Finally
                ' Deleting by Productcode removes both schemes at once.
                ShopDb.Run(con, "DELETE FROM FreeSchemes WHERE Productcode = @p0", pc)
            End Try
        End Using
    End Sub

    ' A free scheme with no discount type or value is given as an amount of 0.
    <Fact>
    Public Sub FreeSchemesXmlTakesASchemeWithoutDiscount()
        Dim pc = ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                ' Discounttype and Discountvalue are left out of the insert, so they keep whatever
                ' the table gives them.
                ShopDb.Run(con, "INSERT INTO FreeSchemes (Schemecode, Description, Productcode, Orderquantity, Freequantity, IsValid) VALUES (@p0, 'Ten plus two', @p1, 10, 2, 1)", pc, pc)
                Dim xml As New Xml.XmlDocument()
                xml.LoadXml(FreeScheme.GetFreeSchemeXML(pc, con))
                ' Such a scheme still appears, as a DiscountAmount of "0", while FreeQuantity "2"
                ' comes from Freequantity.
                Assert.Equal("0", xml.DocumentElement.FirstChild.Attributes("DiscountAmount").Value)
                Assert.Equal("2", xml.DocumentElement.FirstChild.Attributes("FreeQuantity").Value)
            Finally
                ShopDb.Run(con, "DELETE FROM FreeSchemes WHERE Productcode = @p0", pc)
            End Try
        End Using
    End Sub

End Class
