' Maps a key press on a screen to the stored shortcut action for the current module and package.
' It also turns a stored shortcut back into readable text or a Keys value. Shortcut builds a
' filter from the pressed key and its Ctrl and Shift flags, loads the matching
' Settings4Shortcutkey row, then checks role options to decide whether the current role may use
' it. When more than one row matches, it lists the clashing captions in a message instead. The two
' GetShortcutKeys overloads work the other way: they look up a row by its Keys text over the
' shared UserCon connection and render its modifiers plus key name.
Option Strict Off
Option Explicit On

Imports Fennoren
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Checksums
Imports System.Management
Imports Fennoren.DShopaid.Data4Sql.ReadWriteXmlHelper
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports System.Deployment.Application
Imports Fennoren.Win.Shopaid4Sql.Util
Imports Fennoren.DShopaid.GenericData4Sql3
Imports DevExpress
Imports DevExpress.XtraEditors
Partial Public Class Util
    '---Moved from shopaid.dll
    Public Shared Function Shortcut(ByVal ModuleId As Integer, ByVal e As KeyEventArgs, Optional ByVal Con As IDbConnection = Nothing) As String
        Dim sKeys As String = ""
        Dim ON4Role As String = ""
        Dim where As String = ""
        Dim wherecondtn As String = ""
        Dim cn As IDbConnection
        Dim ds As DataSet
        Dim icount As Integer
        Dim KeyStr As String
        Try
            ' The lookup runs only for F1 to F12 on their own, or for letters, codes 47 to 58 and
            ' function keys held with Ctrl or Shift; any other key returns an empty string without
            ' touching the database.
            If (e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F12) Or ((e.Control Or e.Shift) And ((e.KeyCode >= Keys.A And e.KeyCode <= Keys.Z) Or (e.KeyCode >= 47 And e.KeyCode <= 58) Or (e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F12))) Then
                ' A caller-supplied connection is used as is and left open; otherwise one is
                ' opened here and closed again in the Finally block.
                If Con IsNot Nothing Then
                    cn = Con
                Else
                    cn = GetConnection()
                    cn.Open()
                End If

                ' The filter matches the key code as a number and Ctrl and Shift as 1 or 0; Alt is
                ' not part of it, and rows with package 0 apply to every package. For example,
                ' Ctrl+S gives Shortcut=83, ControlKey=1 and ShiftKey=0.
                where = "ModuleId=" & ModuleId & " and "
                where &= "Shortcut=" & e.KeyCode & " and "
                where &= "ControlKey=" & IIf(e.Control, 1, 0) & " and "
                where &= "ShiftKey=" & IIf(e.Shift, 1, 0)
                where &= " and (packageId=" & PackageId & " or packageid=0)"
                Try
                    ' The constructor throws when no row or more than one row matches; no match
                    ' leaves sKeys empty, and a clash is reported to the user below.
                    Dim sk As New Data4Sql.Setting4Shortcutkey(where, cn, Nothing, False)
                    sKeys = sk.Keys

                    ' When both ids are set, the shortcut may be governed per role. If no
                    ' role-specific option parameter exists, the keys are returned unchanged; if
                    ' one exists, the current RoleID's stored value must be 1, and a missing role
                    ' row blocks the shortcut.
                    If sk.OptionGroupId <> 0 And sk.ParameterId <> 0 Then
                        ON4Role = "optiongroupid=" & sk.OptionGroupId & " and "
                        ON4Role &= "parameterid=" & sk.ParameterId & " and isrolespecific=1"
                        Try
                            Dim Op As New OptionParameter(ON4Role, cn, Nothing)

                            wherecondtn = "GroupId=" & RoleID & " and "
                            wherecondtn &= "optiongroupid=" & sk.OptionGroupId & " and "
                            wherecondtn &= "parameterid=" & sk.ParameterId

                            Try
                                Dim Op4R As New Data4Sql.Option4Role(wherecondtn, cn, Nothing, False)
                                Dim flag As Integer = Op4R.ParameterValue
                                If flag = 1 Then
                                    sKeys = sk.Keys
                                Else
                                    sKeys = ""
                                End If
                            Catch ex3 As Fennoren.DShopaid.Option4RoleNotFoundException
                                sKeys = ""
                            End Try
                        Catch ex4 As Fennoren.DShopaid.OptionParameterNotFoundException
                            sKeys = sk.Keys
                        End Try
                    Else
                        sKeys = sk.Keys
                    End If
                Catch ex1 As Fennoren.DShopaid.Setting4ShortcutkeyOverflowException
                    '2 keys are assigned for same combination so the select statement in this  method should be changed to avoid duplication error

                    Dim svLst As String = ""

                    ' These are parallel lists: the code at each position names the key at the
                    ' same position in fkeys, so 65 gives A. Split leaves leading spaces, hence
                    ' the Trim on the codes.
                    Dim kycode As String = "113, 114, 115, 116, 117, 118, 119, 120, 121, 122, 123, 48, 49, 50, 51, 52, 53, 54, 55, 56, 57, 65, 66, 67, 68, 69, 70, 71, 72, 73, 74, 75, 76, 77, 78, 79, 80, 81, 82, 83, 84, 85, 86, 87, 88, 89, 90"
                    Dim fkeys As String = "F2, F3, F4, F5, F6, F7, F8, F9, F10, F11, F12, 0, 1, 2, 3, 4, 5, 6, 7, 8, 9, A, B, C, D, E, F, G, H, I, J, K, L, M, N, O, P, Q, R, S, T, U, V, W, X, Y, Z"
                    ' Reruns the same filter directly so every clashing row can be listed by
                    ' caption, numbered from 1 with a line break between entries.
                    ds = GetDataSet4Query("Select [keys],caption, Altkey, Shortcut,Shiftkey,controlkey from Settings4Shortcutkey where " & where, cn, Nothing)
                    If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                        icount = ds.Tables(0).Rows.Count
                        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                            svLst &= (i + 1) & ". " & ds.Tables(0).Rows(i).Item("Caption")
                            If i < ds.Tables(0).Rows.Count - 1 Then
                                svLst &= vbNewLine
                            End If

                        Next
                    End If

                    Dim fkys As String() = fkeys.Split(",")
                    Dim kycodes() As String = kycode.Split(",")
                    ' A key whose code is not in the list, such as F1, leaves KeyStr empty, so the
                    ' message shows only the modifiers.
                    If UBound(kycodes) > 1 Then
                        For i As Integer = 0 To UBound(fkys)
                            If CStr(e.KeyValue) = Trim(kycodes(i)) Then
                                KeyStr = fkys(i)
                            End If
                        Next
                    End If

                    ' Builds the bracketed label for the message, with modifiers in Alt, Ctrl,
                    ' Shift order followed by the key name.
                    Dim Skey As String = "("
                    If e.Alt Then
                        Skey &= "Alt + "
                    End If
                    If e.Control Then
                        Skey &= "CNTRL + "
                    End If
                    If e.Shift Then
                        Skey &= "SHIFT + "
                    End If
                    If Not KeyStr = "" Then
                        Skey &= KeyStr
                    End If

                    If Not Trim(Skey) = "" And Len(Skey) > 1 Then
                        Skey &= ")"
                    End If


                    ' sKeys stays empty here, so the caller gets no action for this key while the
                    ' duplicate rows remain.
                    DevExpress.XtraEditors.XtraMessageBox.Show(Skey & " Key is assigned for " & icount & " Operations" & vbNewLine & svLst, "Shortcut", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Catch ex2 As Fennoren.DShopaid.Setting4ShortcutkeyNotFoundException
                    'Do nothing
                End Try
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes only a connection this method opened; cn stays Nothing when the key was not
            ' eligible for lookup.
            If (cn Is Nothing = False) And Con Is Nothing Then
                If cn.State = ConnectionState.Open Then
                    cn.Close()
                End If
            End If
        End Try
        ' The result is empty when no row matched, the role blocked the shortcut, or rows clashed.
        Return sKeys
    End Function



    ''' <summary>
    ''' Renders a stored shortcut as text such as CTRL+SHIFT+S, joining modifiers in Ctrl, Alt,
    ''' Shift order with + and ending with the Keys name of the stored code. Key is matched against
    ''' the Keys column, with single quotes doubled for the SQL literal.
    ''' </summary>
    Public Shared Function GetShortcutKeys(ByVal ModuleId As Integer, ByVal Key As String) As String
        Dim Res As String
        Dim sk As Data4Sql.Setting4Shortcutkey
        Try
            sk = New Data4Sql.Setting4Shortcutkey("ModuleID = '" & ModuleId & "' And Keys = '" & Replace(Key, "'", "''") & "' and (packageId=" & PackageId & " or packageid=0)", UserCon, Nothing, False)
            If sk.ControlKey Then
                Res = "CTRL"
            End If

            If sk.AltKey = True Then
                ' Res starts as Nothing, which VB compares equal to an empty string, so the first
                ' modifier gets no leading +.
                Res &= IIf(Res = "", "", "+") & "ALT"
            End If

            If sk.ShiftKey Then
                Res &= IIf(Res = "", "", "+") & "SHIFT"
            End If

            If Res = "" Then
                Res = [Enum].GetName(GetType(Keys), CInt(sk.Shortcut))
            Else
                Res &= "+" & [Enum].GetName(GetType(Keys), CInt(sk.Shortcut))
            End If
            GetShortcutKeys = Res
        Catch ex As Exception
            ' Any failure, including a missing row, is shown to the user, and the function then
            ' returns Nothing.
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.ExceptionMessage), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


    End Function

    ''' <summary>
    ''' Does the same lookup but returns a combined Keys value in the same form as
    ''' KeyEventArgs.KeyData; for example, Ctrl+S becomes Keys.Control plus 83.
    ''' </summary>
    Public Shared Function GetShortcutKeys(ByVal ModuleId As Integer, ByVal Key As String, ByVal ReturnKeyCode As Boolean) As Keys
        Dim Res As Keys
        Dim sk As Data4Sql.Setting4Shortcutkey
        Try
            sk = New Data4Sql.Setting4Shortcutkey("ModuleID = '" & ModuleId & "' And Keys = '" & Replace(Key, "'", "''") & "' and (packageId=" & PackageId & " or packageid=0)", UserCon, Nothing, False)
            If sk.ControlKey Then
                Res = Keys.Control
            End If

            If sk.AltKey = True Then
                ' Adding modifier flags has the same effect as OR-ing them here, because each
                ' distinct bit is added at most once.
                Res += Keys.Alt
            End If

            If sk.ShiftKey Then
                Res += Keys.Shift
            End If

            Res += [Enum].Parse(GetType(Keys), sk.Shortcut)
            GetShortcutKeys = Res
        Catch ex As Exception
            ' On failure the message is shown and the result is Keys.None (0).
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.ExceptionMessage), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


    End Function

End Class
