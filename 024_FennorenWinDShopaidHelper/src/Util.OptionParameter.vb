' Looks up a configuration option by its key and returns its effective value as a string. The
' option row decides where the value comes from: the row itself, a per-role row matched on the
' shared RoleID, or a per-machine row matched on Environment.MachineName. For list-type options
' (Parametertype 2) the stored value is matched against Parametertext, a semicolon-separated list
' of label-value pairs, and a YES or NO label becomes 1 or 0. The method can also open a modal
' frmUserAuthentication dialog and sets the shared UserAuthenticationOverrule flag on some role
' paths. Any exception ends the lookup with an empty string.
Imports System.Data.SqlClient
Imports Fennoren.DShopaid
Imports Fennoren.Win.DShopaid.BillCopies
Imports Fennoren.Win.DShopaid.ReportDesigner
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports NZipLib

Imports Fennoren.win.DShopaid.PrintSettings

Partial Public Class Util
    ''' <summary>
    ''' Key selects the option row. RowID makes list options return the matched value instead of its
    ''' label. Con replaces the method's own connection only when it points at a different database.
    ''' activeform is used only on the role overrule path when no role row exists, and must then be
    ''' non-null. On that dialog path, or when a list value matches no entry, no branch assigns a
    ''' result and the function returns Nothing instead of an empty string.
    ''' </summary>
    Public Shared Function GetOptionParameter(ByVal OptGrpId As Int16, ByVal Key As String, Optional ByVal RowID As Boolean = False, Optional ByVal isRoleSpecific As Boolean = False, Optional ByVal Con As IDbConnection = Nothing, Optional ByVal Trans As IDbTransaction = Nothing, Optional ByVal activeform As Form = Nothing) As String
        Dim cn As IDbConnection = Nothing
        Dim cnChanged As Boolean = False
        Try
            ' The method always opens its own connection first, even when Con is supplied, because
            ' it compares databases against it. If Con is on the same database, Con is ignored.
            cn = GetConnection()
            cn.Open()
            If Not Con Is Nothing Then
                If Con.Database <> cn.Database Then
                    ' cnChanged records that cn now belongs to the caller, so the Finally block
                    ' must not dispose it. The connection opened above is disposed here instead.
                    cnChanged = True
                    cn.Dispose()
                    cn = Con
                End If
            End If

            ' Single quotes in Key are doubled because the key is pasted into a text filter, so
            ' O'Hara becomes 'O''Hara'. A failure in this lookup ends in the outer Catch with an
            ' empty string.
            Dim opt As Data4Sql.OptionParameter = New Data4Sql.OptionParameter("Parameterkey = '" & Replace(Key, "'", "''") & "'", cn, Nothing)
            ' A ClientSpecific of zero means the value comes from this row or a role row. Any
            ' other value switches to the per-machine lookup in the final Else branch.
            If opt.ClientSpecific = 0 Then
                If Not opt.IsRoleSpecific Then
                    ' Example: Parametertext "Daily-D;Weekly-W" with Parametervalue "W" returns
                    ' "Weekly", or "W" when RowID is set. "Yes-1;No-0" with value "1" returns 1.
                    ' The YES/NO test comes before RowID, so RowID never changes a yes/no answer.
                    If opt.Parametertype = 2 Then
                        If opt.Parametertext <> Nothing Then
                            Dim temparray1, temparraytoread
                            ' Each entry is split on "-" and only parts 0 and 1 are read, so a
                            ' label that contains a hyphen compares the wrong part. An entry with
                            ' no hyphen makes index 1 out of range, which the outer Catch turns
                            ' into "".
                            temparray1 = Split(opt.Parametertext, ";")
                            Dim i As Integer
                            For i = 0 To UBound(temparray1)
                                temparraytoread = Split(temparray1(i), "-")
                                If temparraytoread(1) = opt.Parametervalue Then
                                    If UCase(temparraytoread(0)) = "YES" Then
                                        GetOptionParameter = 1
                                        Exit Function
                                    End If
                                    If UCase(temparraytoread(0)) = "NO" Then
                                        GetOptionParameter = 0
                                        Exit Function
                                    End If
                                    If RowID Then
                                        GetOptionParameter = temparraytoread(1)
                                        Exit Function
                                    Else
                                        GetOptionParameter = temparraytoread(0)
                                        Exit Function
                                    End If
                                End If
                            Next
                        Else
                            GetOptionParameter = ""
                            Exit Function
                        End If
                    Else
                        ' Non-list options: the stored value wins, then Defaultvalue, then an
                        ' empty string when both are DBNull.
                        If IsDBNull(opt.Parametervalue) Then
                            If IsDBNull(opt.Defaultvalue) Then
                                GetOptionParameter = ""
                                Exit Function
                            Else
                                GetOptionParameter = opt.Defaultvalue
                                Exit Function
                            End If
                        Else
                            GetOptionParameter = opt.Parametervalue
                            Exit Function
                        End If
                    End If
                ElseIf opt.IsRoleSpecific Then
                    ' In overrule mode, a role row's value is returned as stored, without list
                    ' mapping. If the role has no row, the user is asked to authenticate instead.
                    If opt.OptionOverRule Then
                        Try
                            Dim opt4Role4 As Data4Sql.Option4Role

                            ' Val turns Parameterid into a number for the filter. RoleID is shared
                            ' state that must be set before this call, or the filter matches the
                            ' wrong role.
                            opt4Role4 = New Data4Sql.Option4Role("ParameterId=" & Val(opt.Parameterid) & " and OptionGroupId=" & opt.Optiongroupid & " and GroupId=" & RoleID, cn, Nothing, False)
                            ' The flag is cleared here because a role row exists, so no
                            ' authentication was needed for this option.
                            UserAuthenticationOverrule = False
                            GetOptionParameter = opt4Role4.ParameterValue
                            Exit Function
                        Catch ex As Option4RoleNotFoundException
                            Dim af As Form, control As Control
                            af = activeform
                            ' If activeform is Nothing, this line throws inside the Catch. The
                            ' outer Catch then returns "".
                            control = af.ActiveControl
                            ' The dialog opens only when the form's Tag is 0. Otherwise nothing is
                            ' shown and the flag is left as it was.
                            If af.Tag = 0 Then
                                Dim fUserAuthentication As New frmUserAuthentication(af, control)
                                MyForms.FUserAuthentication = fUserAuthentication
                                MyForms.FUserAuthentication.Text = opt.Parameterdescription
                                ' optGrp and Key are set on frmUserAuthentication itself, not on
                                ' the instance. They must be assigned before ShowDialog so the
                                ' dialog can read them.
                                frmUserAuthentication.optGrp = opt.Optiongroupid
                                frmUserAuthentication.Key = opt.Parameterkey
                                MyForms.FUserAuthentication.ShowDialog()
                                ' This is set after the modal dialog closes, whatever the dialog's
                                ' outcome. No result is assigned on this path.
                                UserAuthenticationOverrule = True
                            End If
                        End Try
                    Else

                        ' Without overrule, the role row's value is mapped through the parent
                        ' option's list. If no role row exists, the lookup falls back to the
                        ' option's own data.
                        Try
                            Dim opt4Role4 As Data4Sql.Option4Role = New Data4Sql.Option4Role("ParameterId=" & Val(opt.Parameterid) & " and OptionGroupId=" & opt.Optiongroupid & " and GroupId=" & RoleID, cn, Nothing, False)
                            If opt.Parametertype = 2 Then
                                ' Example: Parametertext "Yes-1;No-0" with a role value of "0"
                                ' returns 0, whatever the option's own Parametervalue is.
                                If opt4Role4.ParameterValue <> Nothing Then
                                    Dim temparray1, temparraytoread
                                    temparray1 = Split(opt.Parametertext, ";")
                                    Dim i As Integer
                                    For i = 0 To UBound(temparray1)
                                        temparraytoread = Split(temparray1(i), "-")
                                        If temparraytoread(1) = opt4Role4.ParameterValue Then
                                            If UCase(temparraytoread(0)) = "YES" Then
                                                GetOptionParameter = 1
                                                Exit Function
                                            End If
                                            If UCase(temparraytoread(0)) = "NO" Then
                                                GetOptionParameter = 0
                                                Exit Function
                                            End If
                                            If RowID Then
                                                GetOptionParameter = temparraytoread(1)
                                                Exit Function
                                            Else
                                                GetOptionParameter = temparraytoread(0)
                                                Exit Function
                                            End If
                                        End If
                                    Next
                                Else
                                    GetOptionParameter = ""
                                    Exit Function
                                End If
                            Else
                                If IsDBNull(opt4Role4.ParameterValue) Then
                                    If IsDBNull(opt.Defaultvalue) Then
                                        GetOptionParameter = ""
                                        Exit Function
                                    Else
                                        GetOptionParameter = opt.Defaultvalue
                                        Exit Function
                                    End If
                                Else
                                    GetOptionParameter = opt4Role4.ParameterValue
                                    Exit Function
                                End If
                            End If
                        Catch ex As Option4RoleNotFoundException

                            ' The list fallback matches Defaultvalue, not Parametervalue. The
                            ' non-list fallback below still tries Parametervalue first.
                            If opt.Parametertype = 2 Then
                                If opt.Parametertext <> Nothing Then
                                    Dim temparray1, temparraytoread
                                    temparray1 = Split(opt.Parametertext, ";")
                                    Dim i As Integer
                                    For i = 0 To UBound(temparray1)
                                        temparraytoread = Split(temparray1(i), "-")
                                        If temparraytoread(1) = opt.Defaultvalue Then
                                            If UCase(temparraytoread(0)) = "YES" Then
                                                GetOptionParameter = 1
                                                Exit Function
                                            End If
                                            If UCase(temparraytoread(0)) = "NO" Then
                                                GetOptionParameter = 0
                                                Exit Function
                                            End If
                                            If RowID Then
                                                GetOptionParameter = temparraytoread(1)
                                                Exit Function
                                            Else
                                                GetOptionParameter = temparraytoread(0)
                                                Exit Function
                                            End If
                                        End If
                                    Next
                                Else
                                    GetOptionParameter = ""
                                    Exit Function
                                End If
                            Else
                                If IsDBNull(opt.Parametervalue) Then
                                    If IsDBNull(opt.Defaultvalue) Then
                                        GetOptionParameter = ""
                                        Exit Function
                                    Else
                                        GetOptionParameter = opt.Defaultvalue
                                        Exit Function
                                    End If
                                Else
                                    GetOptionParameter = opt.Parametervalue
                                    Exit Function
                                End If
                            End If
                        Catch ex As Exception
                            GetOptionParameter = ""
                            Exit Function
                        End Try
                        ' Runs only when a list value matched no entry, so the flag is cleared and
                        ' the function returns Nothing.
                        UserAuthenticationOverrule = False
                    End If

                End If


            Else
                Try
                    ' Per-machine values are keyed on the computer name in quotes. The same list
                    ' mapping and fallbacks as the role branch then apply.
                    Dim opt4Role4 As Data4Sql.Option4System = New Data4Sql.Option4System("ParameterId=" & Val(opt.Parameterid) & " and OptionGroupId=" & opt.Optiongroupid & " and SystemName='" & Environment.MachineName & "'", cn, Nothing, False)
                    If opt.Parametertype = 2 Then
                        ' Not x = Nothing works the same as the <> tests in the other branches.
                        If Not opt4Role4.ParameterValue = Nothing Then
                            Dim temparray1, temparraytoread
                            temparray1 = Split(opt.Parametertext, ";")
                            Dim i As Integer
                            For i = 0 To UBound(temparray1)
                                temparraytoread = Split(temparray1(i), "-")
                                If temparraytoread(1) = opt4Role4.ParameterValue Then
                                    If UCase(temparraytoread(0)) = "YES" Then
                                        GetOptionParameter = 1
                                        Exit Function
                                    End If
                                    If UCase(temparraytoread(0)) = "NO" Then
                                        GetOptionParameter = 0
                                        Exit Function
                                    End If
                                    If RowID Then
                                        GetOptionParameter = temparraytoread(1)
                                        Exit Function
                                    Else
                                        GetOptionParameter = temparraytoread(0)
                                        Exit Function
                                    End If
                                End If
                            Next
                        Else
                            GetOptionParameter = ""
                            Exit Function
                        End If
                    Else
                        If IsDBNull(opt4Role4.ParameterValue) Then
                            If IsDBNull(opt.Defaultvalue) Then
                                GetOptionParameter = ""
                                Exit Function
                            Else
                                GetOptionParameter = opt.Defaultvalue
                                Exit Function
                            End If
                        Else
                            GetOptionParameter = opt4Role4.ParameterValue
                            Exit Function
                        End If
                    End If
                Catch ex As Option4RoleNotFoundException

                    If opt.Parametertype = 2 Then
                        If Not opt.Parametertext = Nothing Then
                            Dim temparray1, temparraytoread
                            temparray1 = Split(opt.Parametertext, ";")
                            Dim i As Integer
                            For i = 0 To UBound(temparray1)
                                temparraytoread = Split(temparray1(i), "-")
                                ' As in the role fallback, the list is matched against
                                ' Defaultvalue here.
                                If temparraytoread(1) = opt.Defaultvalue Then
                                    If UCase(temparraytoread(0)) = "YES" Then
                                        GetOptionParameter = 1
                                        Exit Function
                                    End If
                                    If UCase(temparraytoread(0)) = "NO" Then
                                        GetOptionParameter = 0
                                        Exit Function
                                    End If
                                    If RowID Then
                                        GetOptionParameter = temparraytoread(1)
                                        Exit Function
                                    Else
                                        GetOptionParameter = temparraytoread(0)
                                        Exit Function
                                    End If
                                End If
                            Next
                        Else
                            GetOptionParameter = ""
                            Exit Function
                        End If
                    Else
                        If IsDBNull(opt.Parametervalue) Then
                            If IsDBNull(opt.Defaultvalue) Then
                                GetOptionParameter = ""
                                Exit Function
                            Else
                                GetOptionParameter = opt.Defaultvalue
                                Exit Function
                            End If
                        Else
                            GetOptionParameter = opt.Parametervalue
                            Exit Function
                        End If
                    End If
                Catch ex As Exception
                    GetOptionParameter = ""
                    Exit Function
                End Try
            End If


        Catch ex As Exception
            ' This catches everything not handled above: opening the connection, the option
            ' lookup, and a malformed list entry. Callers therefore cannot tell a failure from an
            ' option whose value is empty.
            GetOptionParameter = ""
            Exit Function
        Finally
            ' Only the connection this method opened is disposed. A caller's Con stays open, and
            ' the connection opened earlier was already disposed when cnChanged was set.
            If (Not cnChanged) AndAlso Not cn Is Nothing Then
                cn.Dispose()
            End If
        End Try
    End Function

   End Class
