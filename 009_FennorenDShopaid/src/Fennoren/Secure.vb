' Checks and reads licence and organisation data held in two database tables, and exposes thin
' shared wrappers over the wsLicCrypt Crypt class. GetOrgInformation reads BufferObj and TypesTemp
' on the given connection and cross-checks them row by row. It then uses fixed row positions of
' BufferObj for the demo flag, expiry dates, organisation details and package id, and returns them
' as an OrgInfo. EnableWebBasedOrder and ModuleEnabled read the pipe-separated setting held in row
' 8 of BufferObj. Each method creates its own Crypt and shares no state, so calls can come in any
' order.
Imports Fennoren.DShopaid
Imports wsLicCrypt
Imports System.Xml.XPath
Namespace Global.Fennoren
Public Class Secure
    ''' <summary>
    ''' Result of GetOrgInformation. An early return with InvalidLicense or DemoExpired is a fresh
    ''' value with only that flag set, and every other field keeps its default of empty, zero or
    ''' False. The returns with DateCheckExpired or AMCCheckExpired carry the full data.
    ''' </summary>
    Public Structure OrgInfo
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
    End Structure
    ''' <summary>
    ''' Forwards to Crypt.GetHardDiskNumber and rethrows any exception to the caller.
    ''' </summary>
    Public Shared Function GetHardDiskNumber() As String
        Dim Chk As New Crypt
        Try
            GetHardDiskNumber = Chk.GetHardDiskNumber
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' TempCon must be a SqlConnection, because it is assigned to SqlCommand.Connection. If the
    ''' connection is closed, each Fill opens it and closes it again.
    ''' </summary>
    Public Function GetOrgInformation(ByVal TempCon As IDbConnection) As Secure.OrgInfo
        Dim cmd As SqlClient.SqlCommand
        Try
            cmd = New SqlClient.SqlCommand
            With cmd
                .Connection = TempCon
                .CommandText = "Select * From BufferObj"
                .CommandType = CommandType.Text
                ' Zero removes the command time limit, so a slow read waits indefinitely.
                .CommandTimeout = 0
            End With
            Dim dTable As New DataTable
            Dim da As New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dTable)
            cmd = New SqlClient.SqlCommand
            With cmd
                .Connection = TempCon
                .CommandText = "Select * From TypesTemp"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Dim d1 As New DataTable
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(d1)

            ' Both tables must hold the same number of rows; otherwise the result carries only
            ' InvalidLicense.
            If d1.Rows.Count <> dTable.Rows.Count Then
                Dim OrgInfoTemp As New Secure.OrgInfo
                OrgInfoTemp.InvalidLicense = True
                GetOrgInformation = OrgInfoTemp
                Exit Function
            End If
            Dim objCrypt As New Crypt
            Dim I As Integer
            Dim Str1 As String
            Dim Str2 As String
            With objCrypt
                For I = 0 To dTable.Rows.Count - 1 Step 1
                    Str1 = .UNSCRAMBLEONE(dTable.Rows(I)(0))
                    Str2 = .UNSCRAMBLETWO(d1.Rows(d1.Rows.Count - (I + 1))(0))
                    If Str1 <> Str2 Then
                        Dim OrgInfoTemp As New Secure.OrgInfo
                        OrgInfoTemp.InvalidLicense = True
                        GetOrgInformation = OrgInfoTemp
                        Exit Function
                    End If
                Next
            End With

            cmd = New SqlClient.SqlCommand
            With cmd
                .Connection = TempCon
                .CommandText = "Select GetDate()"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            d1 = New DataTable
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(d1)
            ' Uses the server date rather than the local clock. Round-tripping it through a
            ' dd/MM/yy string leaves no time of day, so later comparisons are by calendar day.
            Dim SysDate As Date = Format(d1.Rows(0).Item(0), "dd/MM/yy")
            Dim Temp As Integer
            ' Row 11 holds the demo flag. Val yields 0 for non-numeric text, so only a value of 1
            ' turns the demo check on. BufferObj needs at least 13 rows here; otherwise the row
            ' index throws and the exception is rethrown.
            Temp = Val(objCrypt.UNSCRAMBLEONE(dTable.Rows(11).Item(0)))
            Dim TempDate As Date
            If Temp = 1 Then
                Dim DemoDate As Date
                ' A demo install passes only while row 12 holds a parseable date later than today.
                ' An empty or unparseable value, or a date on or before today, returns DemoExpired
                ' alone.
                If objCrypt.UNSCRAMBLEONE(dTable.Rows(12).Item(0)) <> "" And IsDate(objCrypt.UNSCRAMBLEONE(dTable.Rows(12)(0))) Then
                    DemoDate = Format(CDate(objCrypt.UNSCRAMBLEONE(dTable.Rows(12)(0))), "dd/MM/yy")
                    If SysDate < DemoDate Then
                    Else
                        Dim OrgInfoTemp As New Secure.OrgInfo
                        OrgInfoTemp.DemoExpired = True
                        GetOrgInformation = OrgInfoTemp
                        Exit Function
                    End If
                Else
                    Dim OrgInfoTemp As New Secure.OrgInfo
                    OrgInfoTemp.DemoExpired = True
                    GetOrgInformation = OrgInfoTemp
                    Exit Function
                End If
            End If
            Dim OrgInfoValue As New Secure.OrgInfo
            ' Row 6 is the licence date. When it is 15 or fewer days away, the prompt flag is set
            ' along with the day count; for example, 10 days ahead gives LicenseExpiryDays 10. A
            ' date already past also qualifies and gives a negative count.
            If objCrypt.UNSCRAMBLEONE(dTable.Rows(6).Item(0)) <> "" And IsDate(objCrypt.UNSCRAMBLEONE(dTable.Rows(6).Item(0))) Then
                TempDate = Format(CDate(objCrypt.UNSCRAMBLEONE(dTable.Rows(6).Item(0))), "dd/MM/yy")
                If DateDiff(DateInterval.Day, SysDate, TempDate) <= 15 Then
                    OrgInfoValue.RaisePromt4LicenseExpiry = True
                    OrgInfoValue.LicenseExpiryDays = DateDiff(DateInterval.Day, SysDate, TempDate)
                End If
            End If
            ' Row 7 is tested the same way for the AMC date, with a 30-day window; for example, 20
            ' days ahead gives AMCExpiryDays 20.
            If objCrypt.UNSCRAMBLEONE(dTable.Rows(7).Item(0)) <> "" And IsDate(objCrypt.UNSCRAMBLEONE(dTable.Rows(7).Item(0))) Then
                TempDate = Format(CDate(objCrypt.UNSCRAMBLEONE(dTable.Rows(7).Item(0))), "dd/MM/yy")
                If DateDiff(DateInterval.Day, SysDate, TempDate) <= 30 Then
                    OrgInfoValue.RaisePromt4AMCExpiry = True
                    OrgInfoValue.AMCExpiryDays = DateDiff(DateInterval.Day, SysDate, TempDate)
                End If
            End If
            ' Rows 0 to 4 supply the name, billing address, report address, licence number and
            ' user count. The user count text is converted implicitly to Integer, so non-numeric
            ' text throws.
            With OrgInfoValue
                .OrgName = objCrypt.UNSCRAMBLEONE(dTable.Rows(0).Item(0))
                .OrgBillAddress = objCrypt.UNSCRAMBLEONE(dTable.Rows(1).Item(0))
                .OrgReportAddress = objCrypt.UNSCRAMBLEONE(dTable.Rows(2).Item(0))
                .LicNo = objCrypt.UNSCRAMBLEONE(dTable.Rows(3).Item(0))
                .TotalNoOfUsers = objCrypt.UNSCRAMBLEONE(dTable.Rows(4).Item(0))
                ' Row 14 is optional: with fewer than 15 rows PackageId defaults to 1. When the
                ' row is present, its text must convert to Short.
                If dTable.Rows.Count >= 15 Then
                    Dim PId As String
                    PId = objCrypt.UNSCRAMBLEONE(dTable.Rows(14).Item(0))
                    .PackageId = PId
                Else
                    .PackageId = 1
                End If
                ' OrgInfo is a Structure, so this stores a copy. The later flag changes are
                ' therefore assigned to the return value again before each exit.
                GetOrgInformation = OrgInfoValue
                    ' Once today reaches or passes the licence date, DateCheckExpired is set and
                    ' the function returns without the AMC check. Because of this early return,
                    ' the two expired flags are never set together.
                    If objCrypt.UNSCRAMBLEONE(dTable.Rows(6).Item(0)) <> "" And IsDate(objCrypt.UNSCRAMBLEONE(dTable.Rows(6).Item(0))) Then
                        TempDate = Format(CDate(objCrypt.UNSCRAMBLEONE(dTable.Rows(6).Item(0))), "dd/MM/yy")
                        If SysDate >= TempDate Then
                        OrgInfoValue.DateCheckExpired = True
                        GetOrgInformation = OrgInfoValue
                        Exit Function
                        End If
                    End If
                    ' Applies the same test to the AMC date. If neither date has passed, the copy
                    ' stored before these checks is returned unchanged.
                    If objCrypt.UNSCRAMBLEONE(dTable.Rows(7).Item(0)) <> "" And IsDate(objCrypt.UNSCRAMBLEONE(dTable.Rows(7).Item(0))) Then
                        TempDate = Format(CDate(objCrypt.UNSCRAMBLEONE(dTable.Rows(7).Item(0))), "dd/MM/yy")
                        If SysDate >= TempDate Then
                        OrgInfoValue.AMCCheckExpired = True
                        GetOrgInformation = OrgInfoValue
                        Exit Function
                        End If
                    End If
            End With

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' This and each wrapper below it creates a new Crypt, forwards its arguments unchanged and
    ''' rethrows any exception, adding no logic of its own.
    ''' </summary>
    Public Shared Function ScrambleOne(ByVal StrScramble As String) As String
        Dim Chk As New Crypt
        Try
            ScrambleOne = Chk.SCRAMBLEONE(StrScramble)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function ScrambleTwo(ByVal StrScramble As String) As String
        Dim Chk As New Crypt
        Try
            ScrambleTwo = Chk.SCRAMBLETWO(StrScramble)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function UnScrambleOne(ByVal StrScramble As String) As String
        Dim Chk As New Crypt
        Try
            UnScrambleOne = Chk.UNSCRAMBLEONE(StrScramble)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function UnScrambleTwo(ByVal StrScramble As String) As String
        Dim Chk As New Crypt
        Try
            UnScrambleTwo = Chk.UNSCRAMBLETWO(StrScramble)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function unScramble(ByVal StrScramble As String, ByVal signature As String) As String
        Dim Chk As New Crypt
        Try
            unScramble = Chk.HDUnScramble(StrScramble, signature)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function Scramble(ByVal StrScramble As String, ByVal Signature As String) As String
        Dim Chk As New Crypt
        Try
            Scramble = Chk.HDScramble(StrScramble, Signature)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function PNETDecryptCode(ByVal ProductCode As String, ByVal Grn As String) As Double
        Dim Chk As New Crypt
        Try
            PNETDecryptCode = Chk.PNETDecryptCode(ProductCode, Grn)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Shared Function DecrypytLic(ByVal Key As String, ByVal SysDate As Date, ByVal LicenseNumber As String) As String
        Dim Chk As New Crypt
        Try
            DecrypytLic = Chk.DecrypytLic(Key, SysDate, LicenseNumber)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Shared Function PNETEcryptCode(ByVal ProductCode As String, ByVal Grn As String) As Double
        Dim Chk As New Crypt
        Try
            PNETEcryptCode = Chk.PNETEncryptCode(ProductCode, Grn)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Shared Function PNETDecryptName(ByVal ProductName As String, ByVal Grn As String) As String
        Dim Chk As New Crypt
        Try
            PNETDecryptName = Chk.PNETDecryptName(ProductName, Grn)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Shared Function PNETEcryptName(ByVal ProductName As String, ByVal Grn As String) As String
        Dim Chk As New Crypt
        Try
            PNETEcryptName = Chk.PNETEncryptName(ProductName, Grn)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Shared Sub UPDATEREGIONALSETTING()
        Dim Chk As New Crypt
        Try
            Chk.UpdateRegionalSetting()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns True whenever Crypt.UpdateLicenseInfo completes; a failure surfaces as an exception,
    ''' never as False.
    ''' </summary>
    Public Shared Function UpdateLicenseInfo(ByVal Table As String, ByVal Row As String, ByVal value As String, ByVal Con As IDbConnection) As Boolean
        Dim Chk As New Crypt
        Try
            Chk.UpdateLicenseInfo(Table, Row, value, Con)
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when field index 4 of the pipe-separated row 8 setting, after
    ''' UNSCRAMBLEONE, converts to 1. For example, 1|0|0|1|1 gives True, and a setting with fewer
    ''' than five fields gives False.
    ''' </summary>
    Public Shared Function EnableWebBasedOrder(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Boolean
        Dim Crypt As New Crypt
        Dim dst As DataSet
        Dim SettingString As String
        Dim SplitString() As String
        Try
            EnableWebBasedOrder = False
            dst = New DataSet
            dst = Util1.GetDataSet4Query("Select * from Bufferobj", TempCon, TempTrans)
            ' Row 8 is read whenever any rows exist, so a table with 1 to 8 rows throws here and
            ' the exception is rethrown. A non-numeric field makes CDbl throw the same way.
            If dst.Tables(0).Rows.Count > 0 Then
                If Not IsDBNull(dst.Tables(0).Rows(8)) Then
                    SettingString = dst.Tables(0).Rows(8)(0)
                    SettingString = Crypt.UNSCRAMBLEONE(SettingString)
                    SplitString = Split(SettingString, "|")
                    If UBound(SplitString) >= 4 Then
                        If CDbl(SplitString(4)) = 1 Then
                            EnableWebBasedOrder = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' Disposes the query result on every path, including the rethrow.
            If dst IsNot Nothing Then
                dst.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' ModuleId is 1-based: ModuleId 5 reads field index 4, the same field EnableWebBasedOrder
    ''' tests. An id larger than the field count gives False. An id below 1 makes the index
    ''' negative, so the array access throws.
    ''' </summary>
    Public Shared Function ModuleEnabled(ByVal ModuleId As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Boolean
        Dim Crypt As New Crypt
        Dim dst As DataSet
        Dim SettingString As String
        Dim SplitString() As String
        Try
            ModuleEnabled = False
            dst = New DataSet
            dst = Util1.GetDataSet4Query("Select * from Bufferobj", TempCon, TempTrans)
            If dst.Tables(0).Rows.Count > 0 Then
                If Not IsDBNull(dst.Tables(0).Rows(8)) Then
                    SettingString = dst.Tables(0).Rows(8)(0)
                    SettingString = Crypt.UNSCRAMBLEONE(SettingString)
                    SplitString = Split(SettingString, "|")
                    If UBound(SplitString) >= ModuleId - 1 Then
                        If CDbl(SplitString(ModuleId - 1)) = 1 Then
                            ModuleEnabled = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If dst IsNot Nothing Then
                dst.Dispose()
            End If
        End Try
    End Function


End Class
End Namespace
