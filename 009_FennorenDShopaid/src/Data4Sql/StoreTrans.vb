Namespace Data4Sql
''' <summary>
''' Binds GenericStoreTrans to SQL Server and adds shared helpers that delete StoreTrans rows and
''' carry the previous month's last-transfer figures into a new month's rows.
''' </summary>
<Serializable()>Public Class StoreTrans
	Inherits GenericStoreTrans

#Region "Constructors"

	''' <summary>
	''' Only prepares a SqlClient instance; nothing is read from the database.
	''' </summary>
	Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
	End Sub 'New

    ''' <summary>
    ''' Loads the StoreTrans row matching Condition during construction and lets NotFound, Overflow
    ''' or data errors reach the caller.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As StoreTransNotFoundException
            Throw ex
        Catch ex As StoreTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub 'New

#End Region

#Region "Methods"
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim Comm As System.Data.SqlClient.SqlCommand
            ' Condition is the raw WHERE clause; a value such as "StoreCode = 'S1'" narrows the
            ' SELECT * to that store's rows.
            Dim StrSql As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Comm = New System.Data.SqlClient.SqlCommand(StrSql, CType(Connection, System.Data.SqlClient.SqlConnection))
            Comm.Transaction = CType(Transaction, System.Data.SqlClient.SqlTransaction)
            Dim Rdr As System.Data.SqlClient.SqlDataReader = Comm.ExecuteReader()
            If Rdr.HasRows Then
                Rdr.Read()
                ' The reader and command are released if the base mapping throws, and the same
                ' exception is passed on.
                Try
                    MyBase.SetFieldValuesToFieldMembers(Rdr)
                Catch
                    Rdr.Close()
                    Comm.Dispose()
                    Throw
                End Try
                ' A second row, for instance when Condition names a store but no month, ends in
                ' StoreTransOverflowException.
                If Rdr.Read() Then
                    Rdr.Close()
                    Comm.Dispose()
                    Throw New StoreTransOverflowException(Condition)
                End If
                Rdr.Close()
                Comm.Dispose()
                Exit Sub
            End If
            Rdr.Close()
            Comm.Dispose()
            Throw New StoreTransNotFoundException(Condition)
        Catch ex As StoreTransNotFoundException
            Throw ex
        Catch ex As StoreTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Deletes StoreTrans rows matching the raw Criteria predicate; with Criteria Nothing the
    ''' statement has no WHERE and removes every row.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As System.Data.IDbConnection, ByVal TempTrans As System.Data.IDbTransaction, Optional ByVal Criteria As String = Nothing)

        Dim StrSql As String
        Dim Comm As Data.SqlClient.SqlCommand
        Try
            StrSql = "Delete From StoreTrans "

            If Criteria IsNot Nothing Then
                StrSql &= " where " & Criteria
            End If

            Comm = New Data.SqlClient.SqlCommand

            With Comm
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = StrSql
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With

            Comm.ExecuteNonQuery()
            Comm.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Copies the Last* columns of each store's row for the previous month into the same store's
    ''' row for MonthOfStatistics, so the target month's rows must already exist, for example from
    ''' Store.CreateStoreTrans.
    ''' </summary>
    Public Shared Sub UpdateinNewTrans(ByVal MonthOfStatistics As Date, ByVal TempCon As Data.IDbConnection, Optional ByVal TempTrans As Data.IDbTransaction = Nothing)

        Dim Comm As Data.SqlClient.SqlCommand
        Dim strsql As System.Text.StringBuilder
        Try
            Comm = New Data.SqlClient.SqlCommand
            With Comm
                .Connection = TempCon
                ' Without TempTrans the command's Transaction stays unset; on a connection with an
                ' open transaction SqlClient then refuses to run it.
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                Else
                End If
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With

            strsql = New System.Text.StringBuilder
            strsql.Append("Update StoreTrans" & vbCrLf)
            strsql.Append(" set StoreTrans.LastUpdatedDate=A.LastUpdatedDate," & vbCrLf)
            strsql.Append(" StoreTrans.LastReceivedDate=A.LastReceivedDate," & vbCrLf)
            strsql.Append(" StoreTrans.LastTONumber=A.LastTONumber," & vbCrLf)
            ' Missing gross and VAT amounts, and a missing TI number, become 0, while
            ' LastUpdatedDate, LastReceivedDate and LastTONumber are copied as they are, including
            ' NULL.
            strsql.Append(" StoreTrans.LastTOGrossAmount=Isnull(A.LastTOGrossAmount,0)," & vbCrLf)
            strsql.Append(" StoreTrans.LastTOVATAmount=isnull(A.LastTOVATAmount,0)," & vbCrLf)
            strsql.Append(" StoreTrans.LastTINumber=isnull(A.LastTINumber,0)," & vbCrLf)
            strsql.Append(" StoreTrans.LastTIGrossAmount=isnull(A.LastTIGrossAmount,0)," & vbCrLf)
            strsql.Append(" StoreTrans.LastTIVATAmount = isnull(A.LastTIVATAmount, 0)" & vbCrLf)
            ' A holds the rows dated exactly one month earlier; for a month-end day the DATEADD
            ' result is clamped to the last day of the shorter month, and a row matches only if it
            ' was stored with that same date.
            strsql.Append(" from (select * from StoreTrans where StoreTrans.MonthofStatistics=dateadd(m,-1,@MonthOfStatistics))A" & vbCrLf)
            ' The join works like an inner join: stores with no previous-month row keep their
            ' current values, and rows for other months are never touched.
            strsql.Append(" where A.StoreCode = StoreTrans.StoreCode" & vbCrLf)
            strsql.Append(" and StoreTrans.MonthofStatistics=@MonthOfStatistics")

            Comm.CommandText = strsql.ToString
            ' The time part is stripped so the parameter equals the midnight value stored by
            ' CreateStoreTrans; a value with a time part would match no rows.
            Comm.Parameters.AddWithValue("@MonthOfStatistics", MonthOfStatistics.Date)
            Comm.ExecuteNonQuery()
            Comm.Dispose()

        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region

End Class 'StoreTrans
End Namespace
