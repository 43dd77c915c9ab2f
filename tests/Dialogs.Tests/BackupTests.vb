Imports System.IO

' BackupDB backs the shop database up into the backup folder, with its audit log (BackupAuditLog);
' the database care calls: a new database from the template (detach, copy, attach), its size
' (sp_helpdb) and shrinking it (dsp_ShrinkDb).
<Collection("Shop")>
Public Class BackupTests

    <Fact>
    Public Sub BackupDBWritesTheShopDatabaseAndItsAuditLogToTheBackupFolder()
        Shop.SignIn()
        ' The folder is unique to this run under the temp path, and it is deleted with its
        ' contents in the Finally.
        Dim folder = Path.Combine(Path.GetTempPath(), "shopbackup" & Shop.NewCode())
        Directory.CreateDirectory(folder)
        Dim audit = "DShopaid_AuditLog"
        ' madeAudit is True only when no DShopaid_AuditLog schema exists. In that case the test
        ' creates it and drops it afterwards; an existing one is left alone.
        Dim madeAudit = Convert.ToInt64(Shop.Scalar("SELECT COUNT(*) FROM information_schema.SCHEMATA WHERE SCHEMA_NAME = @p0", audit)) = 0
        If madeAudit Then Shop.Exec("CREATE DATABASE " & audit)
        Try
            Dim day = Shop.OnUi(Function()
                                    Dim f As New BackupDB With {.Backuppath = folder}
                                    f.ShowDialog()
                                    ' BackupAuditLog is called after the dialog with the same
                                    ' folder, the machine name, and the user connection with a
                                    ' fresh command.
                                    Util.BackupAuditLog(folder, "", Environment.MachineName, Util.UserCon, Util.UserCon.CreateCommand())
                                    ' The date comes from Util.GetDate, which is the date the file
                                    ' names are expected to carry. It is formatted below as day,
                                    ' month and two-digit year.
                                    Return Util.GetDate()
                                End Function, 120)
            Dim file = Path.Combine(folder, "DShopaidon" & day.ToString("ddMMyy") & ".bak")
            Assert.True(IO.File.Exists(file), String.Join(" | ", Shop.Messages()) & " " & String.Join(", ", Directory.GetFiles(folder)))
            ' The .bak file is read as text and must hold the products table's CREATE TABLE
            ' statement.
            Assert.Contains("CREATE TABLE `products`", IO.File.ReadAllText(file))
            ' The audit log file's name has no extension.
            Assert.True(IO.File.Exists(Path.Combine(folder, "DSHOPAID_AuditlogOn" & day.ToString("ddMMyy"))))
            Assert.Empty(Shop.Messages())
        Finally
            If madeAudit Then Shop.Exec("DROP DATABASE " & audit)
            Directory.Delete(folder, True)
        End Try
    End Sub

    ' A folder with fewer backups than are to be kept keeps them all, and the clean-up succeeds.
    <Fact>
    Public Sub FewerBackupsThanKeptAreAllKept()
        Shop.SignIn()
        Dim folder = Path.Combine(Path.GetTempPath(), "shopbackup" & Shop.NewCode())
        Directory.CreateDirectory(folder)
        Try
            File.WriteAllText(Path.Combine(folder, "a.bak"), "a")
            File.WriteAllText(Path.Combine(folder, "b.bak"), "b")
            ' Two .bak files are written first. The clean-up must return True and leave both files
            ' in place.
            Assert.True(Shop.OnUi(Function() Util.DeleteBakFilesOnGivenDirectory(folder)))
            Assert.Equal(2, Directory.GetFiles(folder, "*.bak").Length)
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub NewShopDatabaseIsMadeFromTheTemplateSizedAndShrunk()
        Shop.SignIn()
        Dim name = "Shop" & Shop.NewCode()
        ' Counts the tables that information_schema lists for a given schema.
        Dim tables = Function(db As String) Convert.ToInt64(Shop.Scalar("SELECT COUNT(*) FROM information_schema.TABLES WHERE TABLE_SCHEMA = @p0", db))
        Try
            Dim made = Shop.OnUi(Function() Util.CreateNewDbwithTemplate(name, Util.UserCon), 120)
            Assert.True(made, String.Join(" | ", Shop.Messages()))
            Assert.True(tables(name) > 400)
            ' The new database must have more than 400 tables, and exactly as many as the
            ' template.
            Assert.Equal(tables("DShopaidTemplate"), tables(name))
            Dim sizeGb = Shop.OnUi(Function() Util.GetDataBaseSize())
            ' Util.GetDataBaseSize must return a value between 0.0001 and 1.0.
            Assert.InRange(sizeGb, 0.0001, 1.0)
            Shop.OnUi(Sub()
                          Dim p As New Fennoren.MyParameterCollection
                          p.Add(New Fennoren.MyParameter("@Db", name))
                          Util.GetDataSet4SP("dsp_ShrinkDb", p, Util.UserCon)
                      End Sub)
            Assert.Empty(Shop.Messages())
        Finally
            ' IF EXISTS lets the clean-up run even when the database was never made.
            Shop.Exec("DROP DATABASE IF EXISTS " & name)
        End Try
    End Sub
End Class
