' Shared Util helpers: one reads a configuration option by key, and two round a quantity to a
' step. The option reader loads the parameter row and decides where the value comes from. That is
' the row itself, a role-specific row for the current RoleID, or the default. List-type options
' (type 2) are decoded from their text. It works on the caller's connection when one is given,
' otherwise it opens its own, and it turns an unexpected exception into an empty string. For
' options with OptionOverRule and no role row, it opens an authentication form and sets the shared
' UserAuthenticationOverrule flag that callers read afterwards.
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren
Imports Fennoren.Win.Shopaid4Sql
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports System.Security.Cryptography
Imports System.Web.HttpUtility
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports System.Management
Imports WsCreditCardValidator4Plutus
Imports DevExpress.XtraBars.BarManager
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.DataFactory
Imports Fennoren.Win.DShopaid
Imports Fennoren.DShopaid.Data4Sql.SaleOrders
Imports DevExpress.XtraEditors.Controls
Imports FarPoint.Win.Spread
Partial Public Class Util
    ''' <summary>
    ''' Numeric results such as Return 1 come back as the strings "1" and "0", because the function
    ''' is declared As String. RowID chooses between returning the stored code or its label for
    ''' list-type options.
    ''' </summary>
    Public Shared Function GetOptionParameter1(ByVal OptGrpId As Short, ByVal Key As String, Optional ByVal RowID As Boolean = False, Optional ByVal activeform As Form = Nothing, Optional ByVal Con As IDbConnection = Nothing, Optional ByVal Trans As IDbTransaction = Nothing) As String
        Dim MyCon As IDbConnection
        Try
            If Con Is Nothing Then
                MyCon = GetConnection()
                MyCon.Open()
            Else : MyCon = Con
            End If
            ' Single quotes in Key are doubled so the key can sit inside the quoted filter text
            ' passed to OptionParameter.
            Dim P = New Data4Sql.OptionParameter("Parameterkey = '" & Replace(Key, "'", "''") & "'", MyCon, Nothing)
            If Not P.IsRoleSpecific Then
                If P.Parametertype = 2 Then
                    If P.Parametertext <> Nothing Then
                        ' Parametertext holds entries separated by ";", each written as
                        ' label-code. For example, "Daily-D;Weekly-W" splits into two entries.
                        Dim words As Object = Split(P.Parametertext, ";")
                        Dim strs As Object
                        For i As Integer = 0 To UBound(words)
                            strs = Split(words(i), "-")
                            ' The code part is compared with the stored value. With
                            ' "Daily-D;Weekly-W" and value "W", the result is "Weekly", or "W"
                            ' when RowID is True. Labels YES and NO, in any case, map to 1 and 0
                            ' instead.
                            If strs(1) = P.Parametervalue Then
                                If UCase(strs(0)) = "YES" Then
                                    Return 1
                                ElseIf UCase(strs(0)) = "NO" Then
                                    Return 0
                                ElseIf RowID Then
                                    Return strs(1)
                                Else
                                    Return strs(0)
                                End If
                            End If
                        Next
                    Else
                        Return ""
                    End If
                Else
                    ' Non-list options return the stored value, then the default, then "" when
                    ' both are DBNull.
                    If IsDBNull(P.Parametervalue) Then
                        If IsDBNull(P.Defaultvalue) Then
                            Return ""
                        Else : Return P.Defaultvalue
                        End If
                    Else : Return P.Parametervalue
                    End If
                End If

            ElseIf P.IsRoleSpecific Then
                ' With OptionOverRule set, a role row for the current role answers directly.
                ' Without one, the user must authenticate.
                If P.OptionOverRule Then
                    Try
                        ' Val turns Parameterid into a number before it is built into the filter
                        ' text. The filter matches on parameter, option group and the current
                        ' RoleID.
                        Dim O As New Option4Role("ParameterId=" & Val(P.Parameterid) & " and OptionGroupId=" & P.Optiongroupid & " and GroupId=" & RoleID, MyCon, Nothing, False)
                        ' The flag is cleared so a caller checking it sees that no authentication
                        ' was needed.
                        UserAuthenticationOverrule = False
                        Return O.ParameterValue
                    Catch ex As Option4RoleNotFoundException
                        Dim frm As Form = activeform
                        Dim ctl As Control = frm.ActiveControl
                        ' The form opens only when the active form's Tag is 0. It opens as an MDI
                        ' child of FMDIForm and receives the form and its active control.
                        If frm.Tag = 0 Then
                            FUserAuthentication = New frmUserAuthentication(frm, ctl)
                            FUserAuthentication.MdiParent = FMDIForm
                            FUserAuthentication.Show()
                            FUserAuthentication.Text = P.Parameterdescription
                            ' The option group and key go into shared fields of
                            ' frmUserAuthentication, so the form knows which option is being
                            ' approved.
                            frmUserAuthentication.optGrp = P.Optiongroupid
                            frmUserAuthentication.Key = P.Parameterkey
                            ' In this path nothing is returned, and callers rely on this flag
                            ' being True to know authentication is pending.
                            UserAuthenticationOverrule = True

                        End If
                    End Try
                Else
                    Try
                        ' Without OptionOverRule, the role row's value is decoded in the same way
                        ' as the parameter's own value.
                        Dim O As New Option4Role("ParameterId=" & Val(P.Parameterid) & " and OptionGroupId=" & P.Optiongroupid & " and GroupId=" & RoleID, MyCon, Nothing, False)
                        If P.Parametertype = 2 Then
                            If O.ParameterValue <> Nothing Then
                                Dim words As Object = Split(P.Parametertext, ";")
                                Dim strs As Object
                                For i As Integer = 0 To UBound(words)
                                    strs = Split(words(i), "-")
                                    If strs(1) = O.ParameterValue Then
                                        If UCase(strs(0)) = "YES" Then
                                            Return 1
                                        ElseIf UCase(strs(0)) = "NO" Then
                                            Return 0
                                        ElseIf RowID Then
                                            Return strs(1)
                                        Else
                                            Return strs(0)
                                        End If
                                    End If
                                Next
                            Else
                                Return ""
                            End If
                        Else
                            If IsDBNull(O.ParameterValue) Then
                                If IsDBNull(P.Defaultvalue) Then
                                    Return ""
                                Else : Return P.Defaultvalue
                                End If
                            Else : Return O.ParameterValue
                            End If
                        End If
                    Catch ex As Option4RoleNotFoundException
                        ' When the role has no row of its own, list-type options are decoded
                        ' against the parameter's default value instead.
                        If P.Parametertype = 2 Then
                            If P.Parametertext <> Nothing Then
                                Dim words As Object = Split(P.Parametertext, ";")
                                Dim strs As Object
                                For i As Integer = 0 To UBound(words)
                                    strs = Split(words(i), "-")
                                    ' This matches on Defaultvalue, not Parametervalue. For
                                    ' example, default "D" with text "Daily-D;Weekly-W" gives
                                    ' "Daily".
                                    If strs(1) = P.Defaultvalue Then
                                        If UCase(strs(0)) = "YES" Then
                                            Return 1
                                        ElseIf UCase(strs(0)) = "NO" Then
                                            Return 0
                                        ElseIf RowID Then
                                            Return strs(1)
                                        Else
                                            Return strs(0)
                                        End If
                                    End If
                                Next
                            Else
                                Return ""
                            End If
                        Else
                            ' For non-list options, a missing role row falls back to the
                            ' parameter's own value and then its default.
                            If IsDBNull(P.Parametervalue) Then
                                If IsDBNull(P.Defaultvalue) Then
                                    Return ""
                                Else : Return P.Defaultvalue
                                End If
                            Else : Return P.Parametervalue
                            End If
                        End If
                    Catch ex As Exception
                        ' Any other failure during the role lookup yields an empty string.
                        Return ""
                    End Try
                    UserAuthenticationOverrule = False
                End If


            End If
        Catch ex As Exception
            ' Any exception outside the inner handlers, including a failed connection open,
            ' returns "".
            Return ""
        Finally
            ' Runs on every return path and closes the connection if it is open, but only when it
            ' was opened here rather than passed in as Con.
            If Con Is Nothing AndAlso MyCon.State = ConnectionState.Open Then
                MyCon.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Rounds Qty away from zero up to the next multiple of Roundto. A Roundto of 0 returns Qty
    ''' unchanged. Errors are shown in a message box.
    ''' </summary>
    Public Shared Function RoundtoNextMax(ByVal Qty As Double, ByVal Roundto As Double) As Double
        Try
            ' Mod takes the sign of Qty, and Abs keeps the step positive. 7 with 5 gives remainder
            ' 2, so the result is 10. -7 with 5 gives -5.
            If Roundto = 0 Then Return Qty
            Dim remainder As Double = Math.Abs(Qty Mod Roundto)
            If remainder <> 0 Then
                ' With a positive Roundto, the remainder is always below it, so this branch
                ' adjusts Qty up to the next multiple.
                If remainder < Roundto Then
                    If Qty < 0 Then
                        Qty += remainder
                    Else
                        Qty += Roundto - remainder
                    End If
                    Return Qty
                End If
            Else : Return Qty
            End If
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Function
    ''' <summary>
    ''' Rounds Qty to the nearest multiple of Roundto but never to zero. Zero input returns zero.
    ''' </summary>
    Public Shared Function roundbyVal(ByVal Qty As Double, ByVal Roundto As Double)
        Dim NewVal As Double
        Dim noVar As Integer
        Try
            If Qty = 0 Then
                Return Qty
            End If
            ' Math.Round rounds halves to even, so 12.5 with step 5 gives 2.5, which becomes 2, so
            ' the result is 10. With 7 and step 5, 1.4 becomes 1, so the result is 5.
            noVar = Math.Round(Qty / Roundto)
            ' A small nonzero Qty rounds to at least one step, keeping its sign. Qty 2 with step 5
            ' gives 0.4, which becomes 0, then Math.Sign makes it 1, so the result is 5.
            If noVar = 0 Then noVar = Math.Sign(Qty)
            NewVal = Roundto * noVar
            Return NewVal
        Catch ex As Exception
            ' A Roundto of zero makes the division infinite, and storing that in an Integer
            ' throws, which lands here.
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

        End Try
    End Function

End Class
