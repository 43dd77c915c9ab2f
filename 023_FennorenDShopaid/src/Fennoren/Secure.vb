' Wraps a Crypt helper so the rest of the program can read and check license data kept in the
' database, and can call its scramble and unscramble routines. GetOrgInformation reads the
' BufferObj rows and checks them against TypesTemp. It then compares an operating date with the
' demo, license and maintenance expiry dates and fills an OrgInfo structure. The module checks
' unscramble row 8 of Bufferobj and split it on "|" into one flag per module position, where a
' flag of 1 means enabled; SysDepend maps module names and package ids to those positions. Most
' other shared functions create a new Crypt per call, forward their arguments and rethrow any
' exception.
Option Explicit On

Imports Fennoren.DShopaid
Imports wsLicCrypt
Imports Fennoren
Imports System.Data.SqlClient
Imports Fennoren.Win.ShopaidExceptions

Namespace Global.Fennoren
Public Class Secure
    ''' <summary>
    ''' Returns the disk number reported by Crypt, or the MAC address when that number is empty. The
    ''' disk number is fetched twice: once for the emptiness test and once for the return value. If
    ''' anything in the inner block throws, the outer Catch retries with the MAC address, so only an
    ''' exception from that fallback reaches the caller.
    ''' </summary>
    Overloads Shared Function GetHardDiskNumber() As String
        Try
            Dim tempCrypt As New Fennoren.Crypt
            Dim tempCrypt1 As New Crypt
            Try
                If tempCrypt.GetHardDiskNumber = "" Then
                    Return tempCrypt1.GetMACAddress
                Else
                    Return tempCrypt.GetHardDiskNumber
                End If
            Catch ex As Exception
                Throw ex
            End Try
        Catch ex As Exception
            Try
                Dim tempCrypt As New Crypt
                Return tempCrypt.GetMACAddress
            Catch ex1 As Exception
                Throw ex1
            End Try
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Result of GetOrgInformation. When InvalidLicense or DemoExpired is set, the function returns
    ''' before any other field is filled, so the rest keep their defaults. DateCheckExpired and
    ''' AMCCheckExpired are set only after the name, address, user and package fields are already
    ''' filled.
    ''' </summary>
    Structure OrgInfo
        Dim InvalidLicense As Boolean
        Dim DemoExpired As Boolean
        Dim DateCheckExpired As Boolean
        Dim LicNo As String
        Dim OrgName As String
        Dim OrgReportAddress As String
        Dim OrgBillAddress As String
        Dim TotalNoOfUsers As Integer
        Dim LicenseExpiryDays As Integer
        Dim RaisePromt4LicenseExpiry As Boolean
        Dim RaisePromt4AMCExpiry As Boolean
        Dim AMCExpiryDays As Integer
        Dim AMCCheckExpired As Boolean
        Dim PackageId As Short
        Dim PrintCompanyInfo As Boolean
        Dim LicenseExpiryDate As String
        Dim AmcExpiryDate As String
    End Structure
   

    ''' <summary>
    ''' TempCon is assigned to SqlCommand.Connection, so at run time it must be a SqlConnection. The
    ''' checks run in a fixed order: table match, demo expiry, field filling, license expiry, then
    ''' maintenance expiry. The first check that fails returns at once.
    ''' </summary>
    Public Function GetOrgInformation(ByVal TempCon As IDbConnection) As OrgInfo
        Try
            Dim Obj As New OrgInfo
            Dim LicExpiryDate As Date
            Dim Cmdt As SqlCommand = New SqlCommand
            With Cmdt
                .Connection = TempCon
                .CommandText = "Select * From BufferObj"
                .CommandType = CommandType.Text
                ' A timeout of 0 lets the query wait without limit.
                .CommandTimeout = 0
            End With
            Dim ADP As SqlDataAdapter
            Dim Dt As DataTable = New DataTable
            ADP = New SqlDataAdapter(Cmdt)
            ADP.Fill(Dt)


            Cmdt = New SqlCommand
            With Cmdt
                .Connection = TempCon
                .CommandText = "Select * From TypesTemp"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Dim Dt1 As DataTable = New DataTable
            ADP = New SqlDataAdapter(Cmdt)
            ADP.Fill(Dt1)

            Dim i As Integer
            Dim Tempcrypt As Crypt
            ' Both tables must have the same row count. BufferObj row i, unscrambled with
            ' UNSCRAMBLEONE, must equal TypesTemp row Count-1-i, unscrambled with UNSCRAMBLETWO.
            ' For example, with 16 rows, row 0 pairs with row 15 and row 15 with row 0. Any
            ' mismatch sets InvalidLicense and returns.
            If Dt.Rows.Count <> Dt1.Rows.Count Then
                Obj.InvalidLicense = True
                Return Obj
            Else
                Tempcrypt = New Crypt
                Dim Key, KeyId As String
                For i = 0 To Dt.Rows.Count - 1
                    Key = Tempcrypt.UNSCRAMBLEONE(Dt.Rows(i)(0))
                    KeyId = Tempcrypt.UNSCRAMBLETWO(Dt1.Rows(Dt1.Rows.Count - (i + 1))(0))
                    If Key <> KeyId Then
                        Obj.InvalidLicense = True
                        Return Obj
                    End If

                Next
            End If

            Dim StrQry As String

            ' Returns the stored 'Set Operating Date' when 'Use Operating Date' is 1 and that date
            ' is not empty; otherwise it returns the server's getdate(). This value serves as
            ' "today" in every expiry comparison below.
            StrQry = "if (select isnull(Parametervalue,0) from OptionParameter where Parameterkey='Use Operating Date')=1" & ControlChars.NewLine
            StrQry = StrQry & " and (select isnull(Parametervalue,'') from OptionParameter where Parameterkey='Set Operating Date')<>''" & ControlChars.NewLine
            StrQry = StrQry & " select Parametervalue from OptionParameter where Parameterkey='Set Operating Date'" & ControlChars.NewLine
            StrQry = StrQry & " else " & ControlChars.NewLine
            StrQry = StrQry & " Select getdate()"


            Cmdt = New SqlCommand
            With Cmdt
                .Connection = TempCon
                .CommandText = StrQry
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
           
            Dt1 = New DataTable
            ADP = New SqlDataAdapter(Cmdt)
            ADP.Fill(Dt1)

            Dim LastExecutedDate As Date
            ' Formatting to "dd/MM/yy" and converting back to Date drops the time of day. The text
            ' is parsed back under the current culture's date settings.
            LastExecutedDate = Format(CDate(Dt1.Rows(0)(0)), "dd/MM/yy")

            ' Row 11 holds the package id, so BufferObj must have at least 12 rows or this throws.
            ' Val gives 0 for non-numeric text, so only a value of exactly 1 goes through the demo
            ' check.
            Dim Pckid As Integer = Val(Tempcrypt.UNSCRAMBLEONE(Dt.Rows(11)(0)))

            ' Row 12 must hold a parseable date strictly later than the operating date. An empty
            ' or unparseable value counts as expired. For example, a demo date and operating date
            ' on the same day fail the less-than test and set DemoExpired.
            If Pckid = 1 Then
                Dim IsDate1, IsDate2 As Boolean
                Dim DemoExpiryDate As Date
                IsDate1 = Not (Tempcrypt.UNSCRAMBLEONE(Dt.Rows(12)(0)) = "")
                IsDate2 = IsDate(Tempcrypt.UNSCRAMBLEONE(Dt.Rows(12)(0)))

                If IsDate1 And IsDate2 Then
                    DemoExpiryDate = Format(CDate(Tempcrypt.UNSCRAMBLEONE(Dt.Rows(12)(0))), "dd/MM/yy")
                    If LastExecutedDate < DemoExpiryDate = True Then
                        GoTo GrabInfo
                    Else
                        Obj.DemoExpired = True
                        Return Obj
                    End If

                Else
                    Obj.DemoExpired = True
                    Return Obj
                End If
            End If
' Reached by falling through when the package is not 1, or by GoTo when the demo is still running.
GrabInfo:
            ' Row 6 is the license expiry. The prompt is raised when expiry is 15 days away or
            ' fewer, including dates already past. For example, operating date the 1st and expiry
            ' the 10th gives DateDiff 9, so LicenseExpiryDays is 9. An expiry three days ago gives
            ' -3.
            If Not (Tempcrypt.UNSCRAMBLEONE(Dt.Rows(6)(0)) = "") And IsDate(Tempcrypt.UNSCRAMBLEONE(Dt.Rows(6)(0))) Then
                LicExpiryDate = Format(CDate(Tempcrypt.UNSCRAMBLEONE(Dt.Rows(6)(0))), "dd/MM/yy")
                Obj.LicenseExpiryDate = LicExpiryDate
                If DateDiff(DateInterval.Day, LastExecutedDate, LicExpiryDate) <= 15 Then
                    Obj.RaisePromt4LicenseExpiry = True
                    Obj.LicenseExpiryDays = DateDiff(DateInterval.Day, LastExecutedDate, LicExpiryDate)
                End If
            End If
            ' Row 7 is the maintenance expiry, handled like the license date above but with a
            ' 30-day window. LicExpiryDate is reused as the holding variable.
            If Not (Tempcrypt.UNSCRAMBLEONE(Dt.Rows(7)(0)) = "") And IsDate(Tempcrypt.UNSCRAMBLEONE(Dt.Rows(7)(0))) Then
                LicExpiryDate = Format(CDate(Tempcrypt.UNSCRAMBLEONE(Dt.Rows(7)(0))), "dd/MM/yy")
                Obj.AmcExpiryDate = LicExpiryDate
                If DateDiff(DateInterval.Day, LastExecutedDate, LicExpiryDate) <= 30 Then
                    Obj.RaisePromt4AMCExpiry = True
                    Obj.AMCExpiryDays = DateDiff(DateInterval.Day, LastExecutedDate, LicExpiryDate)
                End If
            End If

            ' Row 1 feeds the bill address and row 2 the report address.
            Obj.OrgName = Tempcrypt.UNSCRAMBLEONE(Dt.Rows(0)(0))
            Obj.OrgBillAddress = Tempcrypt.UNSCRAMBLEONE(Dt.Rows(1)(0))
            Obj.OrgReportAddress = Tempcrypt.UNSCRAMBLEONE(Dt.Rows(2)(0))
            Obj.LicNo = Tempcrypt.UNSCRAMBLEONE(Dt.Rows(3)(0))

            ' The unscrambled text is converted implicitly to Integer; non-numeric text throws
            ' InvalidCastException, which is rethrown.
            Obj.TotalNoOfUsers = Tempcrypt.UNSCRAMBLEONE(Dt.Rows(4)(0))

            ' Rows 14 and 15 are optional. The package id defaults to 1 when there are fewer than
            ' 15 rows. PrintCompanyInfo defaults to True when there are fewer than 16 rows or row
            ' 15 is empty; otherwise that text is converted to Boolean.
            If Dt.Rows.Count >= 15 Then
                Obj.PackageId = Tempcrypt.UNSCRAMBLEONE(Dt.Rows(14)(0))
            Else
                Obj.PackageId = 1
            End If

            If Dt.Rows.Count >= 16 Then
                Dim PrintCInfo As String
                PrintCInfo = Tempcrypt.UNSCRAMBLEONE(Dt.Rows(15)(0))
                If Not (PrintCInfo = "") Then
                    Obj.PrintCompanyInfo = Tempcrypt.UNSCRAMBLEONE(Dt.Rows(15)(0))
                Else
                    Obj.PrintCompanyInfo = True
                End If

            Else
                Obj.PrintCompanyInfo = True
            End If

            ' OrgInfo is a structure, so this stores a copy. The later Return Obj statements
            ' return the updated structure with a flag set; if neither check fires, the function
            ' ends returning this copy.
            GetOrgInformation = Obj

            Dim IsDate3, IsDate4 As Boolean
            Dim DateForExpiryDate As Date

            IsDate3 = Not (Tempcrypt.UNSCRAMBLEONE(Dt.Rows(6)(0)) = "")
            IsDate4 = IsDate(Tempcrypt.UNSCRAMBLEONE(Dt.Rows(6)(0)))

            ' Expiry counts from the expiry day itself: operating date on or after the license
            ' date sets DateCheckExpired. For example, both on the 10th gives a 0-day prompt above
            ' and DateCheckExpired here.
            If IsDate3 And IsDate4 Then
                DateForExpiryDate = Format(CDate(Tempcrypt.UNSCRAMBLEONE(Dt.Rows(6)(0))), "dd/MM/yy")
                If LastExecutedDate >= DateForExpiryDate = True Then
                    Obj.DateCheckExpired = True
                    Return Obj
                End If
            End If

            Dim IsDate5, IsDate6 As Boolean
            Dim AMCExpiryDate As Date

            IsDate5 = Not (Tempcrypt.UNSCRAMBLEONE(Dt.Rows(7)(0)) = "")
            IsDate6 = IsDate(Tempcrypt.UNSCRAMBLEONE(Dt.Rows(7)(0)))

            ' Reached only when the license date check did not return, so DateCheckExpired and
            ' AMCCheckExpired are never both set.
            If IsDate5 And IsDate6 Then
                AMCExpiryDate = Format(CDate(Tempcrypt.UNSCRAMBLEONE(Dt.Rows(7)(0))), "dd/MM/yy")
                If (LastExecutedDate) >= AMCExpiryDate = True Then
                    Obj.AMCCheckExpired = True
                    Return Obj
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Each of these wrappers builds its own Crypt. GetOrgInformation reads BufferObj through the
    ''' ONE routines and TypesTemp through the TWO routines. The ModuleEnabled overload by name and
    ''' AddOnModules use the TWO routines to match and read SysDepend columns.
    ''' </summary>
    Public Shared Function ScrambleOne(ByVal StrScramble As String) As String
        Dim tempcrypt As New Crypt
        Try
            Return tempcrypt.SCRAMBLEONE(StrScramble)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function ScrambleTwo(ByVal StrScramble As String) As String
        Dim tempcrypt As New Crypt
        Try
            Return tempcrypt.SCRAMBLETWO(StrScramble)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function UnScrambleOne(ByVal StrScramble As String) As String
        Dim tempcrypt As New Crypt
        Try
            Return tempcrypt.UNSCRAMBLEONE(StrScramble)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function UnScrambleTwo(ByVal StrScramble As String) As String
        Dim tempcrypt As New Crypt
        Try
            Return tempcrypt.UNSCRAMBLETWO(StrScramble)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Unscramble and scramble through Crypt's HD routines, which take the extra signature
    ''' argument.
    ''' </summary>
    Public Shared Function unScramble(ByVal StrScramble As String, ByVal signature As String) As String
        Dim tempcrypt As New Crypt()
        Try
            Return tempcrypt.HDUnScramble(StrScramble, signature)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function Scramble(ByVal StrScramble As String, ByVal Signature As String) As String
        Dim tempcrypt As New Crypt()
        Try
            Return tempcrypt.HDScramble(StrScramble, Signature)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The product code routines take the code and Grn text and return a Double.
    ''' </summary>
    Public Shared Function PNETDecryptCode(ByVal ProductCode As String, ByVal Grn As String) As Double
        Dim Tempcrypt As New Crypt
        Try
            Return Tempcrypt.PNETDecryptCode(ProductCode, Grn)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Result is set through the function name; an exception from Crypt propagates instead of a
    ''' result.
    ''' </summary>
    Public Shared Function DecrypytLic(ByVal Key As String, ByVal SysDate As Date, ByVal LicenseNumber As String) As String
        Dim tempcrypt As New Crypt
        Try
            DecrypytLic = tempcrypt.DecrypytLic(Key, SysDate, LicenseNumber)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function PNETEcryptCode(ByVal ProductCode As String, ByVal Grn As String) As Double
        Dim Tempcrypt As New Crypt
        Try
            Return Tempcrypt.PNETEncryptCode(ProductCode, Grn)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function PNETDecryptName(ByVal ProductName As String, ByVal Grn As String) As String
        Dim Tempcrypt As New Crypt
        Try
            Return Tempcrypt.PNETDecryptName(ProductName, Grn)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function PNETEcryptName(ByVal ProductName As String, ByVal Grn As String) As String
        Dim Tempcrypt As New Crypt
        Try
            Return Tempcrypt.PNETEncryptName(ProductName, Grn)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Forwards to Crypt's UpdateRegionalSetting with no arguments.
    ''' </summary>
    Public Shared Sub UPDATEREGIONALSETTING()
        Dim Tempcrypt As New Crypt
        Try
            Tempcrypt.UpdateRegionalSetting()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns True whenever the Crypt call does not throw. A failure shows only as an exception;
    ''' this function never returns False.
    ''' </summary>
    Public Shared Function UpdateLicenseInfo(ByVal Table As String, ByVal Row As String, ByVal value As String, ByVal Con As IDbConnection) As Boolean
        Dim Tempcrypt As New Crypt
        Try

            Tempcrypt.UpdateLicenseInfo(Table, Row, value, Con)

            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reads the module flags from row 8 and tests the fifth field (index 4). For example, flags
    ''' "1|0|1|0|1" give True. Fewer than five fields gives False. A non-empty table with fewer than
    ''' nine rows throws when row 8 is indexed.
    ''' </summary>
    Public Shared Function EnableWebBasedOrder(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Boolean
        Dim TempCrypt As New Crypt
        Dim DsTemp As DataSet
        Dim Flg As Boolean
        Try
            Flg = False
            DsTemp = New DataSet
            DsTemp = Util1.GetDataSet4Query("Select * from Bufferobj", TempCon, TempTrans)
            If DsTemp.Tables(0).Rows.Count > 0 Then
                If Not IsDBNull(DsTemp.Tables(0).Rows(8)) Then
                    Dim STr As String
                    STr = DsTemp.Tables(0).Rows(8)(0)
                    STr = TempCrypt.UNSCRAMBLEONE(STr)
                    Dim StrArr() As String
                    StrArr = Split(STr, "|")
                    If UBound(StrArr) >= 4 Then
                        ' The field is compared with the number 1, so its text is converted to a
                        ' number; non-numeric text throws.
                        If StrArr(4) = 1 Then
                            Flg = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' DsTemp is disposed only when it was assigned, which also happens on the exception
            ' path.
            If DsTemp Is Nothing Then
            Else
                DsTemp.Dispose()
            End If
        End Try
        Return Flg
    End Function

    ''' <summary>
    ''' ModuleId is 1-based and must be at least 1. For example, ModuleId 3 reads StrArr(2). Ids
    ''' past the last field give False.
    ''' </summary>
    Public Shared Function ModuleEnabled(ByVal ModuleId As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Boolean
        Dim TempCrypt As New Crypt
        Dim DsTemp As DataSet
        Dim Flg As Boolean
        Try
            Flg = False
            DsTemp = New DataSet
            DsTemp = Util1.GetDataSet4Query("Select * from Bufferobj", TempCon, TempTrans)
            If DsTemp.Tables(0).Rows.Count > 0 Then
                If Not IsDBNull(DsTemp.Tables(0).Rows(8)) Then
                    Dim STr As String
                    STr = DsTemp.Tables(0).Rows(8)(0)
                    STr = TempCrypt.UNSCRAMBLEONE(STr)

                    Dim StrArr() As String
                    StrArr = Split(STr, "|")
                    If UBound(StrArr) >= ModuleId - 1 Then
                        If StrArr(ModuleId - 1) = 1 Then
                            Flg = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If DsTemp Is Nothing Then
            Else
                DsTemp.Dispose()
            End If
        End Try
        Return Flg
    End Function
    ''' <summary>
    ''' Finds the module id for a name and package. Col2 must equal ScrambleTwo of the upper-cased
    ''' name, and Col3 must equal ScrambleTwo of the package id. Single quotes are doubled so the
    ''' scrambled text stays inside the SQL literals. Col1 unscrambles to the id. No match returns
    ''' False, and Finally still disposes the dataset.
    ''' </summary>
    Public Shared Function ModuleEnabled(ByVal ModuleName As String, ByVal PackageId As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Boolean
        Dim TempCrypt As New Crypt
        Dim DsTemp As DataSet
        Dim Flg As Boolean

        Try
            Dim ModuleId As Integer
            Dim StrVal As String
            Dim StrArr() As String

            DsTemp = Util1.GetDataSet4Query("Select * from SysDepend where Col2 ='" & Replace(ScrambleTwo(UCase(ModuleName)), "'", "''") & "' and col3='" & Replace(ScrambleTwo(PackageId), "'", "''") & "'", TempCon, TempTrans)
            If DsTemp.Tables(0).Rows.Count = 0 Then
                Return False
            Else
                ModuleId = UnScrambleTwo(DsTemp.Tables(0).Rows(0)("Col1"))
            End If

            Flg = False
            DsTemp = New DataSet
            ' From here the check matches the ModuleEnabled overload that takes an id, using the
            ' id found in SysDepend.
            DsTemp = Util1.GetDataSet4Query("Select * from Bufferobj", TempCon, TempTrans)
            If DsTemp.Tables(0).Rows.Count > 0 Then
                If Not IsDBNull(DsTemp.Tables(0).Rows(8)) Then
                    StrVal = DsTemp.Tables(0).Rows(8)(0)
                    StrVal = TempCrypt.UNSCRAMBLEONE(StrVal)

                    StrArr = Split(StrVal, "|")
                    If UBound(StrArr) >= ModuleId - 1 Then
                        If StrArr(ModuleId - 1) = 1 Then
                            Flg = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If DsTemp Is Nothing Then
            Else
                DsTemp.Dispose()
            End If
        End Try
        Return Flg
    End Function

    ''' <summary>
    ''' Builds a " | "-separated list of the enabled module names for a package, leaving out "MIS
    ''' REPORTS". SysDepend row i is paired with flag field i purely by row position. The name comes
    ''' from the row's second column, unscrambled with UnScrambleTwo.
    ''' </summary>
    Public Shared Function AddOnModules(ByVal PackageId As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As String
        Dim TempCrypt As New Crypt
        Dim DsNew As DataSet
        Dim DsTemp As DataSet
        Dim i As Integer
        Dim Ret As String

        Try
            Dim Str, StrVal As String
            Dim StrArr() As String

            Str = ""
            DsNew = Util1.GetDataSet4Query("Select * from SysDepend where col3='" & Replace(ScrambleTwo(PackageId), "'", "''") & "'", TempCon, TempTrans)
            If DsNew.Tables(0).Rows.Count > 0 Then

                DsTemp = New DataSet
                DsTemp = Util1.GetDataSet4Query("Select * from Bufferobj", TempCon, TempTrans)
                If DsTemp.Tables(0).Rows.Count > 0 Then
                    If Not IsDBNull(DsTemp.Tables(0).Rows(8)) Then
                        StrVal = DsTemp.Tables(0).Rows(8)(0)
                        StrVal = TempCrypt.UNSCRAMBLEONE(StrVal)

                        StrArr = Split(StrVal, "|")
                        For i = 0 To DsNew.Tables(0).Rows.Count - 1
                            ' Only indexes up to UBound-1 are consulted. For example, flags
                            ' "1|0|1" have UBound 2, so only rows 0 and 1 are tested.
                            If i <= UBound(StrArr) - 1 Then
                                If StrArr(i) = 1 Then
                                    If UnScrambleTwo(DsNew.Tables(0).Rows(i)(1)) <> "MIS REPORTS" Then
                                        Str = Str & UnScrambleTwo(DsNew.Tables(0).Rows(i)(1)) & " | "
                                    End If

                                End If
                            End If
                        Next
                    End If
                End If
            End If
            ' Strips the trailing " | " (three characters). For example, "A | B | " becomes "A |
            ' B"; no enabled modules gives "".
            Ret = If(Str <> "", Mid(Str, 1, Len(Str) - 3), "")
            Return Ret
        Catch ex As Exception
            Throw ex
        Finally
            ' DsTemp stays Nothing when SysDepend has no rows for the package, so it is disposed
            ' only if it was loaded.
            If DsTemp Is Nothing Then
            Else
                DsTemp.Dispose()
            End If
        End Try
    End Function
#Region "for Print"
    ''' <summary>
    ''' Instance forwarders to Crypt's print license routines: one checks a key against a date and
    ''' license number, the other produces one from them.
    ''' </summary>
    Public Function PrintDecrypytLic(ByVal Key As String, ByVal Sysdate As Date, ByVal LicenseNumber As String) As Boolean
        Dim tempcrypt As New Crypt
        Try
            Return tempcrypt.PrintDecrypytLic(Key, Sysdate, LicenseNumber)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function PrintEncrypytLic(ByVal Sysdate As Date, ByVal LicenseNumber As String) As String
        Dim tempcrypt As New Crypt
        Try
            Return tempcrypt.PrintEncrypytLic(Sysdate, LicenseNumber)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

End Class
End Namespace
