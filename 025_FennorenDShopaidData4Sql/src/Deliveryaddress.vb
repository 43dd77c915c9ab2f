Imports fennoren.Win.ShopaidExceptions
Imports System.Data.SqlClient

''' <summary>
''' Reads exactly one Deliveryaddress row into the base class's members, and also reports the
''' highest address count stored for a customer.
''' </summary>
<Serializable()> Public Class Deliveryaddress
    Inherits GenericDeliveryaddress

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' The row is loaded before New returns, so missing or duplicate matches surface as the
    ''' Deliveryaddress exceptions from the constructor.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As DeliveryaddressNotFoundException
            Throw ex
        Catch ex As DeliveryaddressOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Both variables start as Nothing so the Finally checks can tell whether the command and
        ' reader were ever created.
        Dim TempCmd As SqlClient.SqlCommand = Nothing
        Dim TempReader As SqlClient.SqlDataReader = Nothing
        Try
            ' The inline If inserts the UPDLOCK hint only when IsLockRequired is set: Condition
            ' "A=1" gives SELECT * FROM <Table> WITH (UPDLOCK) WHERE A=1, and without the lock
            ' SELECT * FROM <Table> WHERE A=1.
            Dim sql As String = "SELECT * FROM " & Me.Table & If(Me.IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Me.Condition
            TempCmd = New SqlClient.SqlCommand(sql, CType(Connection, SqlClient.SqlConnection))
            TempCmd.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
            TempReader = TempCmd.ExecuteReader
            If TempReader.HasRows Then
                TempReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TempReader)
                ' A second row means the condition is not unique; the first row's values are
                ' already in the members when Overflow is thrown.
                If TempReader.Read Then
                    TempReader.Close()
                    TempCmd.Dispose()
                    Throw New DeliveryaddressOverflowException(Me.Condition)
                Else
                    TempReader.Close()
                    TempCmd.Dispose()
                    Exit Sub
                End If
            Else
                TempReader.Close()
                TempCmd.Dispose()
                Throw New DeliveryaddressNotFoundException(Me.Condition)
            End If
        Catch ex As DeliveryaddressNotFoundException
            Throw ex
        Catch ex As DeliveryaddressOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Covers exits where an exception skipped the explicit closes.
            If TempReader IsNot Nothing AndAlso Not TempReader.IsClosed Then TempReader.Close()
            If TempCmd IsNot Nothing Then TempCmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the largest Addresscount for Customercode: stored counts 1, 2 and 5 give 5, and a
    ''' customer with no rows gives 0 through Isnull. Unlike the other helpers here, TempTrans is a
    ''' required argument.
    ''' </summary>
    Public Shared Function GetLastAddresscount(ByVal Customercode As Long, ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Long
        Dim TempCmd As SqlCommand = Nothing
        Dim TempReader As SqlClient.SqlDataReader = Nothing
        Dim Addresscount As Integer
        Try
            TempCmd = New SqlCommand
            With TempCmd
                .Connection = CType(TempCon, SqlConnection)
                .Transaction = CType(TempTrans, SqlTransaction)
                ' The UPDLOCK hint keeps update locks on the rows read until TempTrans ends, so
                ' another transaction asking for the same lock on them waits. Customercode is sent
                ' as a parameter rather than pasted into the text.
                .CommandText = "Select Isnull(Max(Addresscount),0) from DeliveryAddress with (updlock) where customercode = @Customercode"
                .Parameters.AddWithValue("@Customercode", Customercode)
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            TempReader = TempCmd.ExecuteReader
            If TempReader.Read Then
                ' The value is read as an Integer and widened to Long on return, so Addresscount
                ' stays at 0 when nothing is read.
                If Not IsDBNull(TempReader(0)) Then Addresscount = CInt(TempReader(0))
            End If
            ' The reader is closed here, before Return, so the Finally check finds it already
            ' closed.
            TempReader.Close()
            Return Addresscount
        Catch ex As Exception
            Throw ex
        Finally
            If TempReader IsNot Nothing AndAlso Not TempReader.IsClosed Then TempReader.Close()
            If TempCmd IsNot Nothing Then TempCmd.Dispose()
        End Try

    End Function


End Class
