' Shows one of a product's numbered JPEG images in cell (0,0) of a Spread sheet and labels a panel
' of buttons used to pick among those images. ShowImagelist reads the MasterImageReferencePath
' option and takes one of two routes: a network path beginning with a backslash, checked through
' GetAllIP and IsConnected, or a drive path, checked against the machine's logical drives. Both
' routes list Productcode_*.jpg files in the mastername subfolder, number the panel buttons from
' that count, then load Productcode_lblnumber.jpg if IsValidImage accepts it. When no image is
' shown, column 1 takes column 0's width and column 0 collapses to zero. Exceptions end up in a
' message box instead of reaching the caller.
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Math
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports Fennoren.Win.Shopaid4Sql.MyDataAccessLibrary
Imports FarPoint.Win.Spread
Imports Fennoren.Win.Shopaid
Imports System.Drawing.Imaging

Partial Public Class FormUtil

#Region "Show image in Spread"
	''' <summary>
	''' lblnumber selects which numbered file to show, e.g. 3 loads Productcode_3.jpg; FromMaster =
	''' 1 also puts the loaded file's name, without extension, into the group caption. The caller's
	''' panel, group and sheet are changed in place.
	''' </summary>
	Public Shared Sub ShowImagelist(ByVal Modulename As String, ByRef spctrl As FpSpread, ByRef pnlimage As DevExpress.XtraEditors.PanelControl, ByRef GrpShowImage As GroupControl, ByVal Productcode As String, ByVal mastername As String, ByVal OrderBy As Integer, Optional ByVal Id As Integer = 0, Optional lblnumber As Integer = 1, Optional ByVal FromMaster As Integer = 0)
		Dim da As IDbConnection
		Dim ccon As IDbConnection
		Dim ds As New DataSet
		Dim tb As New DataTable
		Dim sql As String
		Dim i As Integer

		Dim qstr As String
		Dim returnmessage As Integer
		Dim bcode As Boolean
		Dim refserverip As String
		Dim Pingtoreturnipmessage As String
		Dim refservername As String
		Dim returnservername As String
		Dim result As Boolean
		Dim refpath As String
		Dim parametercount As Integer
		Try
			' A blank option stops here with a message, so the code below can assume refpath has
			' at least one non-space character.
			refpath = Util.GetOptionParameter(1, "MasterImageReferencePath", False)
			result = Not (Trim(refpath) = Trim(""))
			If result Then parametercount = 2 Else parametercount = 1
			result = Trim(refpath) = Trim("")
			If result Then


				XtraMessageBox.Show("Path Is Empty-Verify Master Image Reference path in Server Setup", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Exit Sub
			Else
			End If
			If parametercount = 2 Then

				Dim str As String
				Dim c As Char
				Dim fromServerpath() As String
				str = refpath
				' A leading backslash marks a network path such as \\srv\images; anything else
				' goes to the drive-letter branch further down.
				c = str.Substring(0, 1)

				result = c = "\"
				If result Then
					' Splitting \\srv\images on "\" gives "", "", "srv", "images", so the first
					' non-blank piece is the host name.
					fromServerpath = refpath.Split("\")
					For i = 0 To UBound(fromServerpath)
						result = Not (Trim(fromServerpath(i)) = Trim(""))
						If result Then
							refserverip = fromServerpath(i)
							Exit For
						End If
					Next
					' The "No such host is known" text returned by GetAllIP, and then by
					' IsConnected, is treated as the host being unreachable.
					Pingtoreturnipmessage = GetAllIP(refserverip)
					result = Pingtoreturnipmessage = "No such host is known"
					If result Then
						XtraMessageBox.Show("System Not Connected - Verify Master Image Reference path in Server Setup ", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
						Exit Sub
					End If
					returnservername = IsConnected(Pingtoreturnipmessage)
					result = returnservername = "No such host is known"
					If result Then
						XtraMessageBox.Show("System Not Connected - Verify Master Image Reference path in Server Setup ", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
						Exit Sub
					End If
					Dim trmstr As String
					Dim trmchar As String
					trmstr = Trim(refpath)
					' Adds a separator only when refpath lacks one, so \\srv\images and
					' \\srv\images\ both lead to \\srv\images\Items for mastername Items.
					trmchar = trmstr.Substring(trmstr.Length - 1)
					result = trmchar = "\"
					Dim di2dir As DirectoryInfo
					If result Then
						di2dir = New DirectoryInfo(Trim(refpath) & mastername)
					Else
						di2dir = New DirectoryInfo(Trim(refpath) & "\" & mastername)
					End If
					' A missing folder is created on this route, so the search below finds no
					' files instead of failing.
					result = Not Directory.Exists(di2dir.ToString)
					If result Then
						Directory.CreateDirectory(di2dir.ToString)
					End If
					' Matches every .jpg whose name starts with the product code and "_". The count sets
					' the button numbering.
					Dim fi2() As FileInfo = di2dir.GetFiles(Productcode & "_*.jpg")

					For i = 0 To pnlimage.Controls.Count - 1
						pnlimage.Controls(i).Visible = False
					Next

					result = fi2.Length = 0
					If result Then
						GrpShowImage.Visible = True
						spctrl.ActiveSheet.Columns(1).Width = spctrl.ActiveSheet.Columns(0).Width
						spctrl.ActiveSheet.Columns(0).Width = 0
						pnlimage.Visible = False
					Else
						For i = 0 To pnlimage.Controls.Count - 1
							pnlimage.Controls(i).Visible = False
						Next
						Dim n As Integer = 0

						' Button 0 shows the total count (blank when there is one image) and
						' button i shows count minus i, so 4 files give labels 4, 3, 2, 1. At most
						' nine buttons are labelled, and the panel must hold at least as many
						' controls as are indexed here, or the index error reaches the Catch.
						For i = 0 To Val(fi2.Length) - 1
							result = i < 9
							If result Then
								pnlimage.Controls(i).Visible = True
								result = i = 0
								If result Then
									result = Val(fi2.Length) > 1
									If result Then
										pnlimage.Controls(i).Text = Val(fi2.Length)
									Else
										pnlimage.Controls(i).Text = ""
									End If
									n = n + 1
								Else
									pnlimage.Controls(i).Text = Val(fi2.Length) - n
									n = n + 1
								End If
							End If
						Next

						Dim dirinfo2 As FileInfo
						Dim di2() As FileInfo
						Dim cnt As Integer = 0
						' Picks the file for the selected button, e.g. P_1.jpg for lblnumber 1,
						' and shows it in cell (0,0).
						di2 = di2dir.GetFiles(Productcode & "_" & lblnumber & ".jpg")
						Dim res As Boolean
						' Each match is checked with IsValidImage before loading, so a corrupt
						' file leaves the cell unchanged and only clears the caption.
						For Each dirinfo2 In di2
							res = IsValidImage(dirinfo2.FullName)
							If res Then
								Dim imgstr As New System.IO.FileStream(dirinfo2.FullName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
								Dim msr2 As Image
								' Copying into a new Bitmap lets the source image be disposed and
								' the file stream closed while the sheet keeps its own image.
								Using srcimg As Image = System.Drawing.Image.FromStream(imgstr)
									msr2 = New System.Drawing.Bitmap(srcimg)
								End Using
								Dim ict As New FarPoint.Win.Spread.CellType.ImageCellType
								ict.Style = FarPoint.Win.RenderStyle.Stretch
								spctrl.ActiveSheet.Cells(0, 0).CellType = ict
								spctrl.ActiveSheet.Cells(0, 0).Value = msr2
								' A fixed width of 253 shows the image column and zero hides
								' column 1, the reverse of the no-image layout.
								spctrl.ActiveSheet.Columns(0).Width = 253
								spctrl.ActiveSheet.Columns(1).Width = 0
								' The button panel appears only when there is more than one image
								' to choose from.
								res = fi2.Length > 1
								If res Then
									pnlimage.Visible = True
								End If
								res = FromMaster = 1
								If res Then
									Dim Caption As String
									Dim Strmodelname As String
									Dim longtext As String
									Dim shorttext As String
									Caption = Path.GetFileNameWithoutExtension(dirinfo2.FullName)
									GrpShowImage.Text = Caption
								End If
								imgstr.Close()

							Else
								res = FromMaster = 1
								If res Then GrpShowImage.Text = ""
							End If
						Next


						' No file exists for the chosen number: the sheet falls back to column 1,
						' and the panel is hidden when lblnumber is past the file count.
						res = di2.Length = 0
						If res Then
							GrpShowImage.Visible = True
							res = FromMaster = 1
							If res Then GrpShowImage.Text = ""
							res = lblnumber > fi2.Length
							If res Then
								pnlimage.Visible = False
							End If

							spctrl.ActiveSheet.Columns(1).Width = spctrl.ActiveSheet.Columns(0).Width
							spctrl.ActiveSheet.Columns(0).Width = 0


							res = di2.Length = 0
							If res Then
								res = lblnumber > fi2.Length
								If res Then
									pnlimage.Visible = False
								Else
									Dim j As Integer
									j = 0
									Dim ty10 As Integer
									Dim tx10 As Integer
									ty10 = 0
									tx10 = 0
									ty10 = pnlimage.Controls.Count
									' With more files than buttons, the buttons are relabelled
									' counting down from the button count, e.g. 12 files and 9
									' buttons give 9, 8, ..., 1.
									res = Val(fi2.Length) > Val(pnlimage.Controls.Count)
									If res Then

										For i = 0 To pnlimage.Controls.Count - 1
											result = i = 0
											If result Then
												pnlimage.Controls(i).Text = ty10
											Else
												pnlimage.Controls(i).Text = ty10
											End If
											ty10 = ty10 - 1
										Next
									End If
								End If
							End If

						Else

							Dim k As Integer
							k = 0
							Dim tx10 As Integer
							tx10 = 0
							tx10 = pnlimage.Controls.Count
							' Same countdown relabelling as in the no-file case, applied after an
							' image has been found.
							res = Val(fi2.Length) > Val(pnlimage.Controls.Count)
							If res Then

								For i = 0 To pnlimage.Controls.Count - 1
									result = i = 0
									If result Then
										pnlimage.Controls(i).Text = tx10
									Else
										pnlimage.Controls(i).Text = tx10
									End If
									tx10 = tx10 - 1
								Next
							End If

						End If
						GrpShowImage.Visible = True
					End If


				Else
					' Drive-letter route: a trailing backslash is added so the folder can be
					' joined straight onto mastername.
					Dim trmstr As String
					Dim trmchar As String
					Dim lastchar As String
					trmstr = refpath
					trmchar = trmstr.Substring(trmstr.Length - 1, 1)
					result = trmchar <> "\"

					If result Then
						refpath = refpath & "\"
					End If
					Dim str1 As String
					Dim strarray() As String
					str1 = refpath
					strarray = str1.Split("\")
					' The first segment plus "\" gives the drive root, e.g. d:\Images\ becomes
					' d:\, which is compared without regard to case with each logical drive.
					str1 = strarray(0) & "\"
					Dim afile As String
					For Each afile In Environment.GetLogicalDrives()
						result = UCase(afile) = UCase(str1)
						If result Then

							bcode = True
							Exit For
						End If
						bcode = False
					Next
					result = Not bcode
					If result Then
						XtraMessageBox.Show("Invalid Drive Name" & vbNewLine & refpath, msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
						Exit Sub
					End If


					Dim di2dir As DirectoryInfo
					qstr = refpath & mastername
					di2dir = New DirectoryInfo(qstr)
					' Unlike the network route, a missing folder is not created; the sheet and
					' panel are then left as they were.
					result = di2dir.Exists
					If result Then
						Dim dirinfo2 As New DirectoryInfo(qstr)
						Dim fi As FileInfo
						Dim fi2() As FileInfo
						Dim cnt As Integer
						Dim dinfo2 As DirectoryInfo
						Dim di2() As DirectoryInfo
						Dim cnt2 As Integer
						fi2 = dirinfo2.GetFiles(Productcode & "_*.jpg")

						For i = 0 To pnlimage.Controls.Count - 1
							pnlimage.Controls(i).Visible = False
						Next

						result = fi2.Length = 0
						If result Then
							GrpShowImage.Visible = True

							pnlimage.Visible = False
							spctrl.ActiveSheet.Columns(1).Width = spctrl.ActiveSheet.Columns(0).Width
							spctrl.ActiveSheet.Columns(0).Width = 0
						Else

							For i = 0 To pnlimage.Controls.Count - 1
								pnlimage.Controls(i).Visible = False
							Next
							Dim n As Integer = 0

							' Same labelling rule as the network route: 4 files give 4, 3, 2, 1,
							' with a single image leaving button 0 blank.
							For i = 0 To Val(fi2.Length) - 1
								result = i < 9
								If result Then
									pnlimage.Controls(i).Visible = True
									result = i = 0
									If result Then
										result = Val(fi2.Length) > 1
										If result Then
											pnlimage.Controls(i).Text = Val(fi2.Length)
										Else
											pnlimage.Controls(i).Text = ""
										End If
										n = n + 1
									Else
										pnlimage.Controls(i).Text = Val(fi2.Length) - n
										n = n + 1
									End If
								End If
							Next
						End If

						Dim dirinfo As FileInfo
						Dim fi66() As FileInfo
						Dim cnt10 As Integer = 0
						' Picks Productcode_lblnumber.jpg, for example Productcode_2.jpg when
						' lblnumber is 2.
						fi66 = dirinfo2.GetFiles(Productcode & "_" & lblnumber & ".jpg")
						Dim res As Boolean
						For Each dirinfo In fi66
							res = IsValidImage(dirinfo.FullName)
							If res Then
								Dim imgstr As New System.IO.FileStream(dirinfo.FullName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
								Dim msr As Image
								Using srcimg As Image = System.Drawing.Image.FromStream(imgstr)
									msr = New System.Drawing.Bitmap(srcimg)
								End Using
								Dim ict As New FarPoint.Win.Spread.CellType.ImageCellType
								ict.Style = FarPoint.Win.RenderStyle.Stretch
								spctrl.ActiveSheet.Cells(0, 0).CellType = ict
								spctrl.ActiveSheet.Cells(0, 0).Value = msr
								spctrl.ActiveSheet.Columns(0).Width = 253
								spctrl.ActiveSheet.Columns(1).Width = 0
								res = fi2.Length > 1
								If res Then
									pnlimage.Visible = True
								End If
								res = FromMaster = 1
								If res Then
									Dim Caption As String
									Dim Strmodelname As String
									Dim longtext As String
									Dim shorttext As String
									Caption = Path.GetFileNameWithoutExtension(dirinfo.FullName)
									GrpShowImage.Text = Caption
								End If
								imgstr.Close()

							Else
								res = FromMaster = 1
								If res Then GrpShowImage.Text = ""
							End If
						Next


						' No file for the chosen number: collapse column 0 and hide the panel when
						' lblnumber exceeds the file count.
						res = fi66.Length = 0
						If res Then
							spctrl.ActiveSheet.Columns(1).Width = spctrl.ActiveSheet.Columns(0).Width
							spctrl.ActiveSheet.Columns(0).Width = 0


							res = lblnumber > fi2.Length
							If res Then
								pnlimage.Visible = False
							End If

							GrpShowImage.Visible = True
							res = fi66.Length = 0
							If res Then
								res = lblnumber > fi2.Length
								If res Then
									pnlimage.Visible = False
								Else
									Dim j As Integer
									j = 0
									Dim ty10 As Integer
									Dim tx10 As Integer
									ty10 = 0
									tx10 = 0
									ty10 = pnlimage.Controls.Count
									res = Val(fi2.Length) > Val(pnlimage.Controls.Count)
									If res Then

										For i = 0 To pnlimage.Controls.Count - 1
											result = i = 0
											If result Then
												pnlimage.Controls(i).Text = ty10
											Else
												pnlimage.Controls(i).Text = ty10
											End If
											ty10 = ty10 - 1
										Next
									End If
								End If
							End If

						Else

							Dim k As Integer
							k = 0
							Dim tx10 As Integer
							tx10 = 0
							tx10 = pnlimage.Controls.Count
							' With more files than buttons, the labels count down from the button
							' count, as in the network route.
							res = Val(fi2.Length) > Val(pnlimage.Controls.Count)
							If res Then

								For i = 0 To pnlimage.Controls.Count - 1
									result = i = 0
									If result Then
										pnlimage.Controls(i).Text = tx10
									Else
										pnlimage.Controls(i).Text = tx10
									End If
									tx10 = tx10 - 1
								Next
							End If

						End If
						GrpShowImage.Visible = True
					End If

				End If
			End If

		Catch ex As Exception
			' Any failure, including file access or index errors from the steps above, is reported
			' to the user and the method returns normally.
			XtraMessageBox.Show(ex.Message, msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
		End Try

	End Sub
	''' <summary>
	''' Opens the file as an image and disposes it at once, so the file is not left locked. GDI+
	''' raises OutOfMemoryException for files it cannot decode, which gives False; other exceptions,
	''' such as a missing file, pass to the caller.
	''' </summary>
	Public Shared Function IsValidImage(ByVal filename As String) As Boolean
		Try
			Using i As Image = Image.FromFile(filename)
			End Using
		Catch ex As OutOfMemoryException

			Return False
		End Try

		Return True
	End Function

#End Region

End Class
