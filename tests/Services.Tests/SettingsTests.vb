Imports Fennoren.DShopaid.Data4Sql
Imports Util = Fennoren.Win.DShopaid.Helper.Util

' Settings, menus and report definitions (024 Util.GetOptionParameter; 025 OptionGroup, Role,
' ReportAction, MasterForm, NumberSeries4Terminal).
<Collection("Shop")>
Public Class SettingsTests
    Public Sub New()
        Shop.Start()
    End Sub

    ' An option reads as stored; a list option by its entry (Yes/No as 1/0, else the label or,
    ' asked for, the id); an unknown key as "".
    <Fact>
    Public Sub OptionsReadByTheirKind()
        Dim k = "T" & ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                ShopDb.Run(con, "INSERT INTO Optionparameter (Optiongroupid, Parameterid, Parameterkey, Parametertype, Parametertext, Defaultvalue, Parametervalue, IsRoleSpecific, ClientSpecific) VALUES " &
                           "(1, 1, @p0, 1, NULL, '7', '42', 0, 0), (1, 2, @p1, 2, 'Yes-1;No-2', '1', '2', 0, 0), (1, 3, @p2, 2, 'Red-5;Blue-6', '5', '6', 0, 0)",
                           k & "a", k & "b", k & "c")
                Assert.Equal("42", Util.GetOptionParameter(1, k & "a"))
                Assert.Equal("0", Util.GetOptionParameter(1, k & "b"))
                Assert.Equal("Blue", Util.GetOptionParameter(1, k & "c"))
                Assert.Equal("6", Util.GetOptionParameter(1, k & "c", True))
                Assert.Equal("", Util.GetOptionParameter(1, k & "missing"))
            Finally
                ShopDb.Run(con, "DELETE FROM Optionparameter WHERE Parameterkey LIKE @p0", k & "%")
            End Try
        End Using
    End Sub

    ' An option read on the caller's own connection leaves that connection open for its next
    ' command.
    <Fact>
    Public Sub OptionReadOnTheCallersConnectionLeavesItOpen()
        Dim k = "T" & ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                ShopDb.Run(con, "INSERT INTO Optionparameter (Optiongroupid, Parameterid, Parameterkey, Parametertype, Defaultvalue, Parametervalue, IsRoleSpecific, ClientSpecific) VALUES (3, 1, @p0, 1, '0', '1', 0, 0)", k)
                Assert.Equal("1", Util.GetOptionParameter1(3, k, False, Nothing, con, Nothing))
                Assert.Equal(ConnectionState.Open, con.State)
            Finally
                ShopDb.Run(con, "DELETE FROM Optionparameter WHERE Parameterkey = @p0", k)
            End Try
        End Using
    End Sub

    ' Option groups list those of the main module; a group's options come as an XML island.
    <Fact>
    Public Sub OptionGroupListsItsOptions()
        Dim g = 900000 + ShopDb.NewCode() Mod 90000, name = "Group" & g
        Using con = ShopDb.Open()
            Try
                ShopDb.Run(con, "INSERT INTO Optiongroup (OptionGroupID, OptionGroupDescription, ModuleId) VALUES (@p0, @p1, 0)", g, name)
                ShopDb.Run(con, "INSERT INTO Optionparameter (Optiongroupid, Parameterid, Parameterkey, Parameterdescription, Parametertype, Parametervalue, IsRoleSpecific, ClientSpecific) VALUES (@p0, 1, @p1, 'Round bills', 1, '1', 0, 0)", g, name & "-round")
                Dim groups = OptionGroup.GetAllOptionGroups(con)
                Assert.Single(groups.Select("Optiongroupid = " & g))
                Assert.True(OptionGroup.GetLastGroupid(con) >= g)
                Dim xml As New Xml.XmlDocument()
                xml.LoadXml(New OptionGroup("OptionGroupDescription = '" & name & "'", con).OptionParameterXMLIsland(0))
                Dim opt = CType(xml.SelectSingleNode("//OptionParameter"), Xml.XmlElement)
                Assert.Equal(name & "-round", opt.GetAttribute("Parameterkey"))
                Assert.Equal("1", opt.GetAttribute("Parametervalue"))
            Finally
                ShopDb.Run(con, "DELETE FROM Optionparameter WHERE Optiongroupid = @p0", g)
                ShopDb.Run(con, "DELETE FROM Optiongroup WHERE OptionGroupID = @p0", g)
            End Try
        End Using
    End Sub

    ' A menu is open to a user whose role lists it among its permissions.
    <Fact>
    Public Sub MenuIsValidForTheRolesPermissions()
        Dim r = ShopDb.NewCode(), user = "u" & r
        Using con = ShopDb.Open()
            Try
                ShopDb.Run(con, "INSERT INTO Roles (RoleID, Rolename, Grouppermissions) VALUES (@p0, 'Cashier', '12,105,7')", r)
                ShopDb.Run(con, "INSERT INTO Users (Username, RoleId) VALUES (@p0, @p1)", user, r)
                Assert.True(Role.IsMenuValid(105, user, con))
                Assert.True(Role.IsMenuValid(7, user, con))
                Assert.False(Role.IsMenuValid(10, user, con))
                Assert.False(Role.IsMenuValid(105, "nobody" & r, con))
            Finally
                ShopDb.Run(con, "DELETE FROM Users WHERE Username = @p0", user)
                ShopDb.Run(con, "DELETE FROM Roles WHERE RoleID = @p0", r)
            End Try
        End Using
    End Sub

    ' A report's procedure is known to exist, with its parameter count; an unknown one is not.
    <Fact>
    Public Sub ReportProcedureIsFoundWithItsParameters()
        Using con = ShopDb.Open()
            Assert.Equal(1, ReportAction.IsProcedureExists("dsp_BillCopies", con))
            Assert.Equal(4, ReportAction.GetProcedureParameterCount("dsp_BillCopies", con))
            Assert.Equal(0, ReportAction.IsProcedureExists("dsp_NoSuchReport", con))
            Assert.Equal(-1, ReportAction.GetProcedureParameterCount("dsp_NoSuchReport", con))
        End Using
    End Sub

    ' The master forms and a form's fields in their order (the definitions import/export uses).
    <Fact>
    Public Sub MasterFormListsItsFields()
        Using con = ShopDb.Open()
            Assert.Single(MasterForm.GetAllMasterForms(con).Select("FormName = 'Manufacturer'"))
            Dim fields = New MasterForm("FormName = 'Manufacturer'", con).GetMasterSettings()
            Assert.Equal("Manufacturercode", fields.Rows(0)("FieldName"))
            Assert.Equal("Manufacturername", fields.Rows(1)("FieldName"))
        End Using
    End Sub

    ' A form read inside a transaction lists its fields inside it too.
    <Fact>
    Public Sub MasterFormListsItsFieldsInsideATransaction()
        Using con = ShopDb.Open()
            Using tr = con.BeginTransaction()
                Dim fields = New MasterForm("FormName = 'Manufacturer'", con, tr).GetMasterSettings()
                Assert.Equal("Manufacturercode", fields.Rows(0)("FieldName"))
                tr.Commit()
            End Using
        End Using
    End Sub

    ' The last number used by a series, over its terminals.
    <Fact>
    Public Sub NumberSeriesGivesItsLastNumber()
        Dim series = "Z" & (ShopDb.NewCode() Mod 100000)
        Using con = ShopDb.Open()
            Try
                ShopDb.Run(con, "INSERT INTO NumberSeries4Terminal (TerminalNo, SeriesName, LastBillNo) VALUES (1, @p0, 41), (2, @p0, 57)", series)
                Assert.Equal(57L, NumberSeries4Terminal.GetLastCode(con, "SeriesName = '" & series & "'"))
                Using tr = con.BeginTransaction()
                    Assert.Equal(41L, NumberSeries4Terminal.GetLastCode(con, tr, "SeriesName = '" & series & "' and TerminalNo = 1"))
                    tr.Commit()
                End Using
                Assert.Equal(0L, NumberSeries4Terminal.GetLastCode(con, "SeriesName = 'none" & series & "'"))
            Finally
                ShopDb.Run(con, "DELETE FROM NumberSeries4Terminal WHERE SeriesName = @p0", series)
            End Try
        End Using
    End Sub

    ' The last pick-list number is the given location's own; a location without lists has 0.
    <Fact>
    Public Sub LastPickListNumberIsTheLocations()
        Dim loc = ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                ShopDb.Run(con, "INSERT INTO PickListMaster (LocationId, PLNumber) VALUES (@p0, 7), (@p0, 12), (@p1, 40)", loc, loc + 1)
                Assert.Equal("12", Util.GetLastPLNumber(loc, con))
                Assert.Equal("0", Util.GetLastPLNumber(loc + 2, con))
            Finally
                ShopDb.Run(con, "DELETE FROM PickListMaster WHERE LocationId BETWEEN @p0 AND @p1", loc, loc + 1)
            End Try
        End Using
    End Sub

    ' With the operating date in use but none set, the date is the server's day.
    <Fact>
    Public Sub UnsetOperatingDateGivesTheServersDay()
        Using con = ShopDb.Open(), opts = New Shop.Options(con).Set(1, "Use Operating Date", "1").Set(1, "Set Operating Date", Nothing)
            Assert.Equal(CDate(ShopDb.Scalar(con, "SELECT GetDate()")).Date, Util.GetDate())
        End Using
    End Sub

    ' An amount in words: a hundred crore is one hundred, a fraction is read to its hundredths,
    ' and a unit word starts no dash in million style.
    <Fact>
    Public Sub AmountInWordsSpellsTheAmount()
        Using con = ShopDb.Open(), opts = New Shop.Options(con).Set(1, "AmountInWordsFormat", "Lakh And Crore").Set(1, "Descripion", "Rupees").Set(1, "Denomination", "Paise")
            Assert.Equal("Rupees One Hundred Crore Only", Util.AmountInWords("1000000000"))
            Assert.Equal("Rupees Twelve And Fifty Paise Only", Util.AmountInWords("12.505"))
            opts.Set(1, "AmountInWordsFormat", "Million")
            Assert.Equal("Rupees Seven And Five Paise Only", Util.AmountInWords("7.05"))
        End Using
    End Sub
End Class
