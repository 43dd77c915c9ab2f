' Shared helpers on Util that read product and category flags, draw a master item's image with its
' caption laid over it, load the role menu permissions, copy a division into the manufacturers
' table, and keep the RegSettings.Xml registration file. SetRegInfoInXmlFile drives the settings
' file: it first calls ResetRegSettingFile, which may delete the current-directory copy, then adds
' the organisation's block to the file or writes a new file, and finally copies the result to the
' system drive root and the system directory. Most methods catch their own exceptions and return
' False or Nothing, while the permission loader and the manufacturer insert pass errors on to the
' caller.
Option Strict Off
Imports DevExpress.XtraEditors
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic
Imports System.IO
Imports Fennoren.Win.DShopaid.PrintSettings
Imports FarPoint.Win
Imports FarPoint.Excel
Imports System.Windows.Forms
Imports System.Security.Cryptography
Imports System.Text
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Printing
Imports Fennoren.Win.Shopaid
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.IO.Path
Imports System.Net.Mail
Imports DevExpress.XtraBars
Imports System.Data.OleDb
Imports System.Xml
Imports System.Web.Hosting
Imports System.Environment
Imports Fennoren.Win.Shopaid.ShopaidDAL.OdbcHelper
Imports FarPoint.Win.Spread
Imports System.Web.UI

Partial Public Class Util

#Region "Public Variables"
    
#End Region

#Region "Public Functions"
    ''' <summary>
    ''' Returns True only when the active product row has SingleBatchBasedOnRate set. A missing
    ''' product, an inactive product, a zero flag or any error all fall through to the Boolean
    ''' default of False. When Msg_Prompt is True, the user is also told that no new batch can be
    ''' made.
    ''' </summary>
    Public Shared Function IsSingleBatchProductBasedOnRate(ByVal Pcode As Integer, Optional ByVal Msg_Prompt As Boolean = False) As Boolean
        Try
            Dim Ds As New DataSet
            ' isnull turns a NULL flag into 0, so CBool below always gets a number. Pcode is an
            ' Integer, so joining it into the text gives only digits.
            Ds = GetDataSet4Query("Select isnull(SingleBatchBasedOnRate,0) from Products with (nolock) where Productcode =" & Pcode & " and Isactive = 1", Nothing)
            If Ds.Tables(0).Rows.Count > 0 Then
                ' Only the first row is read. Any nonzero value counts as True.
                If CBool(Ds.Tables(0).Rows(0)(0)) Then
                    If Msg_Prompt = True Then
                        XtraMessageBox.Show("Can't create new batch for single batch Products", "SHOPAID.NET", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If
                    Return True
                End If
            End If
        Catch ex As Exception
            ' Errors are shown to the user and not rethrown, so the caller sees False.
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.DetailedMsgWithSource), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Function
    ''' <summary>
    ''' Fetches the master's stored photo through the stored procedure in mode 0 and scales it to Wt
    ''' by Ht. When the row has a position, a name and a colour, the name is drawn onto the scaled
    ''' image at that offset. No result set, no row, a NULL MasterCode or any exception all return
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetBitMap4MasterImage(ByVal MasterId As Integer, ByVal MasterCode As String, ByVal Wt As Integer, ByVal Ht As Integer) As Bitmap
        Dim TextColor As Color
        Dim TColor As New Drawing.SolidBrush(TextColor)
        Try
            Dim Tfont As Font
            Dim Cl As String
            Dim ImageDS As DataSet
            Dim imgbmp, bm As Bitmap
            Dim g As Graphics
            Dim m As System.IO.MemoryStream
            Dim ImageData() As Byte
            Dim ProductCaptionFont As Font
            Dim params As New MyParameterCollection
            params.Add(New MyParameter("@MasterId", MasterId))
            params.Add(New MyParameter("@MasterCode", MasterCode))
            params.Add(New MyParameter("@Mode", 0))
            ImageDS = GetDataSet4SP("Dsp_PosGetMasterImagesAndCaption", params, UserCon, Nothing)
            If ImageDS.Tables.Count > 0 Then
                If ImageDS.Tables(0).Rows.Count > 0 Then
                    If IsDBNull(ImageDS.Tables(0).Rows(0)("MasterCode")) Then
                        Return Nothing
                    Else
                        ImageData = CType((ImageDS.Tables(0).Rows(0)("PhotoImage")), Byte())
                        ' The stream wraps the byte array from the row, and Bitmap decodes the
                        ' picture from it.
                        m = New MemoryStream(ImageData, True)
                        m.Write(ImageData, 0, ImageData.Length)
                        imgbmp = New Bitmap(m)
                        If CBool((Not IsDBNull(ImageDS.Tables(0).Rows(0)("PositionX"))) And (Not IsDBNull(ImageDS.Tables(0).Rows(0)("PositionY"))) And (Not IsDBNull(ImageDS.Tables(0).Rows(0)("Name"))) And (Not IsDBNull(ImageDS.Tables(0).Rows(0)("Color")))) Then
                            Dim ButtonTxt As New FarPoint.Win.Spread.CellType.ButtonCellType
                            bm = New Bitmap(imgbmp, Wt, Ht)
                            g = System.Drawing.Graphics.FromImage(bm)
                            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                            g.TranslateTransform(CType(CDbl(ImageDS.Tables(0).Rows(0)("PositionX")), System.Single), CType(CDbl(ImageDS.Tables(0).Rows(0)("PositionY")), System.Single))
                            If CBool((Not IsDBNull(ImageDS.Tables(0).Rows(0)("RotateAngle")))) Then
                                ' The stored angle is negated before RotateTransform, because GDI+
                                ' turns clockwise for positive angles. For example, a stored 90
                                ' rotates the caption 90 degrees counter-clockwise.
                                g.RotateTransform(CType(CInt(ImageDS.Tables(0).Rows(0)("RotateAngle") * -1), System.Single))
                            Else
                                g.RotateTransform(0)
                            End If
                            Dim tFontConverter As System.ComponentModel.TypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(Font))
                            ' The Font column holds the text form that FontConverter parses, such
                            ' as a family name, a size and a style. A value it can't parse throws,
                            ' and the catch turns that into Nothing.
                            Tfont = CType(tFontConverter.ConvertFromString(ImageDS.Tables(0).Rows(0)("Font").ToString), Font)
                            TColor = New Drawing.SolidBrush(TextColor)
                            Cl = ImageDS.Tables(0).Rows(0)("Color")
                            ' Color is read as an HTML colour string, either a name or a #RRGGBB
                            ' value, and becomes the brush used for the caption.
                            TextColor = System.Drawing.ColorTranslator.FromHtml(Cl)
                            TColor = New System.Drawing.SolidBrush(TextColor)
                            g.DrawString(ImageDS.Tables(0).Rows(0)("Name"), Tfont, TColor, CType(0, System.Single), CType(0, System.Single))
                            ' The transform is reset before the bitmap is returned, so the
                            ' Graphics object no longer carries the offset and rotation.
                            g.ResetTransform()
                            Return bm
                        Else
                            Return New Bitmap(imgbmp, Wt, Ht)
                        End If
                    End If
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Catch exp As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Fills the shared DSMenupermission with every row of menupermission4Roles, so later
    ''' permission checks can read it from memory. Errors are rethrown to the caller.
    ''' </summary>
    Public Shared Sub Getmenupermission4RolesInDataset(ByVal Tempcon As IDbConnection)
        Try
            Dim PM As New MyParameterCollection
            DSMenupermission = GetDataSet4Query("SELECT * FROM menupermission4Roles", Nothing)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Decides from the category alone. It returns True when the active category row has a nonzero
    ''' MaintainSingleQty, and otherwise the Boolean default of False.
    ''' </summary>
    Public Shared Function IsSingleQuantityProduct(ByVal Productcode As Integer, ByVal CategoryCode As String) As Boolean

        Try
            ' An empty category code skips the lookup and returns False.
            If CategoryCode <> "" Then
                Try
                    ' Single quotes are doubled so the code can sit inside the quoted filter. An
                    ' error while loading the category is swallowed, and the result is False.
                    Dim Catmas As New Fennoren.DShopaid.Data4Sql.CategoryMaster("Categorycode='" & CategoryCode.Replace("'", "''") & "' and Isactive=1", UserCon, Nothing, False)
                    If Not Catmas.MaintainSingleQty = 0 Then
                        Return True
                    End If
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Writes the organisation block OrgInfo&lt;CurrOrgNo&gt; with registration, connection,
    ''' terminal and user values, plus three offline-billing options read from the general options.
    ''' Values are stored exactly as passed. ResetRegSettingFile reads them back through Decrypt, so
    ''' callers are expected to pass them in that form. If the block already exists, nothing in it
    ''' is changed. Every error is swallowed.
    ''' </summary>
    Public Shared Sub SetRegInfoInXmlFile(ByVal RegKey As String, ByVal NoOfOrg As String, ByVal OrgIdexPath As String, ByVal Server As String, ByVal Database As String, ByVal Terminal As String, ByVal Location As String, ByVal User As String, ByVal RememberUser As String, ByVal CurrOrgNo As String)
        Dim xmldoc As New XmlDocument
        Try
            ' This must run before Load. If it deletes the file, Load throws
            ' FileNotFoundException, and the catch below rebuilds the file with the new values.
            ResetRegSettingFile(NoOfOrg, Server, Database, CurrOrgNo)
            Try
                xmldoc.Load(Environment.CurrentDirectory & "\RegSettings.Xml")
                Dim StudentNode As XmlNode = xmldoc.SelectSingleNode("/RegSettings/Setting/OrgInfo/OrgInfo" & CurrOrgNo)
                If StudentNode Is Nothing Then
                    Dim XPn As System.Xml.XPath.XPathNavigator = xmldoc.CreateNavigator()
                    XPn = XPn.SelectSingleNode("/RegSettings/Setting/OrgInfo")
                    ' The empty element is appended and saved first. After that, the navigator is
                    ' moved onto it and its children are added.
                    XPn.AppendChildElement("", "OrgInfo" + CurrOrgNo, "", "")
                    xmldoc.Save(Environment.CurrentDirectory & "\RegSettings.Xml")
                    XPn = XPn.SelectSingleNode("/RegSettings/Setting/OrgInfo/OrgInfo" & CurrOrgNo)
                    XPn.AppendChildElement("", "RegKey", "", RegKey)
                    XPn.AppendChildElement("", "NoOfOrg", "", NoOfOrg)
                    Try
                        ' If this append fails, the element is still added, with an empty value,
                        ' so the block keeps the same set of children.
                        XPn.AppendChildElement("", "Org" & CurrOrgNo & "Path", "", OrgIdexPath)
                    Catch ex As Exception
                        XPn.AppendChildElement("", "Org" & CurrOrgNo & "Path", "", "")
                    End Try
                    XPn.AppendChildElement("", "Server", "", Server)
                    XPn.AppendChildElement("", "Database", "", Database)
                    XPn.AppendChildElement("", "Terminal", "", Terminal)
                    XPn.AppendChildElement("", "Location", "", Location)
                    XPn.AppendChildElement("", "User", "", User)
                    XPn.AppendChildElement("", "RememberUser", "", RememberUser)
                    ' Val gives a number. With Option Strict Off it is turned into text for the
                    ' element, so an unset option is stored as 0.
                    XPn.AppendChildElement("", "OfflineBillingEnabled", "", Val(GetOptionParameter(OptionType.General, "OfflineBillingEnabled", False, False, Nothing, Nothing, Nothing)))
                    XPn.AppendChildElement("", "OfflineServerName", "", Convert.ToString(GetOptionParameter(OptionType.General, "OfflineServerName", False, False, Nothing, Nothing, Nothing)))
                    XPn.AppendChildElement("", "OfflineDataBase", "", Convert.ToString(GetOptionParameter(OptionType.General, "OfflineDataBase", False, False, Nothing, Nothing, Nothing)))
                    xmldoc.Save(Environment.CurrentDirectory & "\RegSettings.Xml")
                End If
            Catch fnf2 As FileNotFoundException
                ' This branch runs only when the file does not exist. It writes the whole tree,
                ' RegSettings/Setting/OrgInfo/OrgInfo<CurrOrgNo>, with the same children as the
                ' append path.
                Dim xwriter As New XmlTextWriter(Environment.CurrentDirectory & "\RegSettings.Xml", System.Text.Encoding.UTF8)
                xwriter.WriteStartDocument(True)
                xwriter.Formatting = System.Xml.Formatting.Indented
                xwriter.Indentation = 2
                xwriter.WriteStartElement("RegSettings")
                xwriter.WriteStartElement("Setting")
                xwriter.WriteStartElement("OrgInfo")
                xwriter.WriteStartElement("OrgInfo" & CurrOrgNo)
                xwriter.WriteStartElement("RegKey")
                xwriter.WriteString(RegKey)
                xwriter.WriteEndElement()
                xwriter.WriteStartElement("NoOfOrg")
                xwriter.WriteString(NoOfOrg)
                xwriter.WriteEndElement()
                xwriter.WriteStartElement("Org" & CurrOrgNo & "Path")
                xwriter.WriteString(OrgIdexPath)
                xwriter.WriteEndElement()
                xwriter.WriteStartElement("Server")
                xwriter.WriteString(Server)
                xwriter.WriteEndElement()
                xwriter.WriteStartElement("Database")
                xwriter.WriteString(Database)
                xwriter.WriteEndElement()
                xwriter.WriteStartElement("Terminal")
                xwriter.WriteString(Terminal)
                xwriter.WriteEndElement()
                xwriter.WriteStartElement("Location")
                xwriter.WriteString(Location)
                xwriter.WriteEndElement()
                xwriter.WriteStartElement("User")
                xwriter.WriteString(User)
                xwriter.WriteEndElement()
                xwriter.WriteStartElement("RememberUser")
                xwriter.WriteString(RememberUser)
                xwriter.WriteEndElement()
                xwriter.WriteStartElement("OfflineBillingEnabled")
                xwriter.WriteString(Val(GetOptionParameter(OptionType.General, "OfflineBillingEnabled", False, False, Nothing, Nothing, Nothing)))
                xwriter.WriteEndElement()
                xwriter.WriteStartElement("OfflineServerName")
                xwriter.WriteString(Convert.ToString(GetOptionParameter(OptionType.General, "OfflineServerName", False, False, Nothing, Nothing, Nothing)))
                xwriter.WriteEndElement()
                xwriter.WriteStartElement("OfflineDataBase")
                xwriter.WriteString(Convert.ToString(GetOptionParameter(OptionType.General, "OfflineDataBase", False, False, Nothing, Nothing, Nothing)))
                xwriter.WriteEndElement()

                ' These four calls close OrgInfo<CurrOrgNo>, OrgInfo, Setting and RegSettings,
                ' from the innermost out.
                xwriter.WriteEndElement()
                xwriter.WriteEndElement()
                xwriter.WriteEndElement()
                xwriter.WriteEndElement()
                xwriter.WriteEndDocument()
                xwriter.Close()
            End Try
            Try
                ' Mid(SystemRoot, 1, InStr(SystemRoot, "\")) keeps the text up to the first
                ' backslash. For example, "C:\Windows" gives InStr = 3 and so "C:\", which places
                ' WS_RegSettings.xml at the root of the system drive.
                If System.IO.File.Exists(Mid(System.Environment.GetEnvironmentVariable("SystemRoot"), 1, InStr(System.Environment.GetEnvironmentVariable("SystemRoot"), "\")) + "WS_RegSettings.xml") Then
                    System.IO.File.Delete(Mid(System.Environment.GetEnvironmentVariable("SystemRoot"), 1, InStr(System.Environment.GetEnvironmentVariable("SystemRoot"), "\")) + "WS_RegSettings.xml")
                End If
                ' The old copies are deleted first because the second File.Copy passes no
                ' overwrite flag and would throw if the file were still there.
                If System.IO.File.Exists(System.Environment.SystemDirectory + "\RegSettings.Xml") Then
                    System.IO.File.Delete(System.Environment.SystemDirectory + "\RegSettings.Xml")
                End If
                ' Both copies are made only when the working file exists. Any failure here is
                ' swallowed without undoing what was already copied.
                If System.IO.File.Exists(Environment.CurrentDirectory & "\RegSettings.Xml") Then
                    System.IO.File.Copy(Environment.CurrentDirectory & "\RegSettings.Xml", Mid(System.Environment.GetEnvironmentVariable("SystemRoot"), 1, InStr(System.Environment.GetEnvironmentVariable("SystemRoot"), "\")) + "WS_RegSettings.xml", True)
                    System.IO.File.Copy(Environment.CurrentDirectory & "\RegSettings.Xml", System.Environment.SystemDirectory + "\RegSettings.Xml")
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Deletes the current-directory RegSettings.Xml when the stored setup no longer fits the new
    ''' one, so SetRegInfoInXmlFile writes a fresh file. A missing file or node throws inside the
    ''' Try and is ignored, leaving everything as it was.
    ''' </summary>
    Public Shared Sub ResetRegSettingFile(ByVal NewNoOfOrg As Integer, ByVal NewServerName As String, ByVal NewDataBaseName As String, ByVal CurrOrgNo As Integer)
        Dim xmldoc As New XmlDocument
        Try
            Dim NoOfOrg As String
            xmldoc.Load(Environment.CurrentDirectory & "\RegSettings.Xml")
            Dim StudentNode As XmlNode = xmldoc.SelectSingleNode("/RegSettings/Setting/OrgInfo/OrgInfo" & CurrOrgNo & "/NoOfOrg")
            ' Stored values are decrypted before they are compared.
            If Val(Decrypt(StudentNode.InnerText)) = 1 Then
                Dim CurServerName As String = Decrypt(xmldoc.SelectSingleNode("/RegSettings/Setting/OrgInfo/OrgInfo" & CurrOrgNo & "/Server").InnerText)
                Dim CurDataBaseName As String = Decrypt(xmldoc.SelectSingleNode("/RegSettings/Setting/OrgInfo/OrgInfo" & CurrOrgNo & "/Database").InnerText)
                ' In a single-organisation setup, a change of server or database makes the file
                ' obsolete. Matching values keep it.
                If (CurServerName <> NewServerName) Or (CurDataBaseName <> NewDataBaseName) Then
                    System.IO.File.Delete(Environment.CurrentDirectory & "\RegSettings.Xml")
                End If
            ElseIf (Val(Decrypt(StudentNode.InnerText)) > 1) And (CDbl(Decrypt(NewNoOfOrg)) = 1) Then
                System.IO.File.Delete(Environment.CurrentDirectory & "\RegSettings.Xml")
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Copies the address and contact fields of one division into a new manufacturers row, using
    ''' DivisionCode and DivisionName as Manufacturercode and Manufacturername. The insert-select
    ''' adds nothing when no division matches, and errors are rethrown.
    ''' </summary>
    Public Shared Sub CreateManufacturerfromDivisions(ByVal divisioncode As String, ByVal TempCon As SqlConnection, Optional ByVal TempTrans As SqlTransaction = Nothing)
        Try
            Dim SqlComm As SqlCommand
            Dim strInsert As New System.Text.StringBuilder
            strInsert.Append("Insert into manufacturers(Manufacturercode,Manufacturername,Abbreviation,")
            strInsert.Append("Address1,Address2,Address3,Citycode,State,Pincode,Contactperson1,Phone,Fax,Email) ")
            strInsert.Append("select DivisionCode,DivisionName,Abbreviation,Address1,Address2,Address3,Citycode,State,Pincode,Contactperson1,Phone,Fax,Email")
            strInsert.Append(" from Divisions where Divisioncode=@DivisionCode")
            SqlComm = New SqlCommand
            SqlComm.Connection = TempCon
            ' The transaction is attached when one is given. SqlCommand refuses to run on a
            ' connection with a pending transaction unless that transaction is set on the command.
            If Not TempTrans Is Nothing Then
                SqlComm.Transaction = TempTrans
            End If
            ' A timeout of 0 lets the insert run without a time limit.
            SqlComm.CommandTimeout = 0
            SqlComm.CommandType = CommandType.Text
            SqlComm.CommandText = strInsert.ToString
            ' A Nothing code becomes an empty string, so the parameter always carries a value
            ' instead of being sent without one.
            SqlComm.Parameters.AddWithValue("@DivisionCode", If(divisioncode, String.Empty))
            SqlComm.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
End Class
