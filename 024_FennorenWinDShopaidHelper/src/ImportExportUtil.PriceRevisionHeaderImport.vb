' Imports price revision headers from a DataTable into the database, giving each row its own
' transaction. Each row's code is used to load an existing header. If the loader raises the
' not-found exception, a new header object is built instead. In both paths, every column that is
' present and not null is copied onto the object, and Update() saves it. Names of missing columns
' are gathered only while handling the first row and passed to WriteErrorDescription inside that
' row's transaction. The first failure logs the error, rolls back the current row, shows a message
' box and returns False.
Imports System.Windows.Forms
Imports Fennoren.Win.DShopaid.InwardCopies.InwardItemCopier
Imports Fennoren.Win.DShopaid.ReportDesigner.ReportFieldsFormater
Imports Fennoren.Win.ShopaidExceptions
Imports System.Data.sqlClient

Partial Public Class ImportExportUtil

#Region "Price Revision Header"
    'Price Revision Header
    Private Function PriceRevisionHeaderImport(ByVal dt As DataTable,
                                    ByVal Transdate As String,
                                    ByVal con As IDbConnection,
                                    ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        'Validations and data modifications if any before saving object
        'to the tables

        '1. if any mandatory column validations
        'End Point. Import and Save the Master.

        'Instantiate StringBuilder to hold column names
        Dim msgstring As New Text.StringBuilder
        ' ObjName is the entity label passed both to WriteErrorDescription and to the sync error
        ' log, so both records name the same object.
        Const ObjName As String = "PriceRevisionHeader"

        ' The outer Try wraps the whole loop. Any exception the inner not-found catch does not
        ' handle, including one raised while building a new header, stops the import at that row.
        Try
        ' An empty table skips the loop entirely. No transaction is opened, WriteErrorDescription
        ' is not called and the function returns True.
        For i As Integer = 0 To dt.Rows.Count - 1

            ' Each row gets a fresh transaction on con. This overwrites the trans value the caller
            ' passed, starting at the first row.
            trans = con.BeginTransaction
            ' The inner Try separates existing headers from new ones. Only
            ' PriceRevisionHeaderNotFoundException switches to the create path; any other error
            ' falls through to the outer handler.
            Try 'PriceRevisionHeader category Try-Catch Block
                ' The lookup filter is built with Val. For example, a cell "15" or "15abc" gives
                ' "PriceRevisionCode=15", and a cell with no leading digits gives 0. The column is
                ' read directly, so a table without PriceRevisionCode makes the DataRow indexer
                ' throw here, which goes to the outer handler.
                Dim PriceRevisionHeader As New Fennoren.DShopaid.Data4Sql.PriceRevisionHeader(
                                   "PriceRevisionCode=" & Val(dt.Rows(i)("PriceRevisionCode")),
                                   con,
                                   trans, True)

                'mandatory value check for EXisting rows
                '***INCLUDE THE BELOW LINE FOR EVERY MANDATORY COLUMN***
                If dt.Columns.Contains("PriceRevisionName") = True Then
                    ' A DBNull cell leaves the property holding the value loaded from the stored
                    ' record, so blank cells do not clear existing data.
                    If Not IsDBNull(dt.Rows(i)("PriceRevisionName")) Then
                        PriceRevisionHeader.PriceRevisionName = dt.Rows(i)("PriceRevisionName")
                    End If  'If Not IsDbNull end
                Else
                    ' Missing columns are recorded only while i = 0. All rows share the same
                    ' columns, so checking every row would repeat the same names in msgstring.
                    If i = 0 Then
                        msgstring.Append("PriceRevisionName,")
                    End If
                End If

                If dt.Columns.Contains("ValidFrom") = True Then
                    If Not IsDBNull(dt.Rows(i)("ValidFrom")) Then
                        PriceRevisionHeader.ValidFrom = dt.Rows(i)("ValidFrom")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("ValidFrom,")
                    End If
                End If

                If dt.Columns.Contains("ValidTo") = True Then
                    If Not IsDBNull(dt.Rows(i)("ValidTo")) Then
                        PriceRevisionHeader.ValidTo = dt.Rows(i)("ValidTo")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("ValidTo,")
                    End If
                End If

                If dt.Columns.Contains("Validity") = True Then
                    If Not IsDBNull(dt.Rows(i)("Validity")) Then
                        PriceRevisionHeader.Validity = dt.Rows(i)("Validity")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("Validity,")
                    End If
                End If

                If dt.Columns.Contains("CreatedBy") = True Then
                    If Not IsDBNull(dt.Rows(i)("CreatedBy")) Then
                        PriceRevisionHeader.CreatedBy = dt.Rows(i)("CreatedBy")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("CreatedBy,")
                    End If
                End If

                If dt.Columns.Contains("CreationDate") = True Then
                    If Not IsDBNull(dt.Rows(i)("CreationDate")) Then
                        PriceRevisionHeader.CreationDate = dt.Rows(i)("CreationDate")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("CreationDate,")
                    End If
                End If

                If dt.Columns.Contains("ModifiedBy") = True Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedBy")) Then
                        PriceRevisionHeader.ModifiedBy = dt.Rows(i)("ModifiedBy")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("ModifiedBy,")
                    End If
                End If

                If dt.Columns.Contains("ModifiedDate") = True Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                        PriceRevisionHeader.ModifiedDate = dt.Rows(i)("ModifiedDate")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("ModifiedDate,")
                    End If
                End If

                If dt.Columns.Contains("CancelledBy") = True Then
                    If Not IsDBNull(dt.Rows(i)("CancelledBy")) Then
                        PriceRevisionHeader.CancelledBy = dt.Rows(i)("CancelledBy")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("CancelledBy,")
                    End If
                End If

                If dt.Columns.Contains("CancelledDate") = True Then
                    If Not IsDBNull(dt.Rows(i)("CancelledDate")) Then
                        PriceRevisionHeader.CancelledDate = dt.Rows(i)("CancelledDate")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("CancelledDate,")
                    End If
                End If

                If dt.Columns.Contains("SearchMode") = True Then
                    If Not IsDBNull(dt.Rows(i)("SearchMode")) Then
                        PriceRevisionHeader.SearchMode = dt.Rows(i)("SearchMode")
                        ' When the SearchMode cell has a value, the row value is assigned and then
                        ' replaced, so the stored mode ends as ByPriceRevision. A null cell leaves
                        ' the loaded mode unchanged.
                        PriceRevisionHeader.SearchMode = SearchMode4PriceRevision.ByPriceRevision
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("SearchMode,")
                    End If
                End If

                If dt.Columns.Contains("MasterCode") = True Then
                    If Not IsDBNull(dt.Rows(i)("MasterCode")) Then
                        PriceRevisionHeader.MasterCode = dt.Rows(i)("MasterCode")
                        ' Same pattern as SearchMode: a non-null MasterCode cell ends as the
                        ' literal "999999", whatever the file contained.
                        PriceRevisionHeader.MasterCode = "999999"
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("MasterCode,")
                    End If
                End If

                If dt.Columns.Contains("MasterName") = True Then
                    If Not IsDBNull(dt.Rows(i)("MasterName")) Then
                        PriceRevisionHeader.MasterName = dt.Rows(i)("MasterName")
                        ' A non-null MasterName cell likewise ends as "<All>".
                        PriceRevisionHeader.MasterName = "<All>"
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("MasterName,")
                    End If
                End If

                'Check describing error in columns if any for this entity.
                If i = 0 Then
                    ' msgstring holds names each followed by a comma, for example
                    ' "ValidTo,CreatedBy," when those two columns are absent. It is written under
                    ' row 0's transaction, so it is committed or rolled back together with that
                    ' row.
                    WriteErrorDescription(msgstring, ObjName, con, trans, TransDateTime)
                End If

                ' Update() runs only after every assignment, so the object is saved once with all
                ' copied values.
                PriceRevisionHeader.Update()

            Catch dbex As Fennoren.DShopaid.PriceRevisionHeaderNotFoundException
                'Save a new PriceRevisionHeader item 
                Dim PriceRevisionHeader As New Fennoren.DShopaid.Data4Sql.PriceRevisionHeader(con, trans)

                'mandatory value check for new rows
                '***INCLUDE THE BELOW LINE FOR EVERY MANDATORY COLUMN***
                If dt.Columns.Contains("PriceRevisionCode") = True Then
                    ' For a new header the code is taken from the cell as it is, not through Val.
                    ' A null cell leaves the new object's default code.
                    If Not IsDBNull(dt.Rows(i)("PriceRevisionCode")) Then
                        PriceRevisionHeader.PriceRevisionCode = dt.Rows(i)("PriceRevisionCode")
                    End If  'If Not IsDbNull end
                Else
                    ' msgstring is shared by both paths. If row 0 goes through this path it also
                    ' reports a missing PriceRevisionCode; the existing path never appends that
                    ' name.
                    If i = 0 Then
                        msgstring.Append("PriceRevisionCode,")
                    End If
                End If

                If dt.Columns.Contains("PriceRevisionName") = True Then
                    ' From here on, a null cell leaves the freshly constructed object's default
                    ' for that property rather than a loaded value.
                    If Not IsDBNull(dt.Rows(i)("PriceRevisionName")) Then
                        PriceRevisionHeader.PriceRevisionName = dt.Rows(i)("PriceRevisionName")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("PriceRevisionName,")
                    End If
                End If

                If dt.Columns.Contains("ValidFrom") = True Then
                    If Not IsDBNull(dt.Rows(i)("ValidFrom")) Then
                        PriceRevisionHeader.ValidFrom = dt.Rows(i)("ValidFrom")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("ValidFrom,")
                    End If
                End If

                If dt.Columns.Contains("ValidTo") = True Then
                    If Not IsDBNull(dt.Rows(i)("ValidTo")) Then
                        PriceRevisionHeader.ValidTo = dt.Rows(i)("ValidTo")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("ValidTo,")
                    End If
                End If

                If dt.Columns.Contains("Validity") = True Then
                    If Not IsDBNull(dt.Rows(i)("Validity")) Then
                        PriceRevisionHeader.Validity = dt.Rows(i)("Validity")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("Validity,")
                    End If
                End If

                If dt.Columns.Contains("CreatedBy") = True Then
                    If Not IsDBNull(dt.Rows(i)("CreatedBy")) Then
                        PriceRevisionHeader.CreatedBy = dt.Rows(i)("CreatedBy")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("CreatedBy,")
                    End If
                End If

                If dt.Columns.Contains("CreationDate") = True Then
                    If Not IsDBNull(dt.Rows(i)("CreationDate")) Then
                        PriceRevisionHeader.CreationDate = dt.Rows(i)("CreationDate")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("CreationDate,")
                    End If
                End If

                If dt.Columns.Contains("ModifiedBy") = True Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedBy")) Then
                        PriceRevisionHeader.ModifiedBy = dt.Rows(i)("ModifiedBy")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("ModifiedBy,")
                    End If
                End If

                If dt.Columns.Contains("ModifiedDate") = True Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                        PriceRevisionHeader.ModifiedDate = dt.Rows(i)("ModifiedDate")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("ModifiedDate,")
                    End If
                End If

                If dt.Columns.Contains("CancelledBy") = True Then
                    If Not IsDBNull(dt.Rows(i)("CancelledBy")) Then
                        PriceRevisionHeader.CancelledBy = dt.Rows(i)("CancelledBy")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("CancelledBy,")
                    End If
                End If

                If dt.Columns.Contains("CancelledDate") = True Then
                    If Not IsDBNull(dt.Rows(i)("CancelledDate")) Then
                        PriceRevisionHeader.CancelledDate = dt.Rows(i)("CancelledDate")
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("CancelledDate,")
                    End If
                End If

                If dt.Columns.Contains("SearchMode") = True Then
                    If Not IsDBNull(dt.Rows(i)("SearchMode")) Then
                        PriceRevisionHeader.SearchMode = dt.Rows(i)("SearchMode")
                        ' As in the existing-header path, a non-null SearchMode cell ends as
                        ' ByPriceRevision.
                        PriceRevisionHeader.SearchMode = SearchMode4PriceRevision.ByPriceRevision
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("SearchMode,")
                    End If
                End If

                If dt.Columns.Contains("MasterCode") = True Then
                    If Not IsDBNull(dt.Rows(i)("MasterCode")) Then
                        PriceRevisionHeader.MasterCode = dt.Rows(i)("MasterCode")
                        ' As for existing headers, a non-null MasterCode ends as "999999", and
                        ' below, a non-null MasterName ends as "<All>".
                        PriceRevisionHeader.MasterCode = "999999"
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("MasterCode,")
                    End If
                End If

                If dt.Columns.Contains("MasterName") = True Then
                    If Not IsDBNull(dt.Rows(i)("MasterName")) Then
                        PriceRevisionHeader.MasterName = dt.Rows(i)("MasterName")
                        PriceRevisionHeader.MasterName = "<All>"
                    End If  'If Not IsDbNull end
                Else
                    If i = 0 Then
                        msgstring.Append("MasterName,")
                    End If
                End If

                'Check describing error in columns if any for this entity.
                If i = 0 Then
                    ' For row 0, exactly one of the two WriteErrorDescription calls runs. When the
                    ' lookup throws not-found, control jumps here before reaching the call in the
                    ' existing-header path.
                    WriteErrorDescription(msgstring, ObjName, con, trans, TransDateTime)
                End If

                ' Update() is called on the new object after all its properties are set, matching
                ' the existing-header path.
                PriceRevisionHeader.Update()

            End Try 'end of PriceRevisionHeader category try-catch

            ' The commit comes after either path's Update, so each row is saved or lost
            ' independently of the others.
            trans.Commit()
            ' Clearing trans after the commit tells the outer catch there is nothing to roll back
            ' if the next row fails before its BeginTransaction completes.
            trans = Nothing
        Next
        ' Reached only after every row has been committed.
        Return True
    Catch ex As Exception
        ' The log call passes Nothing as its transaction rather than the open one, and runs before
        ' the rollback. When TransDateTime is omitted it holds Date's default value and is passed
        ' on unchanged.
        UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, ObjName, Util.FormatErrorMessage(ex, ErrorMsgFormat.MessageOnly), TransDateTime)
        ' trans is not Nothing when a row's transaction was opened but not committed. If the
        ' failure happened before the first BeginTransaction, it still holds the caller's value.
        If Not trans Is Nothing Then
            trans.Rollback()
        End If
        ' The user sees the same message-only text that was written to the error log.
        DevExpress.XtraEditors.XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.MessageOnly), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        ' False means the import stopped at the failing row. Rows before it stay committed, and
        ' rows after it are never attempted.
        Return False
    End Try
    End Function
#End Region 'PriceRevisionHeader Import logic
End Class 'end of ImportExportUtil class
