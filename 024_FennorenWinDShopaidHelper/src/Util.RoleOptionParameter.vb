' Resolves a configuration option, looked up by parameter key, to a string. Global options return
' their own value; role-specific options return the stored value for the given role and fall back
' to the global rules when that role has no entry. Choice-type parameters map the stored value
' onto a labelled entry in the parameter text. One connection is opened per call and closed in the
' Finally block.
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql

Partial Public Class Util

    ''' <summary>
    ''' RowID picks whether a matched choice entry returns its value part (True) or its label
    ''' (False). Any error gives an empty string.
    ''' </summary>
    Public Shared Function GetOptionParameter4RoleNew(ByVal OptGrpId As Int16, ByVal Key As String, ByVal RoleId As Integer, Optional ByVal RowID As Boolean = False, Optional ByVal isRoleSpecific As Boolean = False) As String
        Dim Lobj_Conn As IDbConnection
        Dim cntr As Integer
        Dim vText As Object, vt_text As Object

        Try
            Lobj_Conn = GetConnection()
            Lobj_Conn.Open()

            ' Single quotes in the key are doubled before the key is placed in the filter text, so
            ' a key containing an apostrophe still forms a valid string literal.
            Dim lvar1 As New OptionParameter("Parameterkey ='" & Replace(Key, "'", "''") & "'", Lobj_Conn, Nothing)
            If lvar1.IsRoleSpecific = False Then
                ' Type 2 is a choice list. Its Parametertext holds "label-value" entries separated
                ' by semicolons.
                If lvar1.Parametertype = 2 Then
                    If lvar1.Parametertext <> Nothing Then
                        vt_text = Split(lvar1.Parametertext, ";")
                        ' A text with no semicolon yields one element, so a single-entry list
                        ' returns "" without matching.
                        If UBound(vt_text) = 0 Then Return ""
                        For cntr = 0 To UBound(vt_text)
                            vText = Split(vt_text(cntr), "-")
                            ' An entry without a hyphen has no second element, so vText(1) throws,
                            ' and the outer handler returns "".
                            If vText(1) = lvar1.Parametervalue Then
                                ' For example, with text "Yes-1;No-0;Maybe-2" and value "2", the
                                ' entry "Maybe-2" matches. It returns "Maybe", or "2" when RowID
                                ' is True. With value "1", the label "Yes" returns 1, which the
                                ' String return type gives back as "1".
                                If UCase(vText(0)) = "YES" Then
                                    Return 1
                                ElseIf UCase(vText(0)) = "NO" Then
                                    Return 0
                                Else
                                    If RowID = True Then
                                        Return vText(1)
                                    Else
                                        Return vText(0)
                                    End If
                                End If
                            End If
                        Next

                    Else
                        Return ""
                    End If
                Else
                    ' Non-choice parameters return the stored value, then the default, then "".
                    If IsDBNull(lvar1.Parametervalue) = True Then
                        If IsDBNull(lvar1.Defaultvalue) = True Then
                            Return ""
                        Else
                            Return lvar1.Defaultvalue
                        End If
                    Else
                        Return lvar1.Parametervalue
                    End If
                End If
            Else
                If lvar1.IsRoleSpecific = True Then
                    Try
                        ' The per-role row is keyed on the parameter's id, its option group and
                        ' RoleId passed as GroupId.
                        Dim lvar2 As New Option4Role("ParameterId=" & Val(lvar1.Parameterid) & " and OptionGroupId=" & lvar1.Optiongroupid & " and GroupId=" & RoleId, Lobj_Conn, Nothing, False)
                        If IsDBNull(lvar2.ParameterValue) = True Then
                            Return ""
                        Else
                            Return lvar2.ParameterValue
                        End If
                    Catch onf4re As Option4RoleNotFoundException
                        ' The role has no row of its own, so the same choice and default rules
                        ' used for global options apply to the global parameter.
                        If lvar1.Parametertype = 2 Then
                            If lvar1.Parametertext <> Nothing Then
                                vt_text = Split(lvar1.Parametertext, ";")
                                If UBound(vt_text) = 0 Then Return ""
                                For cntr = 0 To UBound(vt_text)
                                    vText = Split(vt_text(cntr), "-")
                                    If vText(1) = lvar1.Parametervalue Then
                                        If UCase(vText(0)) = "YES" Then
                                            Return 1
                                        ElseIf UCase(vText(0)) = "NO" Then
                                            Return 0
                                        Else
                                            If RowID = True Then
                                                Return vText(1)
                                            Else
                                                Return vText(0)
                                            End If
                                        End If
                                    End If
                                Next

                            Else
                                Return ""
                            End If
                        Else
                            If IsDBNull(lvar1.Parametervalue) = True Then
                                If IsDBNull(lvar1.Defaultvalue) = True Then
                                    Return ""
                                Else
                                    Return lvar1.Defaultvalue
                                End If
                            Else
                                Return lvar1.Parametervalue
                            End If
                        End If
                    End Try
                End If

            End If

        Catch ex As Exception
            Return ""
        Finally
            ' The connection is closed whether the lookup returned normally or through the error
            ' path.
            If Lobj_Conn.State = ConnectionState.Open Then Lobj_Conn.Close()
        End Try
    End Function

End Class
