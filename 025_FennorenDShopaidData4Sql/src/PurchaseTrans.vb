Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren

''' <summary>
''' Loads one purchase transaction row from SQL Server into the fields inherited from
''' GenericPurchaseTrans, and adds two shared helpers. The condition constructor calls
''' SetFieldValuesToFieldMembers, which selects from Me.Table with the caller's Condition,
''' optionally under UPDLOCK, and requires exactly one match. If nothing matches and SearchHistory
''' is set, the constructor retries against the table name prefixed with "h_". DeleteAll removes
''' PurchaseTrans rows matching a criteria string inside the caller's transaction. IsBatchExists
''' checks dvw_PurchaseTrans for a product code.
''' </summary>
<Serializable()> _
Public Class PurchaseTrans
    Inherits GenericPurchaseTrans

#Region " Class constants "

    
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Instantiates a new instance of the PurchaseTrans class. 
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' This constructor reads no row itself; it only wires a SqlCommand and the MSSQL type into
        ' the base.
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub


    ''' <summary>
    ''' Instantiates a new instance of the PurchaseTrans class by 
    ''' loading the values corresponding to the specified condition.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False, Optional ByVal SearchHistory As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' The first attempt uses the table set by the base. A second matching row raises
            ' PurchaseTransOverflowException to the caller without any history lookup.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As PurchaseTransNotFoundException
            Try
                If SearchHistory Then
                    ' For example, a Table of X becomes h_X. The change stays on the object, so
                    ' later uses of Me.Table address the history table. A miss there raises a
                    ' PurchaseTransNotFoundException from the history query, and an overflow there
                    ' also reaches the caller.
                    Me.Table = "h_" & Me.Table
                    SetFieldValuesToFieldMembers(Nothing)
                Else
                    ' Without SearchHistory, the not-found exception from the live table goes to
                    ' the caller.
                    Throw ex
                End If
            Catch ex1 As PurchaseTransNotFoundException
                Throw ex1
            End Try
            
        Catch ex As PurchaseTransOverflowException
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
            If Me.IsLockRequired Then
                ' UPDLOCK keeps update locks on the matched rows until the caller's transaction
                ' ends. Condition is spliced in verbatim, so it must be a complete SQL predicate.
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
                ' A second row means Condition is not unique; the fields already hold the first
                ' row's values when this throws.
                If rdr.Read Then
                    rdr.Close()
                    cmd.Dispose()
                    Throw New PurchaseTransOverflowException(Me.Condition)
                End If
                rdr.Close()
                cmd.Dispose()
            Else
                rdr.Close()
                cmd.Dispose()
                Throw New PurchaseTransNotFoundException(Me.Condition)
            End If
        Catch ex As PurchaseTransNotFoundException
            Throw ex
        Catch ex As PurchaseTransOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on every exit path and closes the reader only if it is still open.
            If rdr IsNot Nothing AndAlso Not (rdr.IsClosed) Then
                rdr.Close()
            End If
            cmd.Dispose()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Always deletes from the PurchaseTrans table, whatever any instance's Table is. Criteria is
    ''' appended verbatim, so "Col = 7" gives Delete From PurchaseTrans where Col = 7. Tempcon must
    ''' be a SqlConnection at run time. CommandTimeout 0 removes the time limit.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As System.Data.IDbConnection, ByVal TempTrans As System.Data.IDbTransaction, ByVal Criteria As String)
        Dim cmd As SqlCommand
        Try
            cmd = New SqlCommand
            With cmd
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = "Delete From PurchaseTrans where " & Criteria
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            cmd.ExecuteNonQuery()
            cmd.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when at least one dvw_PurchaseTrans row has this ProductCode with
    ''' TransactionValidity 0 and SeriesTransId 3. The IF EXISTS yields 1 or 0, and CBool maps these
    ''' to True or False. The product code is sent as a parameter rather than spliced into the text.
    ''' </summary>
    Public Shared Function IsBatchExists(ByVal Pcode As Int64, ByVal TempCon As IDbConnection) As Boolean
        Dim cmd As SqlCommand
        Try
            cmd = New SqlCommand
            cmd.Connection = TempCon
            cmd.CommandText = "if exists (select top 1 ProductCode from dvw_PurchaseTrans where dvw_PurchaseTrans.TransactionValidity=0 and dvw_PurchaseTrans.SeriesTransId=3 and dvw_PurchaseTrans.ProductCode=@ProductCode) select 1 as status else select 0 as status"
            cmd.Parameters.AddWithValue("@ProductCode", Pcode)
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 0
            IsBatchExists = CBool(cmd.ExecuteScalar)
        Catch ex As Exception
            Throw ex
        Finally
            cmd.Dispose()
        End Try

    End Function
End Class
