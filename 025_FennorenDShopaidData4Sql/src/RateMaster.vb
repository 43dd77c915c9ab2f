Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren

''' <summary>
''' Pulls one rate master row from SQL Server into the fields inherited from GenericRateMaster. The
''' condition constructor runs SetFieldValuesToFieldMembers, which selects from Me.Table with
''' Me.Condition as the WHERE clause, under UPDLOCK when locking is requested. It hands the reader
''' to the base for the first row. No match raises RateMasterNotFoundException and a duplicate match
''' raises RateMasterOverflowException. The connection-only constructor sets up the SqlCommand and
''' MSSQL type and reads nothing.
''' </summary>
<Serializable()> _
Public Class RateMaster
    Inherits GenericRateMaster

#Region " Class constants "

	
#End Region

#Region " Constructors "

	''' <summary>
	''' Instantiates a new instance of the RateMaster class. 
	''' </summary>
	Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
	End Sub


	''' <summary>
	''' Instantiates a new instance of the RateMaster class by 
	''' loading the values corresponding to the specified condition.
	''' </summary>
	Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' The values given to the base constructor drive this load. An exception means the
            ' condition matched no row or more than one row.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As RateMasterNotFoundException
            Throw ex
        Catch ex As RateMasterOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
	End Sub


#End Region
	
#Region " Methods "

	''' <summary>
	''' Populates data member variables with values from the data store
	''' based on the condition.
	''' </summary>
	Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim cmd As SqlCommand
        Dim sqlStr As String
        Dim rdr As SqlDataReader
        Try
			' Condition must be a complete SQL predicate, since it follows WHERE unchanged.
			' UPDLOCK keeps update locks to the end of the caller's transaction.
			If Me.IsLockRequired Then
				sqlStr = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) " & _
								"WHERE " & Me.Condition
			Else
				sqlStr = "SELECT * FROM " & Me.Table & _
								" WHERE " & Me.Condition
			End If
			cmd = New SqlCommand(sqlStr, Me.Connection)
			cmd.Transaction = Me.Transaction
			rdr = cmd.ExecuteReader()
			If rdr.HasRows Then
				rdr.Read()
				MyBase.SetFieldValuesToFieldMembers(rdr)
				' On a duplicate match the fields already hold the first row's values when the
				' exception is thrown.
				If rdr.Read Then
					rdr.Close()
                    cmd.Dispose()
                    Throw New RateMasterOverflowException(Me.Condition)
				End If
                rdr.Close()
                cmd.Dispose()
			Else
                rdr.Close()
                cmd.Dispose()
                Throw New RateMasterNotFoundException(Me.Condition)
			End If
		Catch ex As RateMasterNotFoundException
			Throw ex
		Catch ex As RateMasterOverflowException
			Throw ex
		Catch ex As Exception
			Throw ex
		Finally
            ' Executed on every path and closes the reader only when it is still open.
            If rdr IsNot Nothing AndAlso Not (rdr.IsClosed) Then
                rdr.Close()
            End If
            cmd.Dispose()
        End Try
	End Sub

#End Region

End Class
