Imports System.Data.SqlClient
Imports System.Data

''' <summary>
''' Provides SQL Server access for the coupon record. It combines the single-row fetch by Condition
''' with a shared query that returns the highest CouponType in use.
''' </summary>
<Serializable()> _
Public Class Coupon
    Inherits GenericCoupon
#Region "Constructors And Destructors"
    ''' <summary>
    ''' Sets up a coupon object without querying.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Fetches the coupon matching Condition at construction. It raises the not-found or overflow
    ''' exception for zero or several matches.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The override ignores this argument and reads the row itself.
            SetFieldValuesToFieldMembers(Nothing)
        Catch objCouponNotFoundException As CouponNotFoundException
            Throw objCouponNotFoundException
        Catch objCouponOverflowException As CouponOverflowException
            Throw objCouponOverflowException
        Catch objException As Exception
            Throw objException
        End Try
    End Sub

#End Region

#Region "Methods Used For Fetching The Data"
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim objReader As SqlClient.SqlDataReader = Nothing
        Dim objCommand As SqlClient.SqlCommand = Nothing
        Dim strSelect As String

        Try
            ' With locking on, UPDLOCK keeps the coupon row update-locked until the caller's
            ' transaction ends. Without a transaction, the lock lasts only for the statement.
            If MyBase.IsLockRequired = True Then
                strSelect = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                strSelect = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If
            objCommand = New SqlCommand(strSelect, MyBase.Connection)
            objCommand.Transaction = MyBase.Transaction
            objReader = objCommand.ExecuteReader
            ' HasRows splits the empty case from the found case. The first Read positions the
            ' reader for the base copy.
            If objReader.HasRows Then
                objReader.Read()
                MyBase.SetFieldValuesToFieldMembers(objReader)
                ' Any extra row makes the lookup ambiguous and raises the overflow exception after
                ' the first row has been copied.
                If objReader.Read() Then
                    objReader.Close()
                    objCommand.Dispose()
                    Throw New CouponOverflowException(MyBase.Condition)
                End If
                objReader.Close()
                objCommand.Dispose()
                Exit Sub
            End If

            objReader.Close()
            objCommand.Dispose()
            Throw New CouponNotFoundException(MyBase.Condition)
        Catch objException As CouponNotFoundException
            Throw objException
        Catch objException As CouponOverflowException
            Throw objException
        Catch objException As System.Exception
            Throw objException
        Finally
            ' Cleans up after exceptions from ExecuteReader or the base copy. The IsClosed test
            ' skips a reader that was already closed.
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then
                objReader.Close()
            End If
            If objCommand IsNot Nothing Then
                objCommand.Dispose()
            End If
        End Try
    End Sub

#End Region

#Region "Methods Used For Updating Coupon"

    ''' <summary>
    ''' Returns the largest CouponType in the Coupon table, or 0 when the table is empty. Types 1, 3
    ''' and 7 give 7. No rows makes MAX return NULL, which ISNULL turns into 0.
    ''' </summary>
    Public Shared Function GetLastCouponType(ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Dim Last As Integer
        Last = 0
        Try
            Dim dac As New SqlCommand
            dac.Connection = Con
            ' The transaction is attached only when supplied. If Con has a pending transaction,
            ' Trans must be passed, or ExecuteScalar throws.
            If Not (Trans Is Nothing) Then
                dac.Transaction = Trans
            End If
            dac.CommandText = "select isnull(Max(CouponType),0) as LastId from Coupon"
            dac.CommandType = CommandType.Text
            dac.CommandTimeout = 0
            ' ExecuteScalar returns the single LastId value, which is converted to Integer for the
            ' caller.
            Last = CType(dac.ExecuteScalar(), Integer)
        Catch exc As Exception
            Throw exc
        End Try
        Return Last
    End Function

#End Region

End Class
