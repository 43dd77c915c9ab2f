' Imports Area master records from a DataTable into the database, using the connection and
' transaction the caller passes in. For each row it looks up an existing area by its code, or
' creates a new one when the lookup throws the not-found exception. It then copies every
' recognised column that is present and not null, and saves the record. Columns missing from the
' table are gathered while the first row is processed and are reported once through
' WriteErrorDescription. Any other failure is written to the sync error log and shown to the user,
' and the function returns False.
Imports System.Text
Imports Fennoren.DShopaid.Data4Sql
Imports WsCreditCardValidator
Imports WsCreditCardValidator4Plutus
Imports Fennoren.DShopaid
Imports Fennoren.Win.DShopaid.Billcopies
Imports Fennoren.Win.DShopaid.Helper.Util
Imports InternalXMLUtil
Imports SpeechLib
Imports Fennoren.Win.DShopaid.PrintSettings
Imports Fennoren.Win.DShopaid.InwardCopies.CInwardCopies
Imports Fennoren.Win.DShopaid.FacPack
Imports Fennoren.Win.DShopaid.ReportDesigner
Imports DevExpress.XtraEditors

Partial Public Class ImportExportUtil

#Region "Area"

    ''' <summary>
    ''' Returns True only when every row has been saved. An exception on any row ends the loop, and
    ''' the rows before it stay written under trans, so commit or rollback is up to the caller. An
    ''' empty table skips the loop, never calls WriteErrorDescription and returns True. Transdate is
    ''' not read here.
    ''' </summary>
    Private Function AreaImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As System.Data.IDbConnection, ByVal trans As System.Data.IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        Dim area As Fennoren.DShopaid.Data4Sql.Area
        Dim ErrorDescription As StringBuilder = New StringBuilder
        Dim tblName As String = "Area"
        Try

            For i As Integer = 0 To dt.Rows.Count - 1
                Try
                    ' Quotes are doubled before the code is placed in the filter text, so a code
                    ' of 12 gives "AreaCode = '12'" and a code of O'K gives "AreaCode = 'O''K'".
                    area = New Fennoren.DShopaid.Data4Sql.Area("AreaCode = '" & Replace(dt.Rows(i)("Areacode").ToString(), "'", "''") & "'", con, trans, False)
                Catch nf As Fennoren.DShopaid.AreaNotFoundException
                    ' Only the not-found exception leads to a new record. Every other lookup error
                    ' reaches the outer handler and stops the import.
                    area = New Fennoren.DShopaid.Data4Sql.Area(con, trans)
                    ' CInt throws on a non-numeric code. That exception escapes this inner Try, so
                    ' the whole import ends there.
                    area.Areacode = CInt(dt.Rows(i)("Areacode"))
                End Try

                ' Every column below follows the same pattern. If the column is present but holds
                ' DBNull, the property keeps its loaded or default value. If the column is absent,
                ' its name is added with a trailing comma, and only when i is 0, because every row
                ' shares the same columns.
                If dt.Columns.Contains("Description") Then
                    If Not IsDBNull(dt.Rows(i)("Description")) Then
                        area.Description = CStr(dt.Rows(i)("Description"))
                    End If
                Else
                    If i = 0 Then
                        ErrorDescription.Append("Description,")
                    End If
                End If
                If dt.Columns.Contains("Abbreviation") Then
                    If Not IsDBNull(dt.Rows(i)("Abbreviation")) Then
                        area.Abbreviation = CStr(dt.Rows(i)("Abbreviation"))
                    End If
                Else
                    If i = 0 Then
                        ErrorDescription.Append("Abbreviation,")
                    End If
                End If

                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(i)("CreationDate")) Then
                        ' CDate parses text by the current culture's date format, so a string date
                        ' can read differently on another locale or fail to convert.
                        area.CreationDate = CDate(dt.Rows(i)("CreationDate"))
                    End If
                Else
                    If i = 0 Then
                        ErrorDescription.Append("CreationDate,")
                    End If
                End If

                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                        area.ModifiedDate = CDate(dt.Rows(i)("ModifiedDate"))
                    End If
                Else
                    If i = 0 Then
                        ErrorDescription.Append("ModifiedDate,")
                    End If
                End If

                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(i)("CreatedbyUser")) Then
                        area.CreatedbyUser = CStr(dt.Rows(i)("CreatedbyUser"))
                    End If
                Else
                    If i = 0 Then
                        ErrorDescription.Append("CreatedbyUser,")
                    End If
                End If

                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedbyUser")) Then
                        area.ModifiedbyUser = CStr(dt.Rows(i)("ModifiedbyUser"))
                    End If
                Else
                    If i = 0 Then
                        ErrorDescription.Append("ModifiedbyUser,")
                    End If
                End If

                If dt.Columns.Contains("isActive") Then
                    If Not IsDBNull(dt.Rows(i)("isActive")) Then
                        ' CBool accepts a Boolean, a number (zero is False) or the text
                        ' "True"/"False". Anything else throws and ends the import.
                        area.isActive = CBool(dt.Rows(i)("isActive"))
                    End If
                Else
                    If i = 0 Then
                        ErrorDescription.Append("isActive,")
                    End If
                End If

                If dt.Columns.Contains("OldCode") Then
                    If Not IsDBNull(dt.Rows(i)("OldCode")) Then
                        area.OldCode = CStr(dt.Rows(i)("OldCode"))
                    End If
                Else
                    If i = 0 Then
                        ErrorDescription.Append("OldCode,")
                    End If
                End If

                If dt.Columns.Contains("StateCode") Then
                    If Not IsDBNull(dt.Rows(i)("StateCode")) Then
                        ' StateCode, CityCode and the two LastBillAck fields are converted with
                        ' CInt. A value that is not an integer throws, and a fractional value is
                        ' rounded rather than rejected.
                        area.StateCode = CInt(dt.Rows(i)("StateCode"))
                    End If
                Else
                    If i = 0 Then
                        ErrorDescription.Append("StateCode,")
                    End If
                End If

                If dt.Columns.Contains("CityCode") Then
                    If Not IsDBNull(dt.Rows(i)("CityCode")) Then
                        area.CityCode = CInt(dt.Rows(i)("CityCode"))
                    End If
                Else
                    If i = 0 Then
                        ErrorDescription.Append("CityCode,")
                    End If
                End If

                If dt.Columns.Contains("LastBillAckNumber") Then
                    If Not IsDBNull(dt.Rows(i)("LastBillAckNumber")) Then
                        area.LastBillAckNumber = CInt(dt.Rows(i)("LastBillAckNumber"))
                    End If
                Else
                    If i = 0 Then
                        ErrorDescription.Append("LastBillAckNumber,")
                    End If
                End If

                If dt.Columns.Contains("LastBillAckPageNo") Then
                    If Not IsDBNull(dt.Rows(i)("LastBillAckPageNo")) Then
                        area.LastBillAckPageNo = CInt(dt.Rows(i)("LastBillAckPageNo"))
                    End If
                Else
                    If i = 0 Then
                        ErrorDescription.Append("LastBillAckPageNo,")
                    End If
                End If

                ' The collected list of missing columns is written once, after the first row's
                ' fields are set and before that row is saved. It goes through the same connection
                ' and transaction.
                If i = 0 Then
                    WriteErrorDescription(ErrorDescription, tblName, con, trans, TransDateTime)
                End If
                ' Saves the record whether it was loaded or newly created. A failure here also
                ' stops the remaining rows.
                area.Update()
            Next

            Return True
        Catch ex As Exception
            ' The error is logged as a Master error for the Area table, with the single-line
            ' message and TransDateTime. Nothing is passed as the transaction argument.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, tblName, Util.FormatErrorMessage(ex, ErrorMsgFormat.SingleLine), TransDateTime)
            ' The same text is then shown in a message box, so a failed import blocks until the
            ' user closes it.
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.SingleLine), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try

    End Function

#End Region


End Class
