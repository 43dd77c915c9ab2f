' Imports a table of delivery type rows into the database, saving and committing each row in its
' own transaction as part of the ImportExportUtil partial class. For each row the function tries
' to load the existing delivery type by its code and overwrites only the fields whose columns
' exist and hold non-null values. When the lookup raises DeliveryTypeNotFoundException, it builds
' a new record with the same field mapping instead. Columns missing from the source are collected
' on the first row only and handed to WriteErrorDescription. Any other exception stops the loop,
' logs the error, rolls back the open row and returns False, while rows committed earlier stay
' saved.
Imports System.Text
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports Fennoren.DShopaid
Imports wsBase = Fennoren.DShopaid

Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.Win.DShopaid.Client4Sql
Imports System.Data.SqlClient

Partial Public Class ImportExportUtil

#Region "Private Functions"
  ''' <summary>
  ''' Returns True once every row has been saved and committed, and False after the first failure.
  ''' The trans argument doubles as the loop's transaction variable: each row begins its own
  ''' transaction on con, so the value passed in is overwritten before any row is saved.
  ''' TransDateTime is forwarded to the error writers. An empty table returns True without opening a
  ''' transaction.
  ''' </summary>
  Private Function DeliveryTypesImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
    Try
      ' Collects the names of expected columns absent from dt, each followed by a comma (for
      ' example "RateType,Billcount,"). It is only appended to while p = 0, because every row of a
      ' DataTable shares the same columns.
      Dim errMessage As New Text.StringBuilder
      ' Table name passed to WriteErrorDescription along with the missing-column list.
      Dim ConfigTable As String = "DeliveryTypes"
      Dim prod As Product
      Dim DeliveryPerson As DeliveryType
      ' Rows are handled in order, so a failure on row p leaves rows 0 to p-1 already committed.
      For p As Integer = 0 To dt.Rows.Count - 1
        ' A fresh transaction per row means the load and save of one delivery type commit or roll
        ' back together, without touching rows committed before it.
        trans = con.BeginTransaction
        Try
          ' Looks up the existing record with a filter built from the code. Val turns the cell
          ' into a number first, so "7" and "7.0" both give "DeliveryCode=7", and text with no
          ' leading digits gives "DeliveryCode=0". A missing DeliveryCode column makes the row
          ' indexer throw, which bypasses the not-found handler and ends the import through the
          ' outer Catch.
          DeliveryPerson = New DeliveryType("DeliveryCode=" & Val(dt.Rows(p)("DeliveryCode")), con, trans, True)
          ' Every field follows the same pattern: a missing column is noted once on the first row,
          ' a DBNull cell leaves the loaded value unchanged, and any other value overwrites it.
          If dt.Columns.Contains("DeliveryName") Then
            If Not (IsDBNull(dt.Rows(p)("DeliveryName"))) Then DeliveryPerson.DeliveryName = dt.Rows(p)("DeliveryName")
          Else : If p = 0 Then errMessage.Append("DeliveryName,")
          End If
          If dt.Columns.Contains("RateCategory") Then
            If Not (IsDBNull(dt.Rows(p)("RateCategory"))) Then DeliveryPerson.RateCategory = Val(dt.Rows(p)("RateCategory"))
          Else : If p = 0 Then errMessage.Append("RateCategory,")
          End If
          If dt.Columns.Contains("RateType") Then
            If Not (IsDBNull(dt.Rows(p)("RateType"))) Then DeliveryPerson.RateType = Val(dt.Rows(p)("RateType"))
          Else : If p = 0 Then errMessage.Append("RateType,")
          End If
          ' Date and user columns are assigned without Val, relying on implicit conversion of the
          ' cell to the property's type; a cell that cannot convert throws and ends the import.
          If dt.Columns.Contains("CreationDate") Then
            If Not (IsDBNull(dt.Rows(p)("CreationDate"))) Then DeliveryPerson.CreationDate = dt.Rows(p)("CreationDate")
          Else : If p = 0 Then errMessage.Append("CreationDate,")
          End If
          If dt.Columns.Contains("ModifiedDate") Then
            If Not (IsDBNull(dt.Rows(p)("ModifiedDate"))) Then DeliveryPerson.ModifiedDate = dt.Rows(p)("ModifiedDate")
          Else : If p = 0 Then errMessage.Append("ModifiedDate,")
          End If
          If dt.Columns.Contains("CreatedByUser") Then
            If Not (IsDBNull(dt.Rows(p)("CreatedByUser"))) Then DeliveryPerson.CreatedbyUser = dt.Rows(p)("CreatedByUser")
          Else : If p = 0 Then errMessage.Append("CreatedByUser,")
          End If
          If dt.Columns.Contains("ModifiedByUser") Then
            If Not (IsDBNull(dt.Rows(p)("ModifiedByUser"))) Then DeliveryPerson.ModifiedbyUser = dt.Rows(p)("ModifiedByUser")
          Else : If p = 0 Then errMessage.Append("ModifiedByUser,")
          End If
          ' isActive is also assigned directly, so its cell must already convert to the property's
          ' type rather than going through Val.
          If dt.Columns.Contains("isActive") Then
            If Not (IsDBNull(dt.Rows(p)("isActive"))) Then DeliveryPerson.isActive = dt.Rows(p)("isActive")
          Else : If p = 0 Then errMessage.Append("isActive,")
          End If
          If dt.Columns.Contains("TableService") Then
            ' Flag columns go through Val and then CBool, so any non-zero number is True. "1" or
            ' "2" gives True, while "0" or text such as "Yes" gives Val 0 and therefore False.
            If Not (IsDBNull(dt.Rows(p)("TableService"))) Then DeliveryPerson.TableService = CBool(Val(dt.Rows(p)("TableService")))
          Else : If p = 0 Then errMessage.Append("TableService,")
          End If
          If dt.Columns.Contains("SalesRepCompulsory") Then
            If Not (IsDBNull(dt.Rows(p)("SalesRepCompulsory"))) Then DeliveryPerson.SalesRepCompulsory = Val(dt.Rows(p)("SalesRepCompulsory"))
          Else : If p = 0 Then errMessage.Append("SalesRepCompulsory,")
          End If
          If dt.Columns.Contains("CustomerCompulsory") Then
            If Not (IsDBNull(dt.Rows(p)("CustomerCompulsory"))) Then DeliveryPerson.CustomerCompulsory = Val(dt.Rows(p)("CustomerCompulsory"))
          Else : If p = 0 Then errMessage.Append("CustomerCompulsory,")
          End If
          If dt.Columns.Contains("OtherCharges") Then
            If Not (IsDBNull(dt.Rows(p)("OtherCharges"))) Then DeliveryPerson.OtherCharges = CBool(Val(dt.Rows(p)("OtherCharges")))
          Else : If p = 0 Then errMessage.Append("OtherCharges,")
          End If
          If dt.Columns.Contains("OtherChargeCode") Then
            If Not (IsDBNull(dt.Rows(p)("OtherChargeCode"))) Then DeliveryPerson.OtherChargeCode = Val(dt.Rows(p)("OtherChargeCode"))
          Else : If p = 0 Then errMessage.Append("OtherChargeCode,")
          End If
          If dt.Columns.Contains("ChargeType") Then
            If Not (IsDBNull(dt.Rows(p)("ChargeType"))) Then DeliveryPerson.ChargeType = Val(dt.Rows(p)("ChargeType"))
          Else : If p = 0 Then errMessage.Append("ChargeType,")
          End If
          If dt.Columns.Contains("ChargeValue") Then
            If Not (IsDBNull(dt.Rows(p)("ChargeValue"))) Then DeliveryPerson.ChargeValue = Val(dt.Rows(p)("ChargeValue"))
          Else : If p = 0 Then errMessage.Append("ChargeValue,")
          End If
          If dt.Columns.Contains("SettlementType") Then
            If Not (IsDBNull(dt.Rows(p)("SettlementType"))) Then DeliveryPerson.SettlementType = Val(dt.Rows(p)("SettlementType"))
          Else : If p = 0 Then errMessage.Append("SettlementType,")
          End If
          If dt.Columns.Contains("IstrackingNeeded") Then
            If Not (IsDBNull(dt.Rows(p)("IstrackingNeeded"))) Then DeliveryPerson.IstrackingNeeded = CBool(Val(dt.Rows(p)("IstrackingNeeded")))
          Else : If p = 0 Then errMessage.Append("IstrackingNeeded,")
          End If
          If dt.Columns.Contains("DefaultDiscountPercentage") Then
            If Not (IsDBNull(dt.Rows(p)("DefaultDiscountPercentage"))) Then DeliveryPerson.DefaultDiscountPercentage = Val(dt.Rows(p)("DefaultDiscountPercentage"))
          Else : If p = 0 Then errMessage.Append("DefaultDiscountPercentage,")
          End If
          If dt.Columns.Contains("MaximumDiscountPercentage") Then
            If Not (IsDBNull(dt.Rows(p)("MaximumDiscountPercentage"))) Then DeliveryPerson.MaximumDiscountPercentage = Val(dt.Rows(p)("MaximumDiscountPercentage"))
          Else : If p = 0 Then errMessage.Append("MaximumDiscountPercentage,")
          End If
          If dt.Columns.Contains("Billcount") Then
            If Not (IsDBNull(dt.Rows(p)("Billcount"))) Then DeliveryPerson.Billcount = Val(dt.Rows(p)("Billcount"))
          Else : If p = 0 Then errMessage.Append("Billcount,")
          End If
          If dt.Columns.Contains("DefaultSeries") Then
            If Not (IsDBNull(dt.Rows(p)("DefaultSeries"))) Then DeliveryPerson.DefaultSeries = Val(dt.Rows(p)("DefaultSeries"))
          Else : If p = 0 Then errMessage.Append("DefaultSeries,")
          End If
          If dt.Columns.Contains("ValidSeries") Then
            If Not (IsDBNull(dt.Rows(p)("ValidSeries"))) Then DeliveryPerson.ValidSeries = Val(dt.Rows(p)("ValidSeries"))
          Else : If p = 0 Then errMessage.Append("ValidSeries,")
          End If
          ' Written once, after all columns have been checked on the first row, inside that row's
          ' transaction; the builder is passed even when it is empty.
          If p = 0 Then WriteErrorDescription(errMessage, ConfigTable, con, trans, TransDateTime)
          ' Saves the changes inside this row's transaction; the commit follows after the Try
          ' block so that both paths share it.
          DeliveryPerson.Update()

        Catch ex As DeliveryTypeNotFoundException
          ' Defaults to 0 when the column check below does not assign it, and the new record is
          ' then saved with that code.
          Dim DeliveryCode As Integer

          ' Runs when the lookup finds no record. It builds an empty delivery type on the same row
          ' transaction and fills it from the row with the same mapping as the update path.
          DeliveryPerson = New DeliveryType(con, trans)
          If dt.Columns.Contains("DeliveryCode") Then
            If Not (IsDBNull(dt.Rows(p)("DeliveryCode"))) Then DeliveryCode = Val(dt.Rows(p)("DeliveryCode"))
          Else : If p = 0 Then errMessage.Append("DeliveryCode,")
          End If
          ' The code is set explicitly because a new record starts without one; the update path
          ' keeps the code it was loaded with.
          DeliveryPerson.DeliveryCode = DeliveryCode
          If dt.Columns.Contains("DeliveryName") Then
            If Not (IsDBNull(dt.Rows(p)("DeliveryName"))) Then DeliveryPerson.DeliveryName = dt.Rows(p)("DeliveryName")
          Else : If p = 0 Then errMessage.Append("DeliveryName,")
          End If
          If dt.Columns.Contains("RateCategory") Then
            If Not (IsDBNull(dt.Rows(p)("RateCategory"))) Then DeliveryPerson.RateCategory = Val(dt.Rows(p)("RateCategory"))
          Else : If p = 0 Then errMessage.Append("RateCategory,")
          End If
          If dt.Columns.Contains("RateType") Then
            If Not (IsDBNull(dt.Rows(p)("RateType"))) Then DeliveryPerson.RateType = Val(dt.Rows(p)("RateType"))
          Else : If p = 0 Then errMessage.Append("RateType,")
          End If
          If dt.Columns.Contains("CreationDate") Then
            If Not (IsDBNull(dt.Rows(p)("CreationDate"))) Then DeliveryPerson.CreationDate = dt.Rows(p)("CreationDate")
          Else : If p = 0 Then errMessage.Append("CreationDate,")
          End If
          If dt.Columns.Contains("ModifiedDate") Then
            If Not (IsDBNull(dt.Rows(p)("ModifiedDate"))) Then DeliveryPerson.ModifiedDate = dt.Rows(p)("ModifiedDate")
          Else : If p = 0 Then errMessage.Append("ModifiedDate,")
          End If
          If dt.Columns.Contains("CreatedByUser") Then
            If Not (IsDBNull(dt.Rows(p)("CreatedByUser"))) Then DeliveryPerson.CreatedbyUser = dt.Rows(p)("CreatedByUser")
          Else : If p = 0 Then errMessage.Append("CreatedByUser,")
          End If
          If dt.Columns.Contains("ModifiedByUser") Then
            If Not (IsDBNull(dt.Rows(p)("ModifiedByUser"))) Then DeliveryPerson.ModifiedbyUser = dt.Rows(p)("ModifiedByUser")
          Else : If p = 0 Then errMessage.Append("ModifiedByUser,")
          End If
          If dt.Columns.Contains("isActive") Then
            If Not (IsDBNull(dt.Rows(p)("isActive"))) Then DeliveryPerson.isActive = dt.Rows(p)("isActive")
          Else : If p = 0 Then errMessage.Append("isActive,")
          End If
          If dt.Columns.Contains("TableService") Then
            ' Same Val-then-CBool conversion as the update path, so "1" stores True and "0" stores
            ' False.
            If Not (IsDBNull(dt.Rows(p)("TableService"))) Then DeliveryPerson.TableService = CBool(Val(dt.Rows(p)("TableService")))
          Else : If p = 0 Then errMessage.Append("TableService,")
          End If
          If dt.Columns.Contains("SalesRepCompulsory") Then
            If Not (IsDBNull(dt.Rows(p)("SalesRepCompulsory"))) Then DeliveryPerson.SalesRepCompulsory = Val(dt.Rows(p)("SalesRepCompulsory"))
          Else : If p = 0 Then errMessage.Append("SalesRepCompulsory,")
          End If
          If dt.Columns.Contains("CustomerCompulsory") Then
            If Not (IsDBNull(dt.Rows(p)("CustomerCompulsory"))) Then DeliveryPerson.CustomerCompulsory = Val(dt.Rows(p)("CustomerCompulsory"))
          Else : If p = 0 Then errMessage.Append("CustomerCompulsory,")
          End If
          If dt.Columns.Contains("OtherCharges") Then
            If Not (IsDBNull(dt.Rows(p)("OtherCharges"))) Then DeliveryPerson.OtherCharges = CBool(Val(dt.Rows(p)("OtherCharges")))
          Else : If p = 0 Then errMessage.Append("OtherCharges,")
          End If
          If dt.Columns.Contains("OtherChargeCode") Then
            If Not (IsDBNull(dt.Rows(p)("OtherChargeCode"))) Then DeliveryPerson.OtherChargeCode = Val(dt.Rows(p)("OtherChargeCode"))
          Else : If p = 0 Then errMessage.Append("OtherChargeCode,")
          End If
          If dt.Columns.Contains("ChargeType") Then
            If Not (IsDBNull(dt.Rows(p)("ChargeType"))) Then DeliveryPerson.ChargeType = Val(dt.Rows(p)("ChargeType"))
          Else : If p = 0 Then errMessage.Append("ChargeType,")
          End If
          If dt.Columns.Contains("ChargeValue") Then
            If Not (IsDBNull(dt.Rows(p)("ChargeValue"))) Then DeliveryPerson.ChargeValue = Val(dt.Rows(p)("ChargeValue"))
          Else : If p = 0 Then errMessage.Append("ChargeValue,")
          End If
          If dt.Columns.Contains("SettlementType") Then
            If Not (IsDBNull(dt.Rows(p)("SettlementType"))) Then DeliveryPerson.SettlementType = Val(dt.Rows(p)("SettlementType"))
          Else : If p = 0 Then errMessage.Append("SettlementType,")
          End If
          If dt.Columns.Contains("IstrackingNeeded") Then
            If Not (IsDBNull(dt.Rows(p)("IstrackingNeeded"))) Then DeliveryPerson.IstrackingNeeded = CBool(Val(dt.Rows(p)("IstrackingNeeded")))
          Else : If p = 0 Then errMessage.Append("IstrackingNeeded,")
          End If
          If dt.Columns.Contains("DefaultDiscountPercentage") Then
            If Not (IsDBNull(dt.Rows(p)("DefaultDiscountPercentage"))) Then DeliveryPerson.DefaultDiscountPercentage = Val(dt.Rows(p)("DefaultDiscountPercentage"))
          Else : If p = 0 Then errMessage.Append("DefaultDiscountPercentage,")
          End If
          If dt.Columns.Contains("MaximumDiscountPercentage") Then
            If Not (IsDBNull(dt.Rows(p)("MaximumDiscountPercentage"))) Then DeliveryPerson.MaximumDiscountPercentage = Val(dt.Rows(p)("MaximumDiscountPercentage"))
          Else : If p = 0 Then errMessage.Append("MaximumDiscountPercentage,")
          End If
          If dt.Columns.Contains("Billcount") Then
            If Not (IsDBNull(dt.Rows(p)("Billcount"))) Then DeliveryPerson.Billcount = Val(dt.Rows(p)("Billcount"))
          Else : If p = 0 Then errMessage.Append("Billcount,")
          End If
          If dt.Columns.Contains("DefaultSeries") Then
            If Not (IsDBNull(dt.Rows(p)("DefaultSeries"))) Then DeliveryPerson.DefaultSeries = Val(dt.Rows(p)("DefaultSeries"))
          Else : If p = 0 Then errMessage.Append("DefaultSeries,")
          End If
          If dt.Columns.Contains("ValidSeries") Then
            If Not (IsDBNull(dt.Rows(p)("ValidSeries"))) Then DeliveryPerson.ValidSeries = Val(dt.Rows(p)("ValidSeries"))
          Else : If p = 0 Then errMessage.Append("ValidSeries,")
          End If
          ' When the first row is a new record, the missing-column report is written from this
          ' branch, again inside the row transaction.
          If p = 0 Then WriteErrorDescription(errMessage, ConfigTable, con, trans, TransDateTime)
          ' Saves the new record through the same Update call. An exception here is not caught by
          ' the inner handler and reaches the outer Catch, which rolls this row back.
          DeliveryPerson.Update()
        End Try
        ' Reached by both the update and the create path; commits only the current row.
        trans.Commit()
        ' Clearing trans records that no row transaction is open, so the outer Catch will not try
        ' to roll back one that is already committed.
        trans = Nothing
      Next
      ' Reached only after every row has been committed.
      Return True
    Catch ex As Exception
      ' Logs the detailed error first, passing Nothing instead of the row transaction, and only
      ' then rolls back the row that was in progress.
      UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, "DeliveryTypes", Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
      If Not trans Is Nothing Then trans.Rollback()
      ' Shows the same detailed message to the user in an information box.
      XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
      ' False tells the caller that the import stopped part-way; rows committed before the failure
      ' are not undone.
      Return False
    End Try
  End Function
#End Region
End Class
