Imports Fennoren.Data
Imports System.Data.SqlClient
Namespace Data4Sql
''' <summary>
''' SQL Server binding of GenericCoupon. It adds a lookup of the highest CouponType stored.
''' </summary>
<Serializable()> _
Public Class Coupon
    Inherits GenericCoupon
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlConnection
    End Sub
    ''' <summary>
    ''' Builds the object and loads the one Coupon row matching Condition. No match or several
    ''' matches raise the corresponding typed exception.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                        Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlConnection
        Try
            ' Nothing goes in because the override runs its own query.
            SetFieldValuesToFieldMembers(Nothing)
        Catch excNotFound As CouponNotFoundException
            Throw (excNotFound)
        Catch excOvf As CouponOverflowException
            Throw (excOvf)
        Catch exc As Exception
            Throw (exc)
        End Try
    End Sub
    ''' <summary>
    ''' Executes SELECT * FROM Table WHERE Condition. It maps the first row into the fields, then
    ''' throws Overflow if a second row follows, or NotFound if there was no row at all.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim sSql As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim cmdSel As New SqlClient.SqlCommand(sSql, Connection)
            Dim rdr As SqlClient.SqlDataReader
            ' Attaching the pending transaction is required on a connection that has one.
            cmdSel.Transaction = Transaction
            rdr = cmdSel.ExecuteReader
            If rdr.HasRows Then
                rdr.Read()
                Try
                    MyBase.SetFieldValuesToFieldMembers(rdr)
                Catch
                    rdr.Close()
                    cmdSel.Dispose()
                    Throw
                End Try
                ' A successful second Read shows the condition matched more than one coupon.
                If rdr.Read() Then
                    rdr.Close()
                    cmdSel.Dispose()
                    Throw New CouponOverflowException(Condition)
                End If
                rdr.Close()
                cmdSel.Dispose()
            Else
                rdr.Close()
                cmdSel.Dispose()
                Throw New CouponNotFoundException(Condition)
            End If
        Catch excNotFound As CouponNotFoundException
            Throw (excNotFound)
        Catch excOvf As CouponOverflowException
            Throw (excOvf)
        Catch exc As Exception
            Throw (exc)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the largest CouponType in the Coupon table. isnull turns the NULL that Max gives on
    ''' an empty table into 0, so existing types 1, 3 and 7 return 7, and no coupons returns 0.
    ''' </summary>
    Public Shared Function GetLastCouponType(ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Dim Ret As Integer = 0
        Try
            Dim cmd As SqlCommand
            cmd = New SqlCommand
            cmd.Connection = Con
            ' The transaction is set only when one is supplied, so the query can also run outside
            ' one.
            If Not Trans Is Nothing Then cmd.Transaction = Trans
            cmd.CommandText = "select isnull(Max(CouponType),0) as LastId from Coupon"
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 0
            ' The scalar arrives as an Object and is converted implicitly to Integer.
            Ret = cmd.ExecuteScalar()

        Catch Exc As Exception
            Throw Exc
        End Try
        Return Ret
    End Function
End Class
End Namespace
