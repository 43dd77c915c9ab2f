Imports System
Imports System.Data
Imports System.Data.SqlTypes

Imports System.Data.SqlClient

''' <summary>
''' Marked Serializable and inheriting GenericDivisionWiseSalesRepCommission, the class adds SQL
''' Server specifics: its constructors set ActionCommand to a SqlCommand and mark the connection
''' type as MSSQL.
''' </summary>
<Serializable()> _
Public Class DivisionWiseSalesRepCommission
    Inherits GenericDivisionWiseSalesRepCommission

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads the single row matching Condition during construction. No match throws
    ''' DivisionWiseSalesRepCommissionNotFoundException, and several matches throw
    ''' DivisionWiseSalesRepCommissionOverflowException.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = nothing, Optional ByVal IsLockRequired as Boolean = False)
        MyBase.New(Condition, Connection , Transaction ,IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch Nfe as DivisionWiseSalesRepCommissionNotFoundException
            Throw Nfe
        Catch Ofe as DivisionWiseSalesRepCommissionOverflowException
            Throw ofe
        Catch ex as exception
            Throw ex
        End try
    End Sub
#Region "Implemented abstract methods"
    ''' <summary>
    ''' Builds its own query from Table and the raw Condition and ignores Reader. It adds an UPDLOCK
    ''' hint when IsLockRequired is set, so the row stays reserved for update until the transaction
    ''' ends. The base class fills the fields from the first row before the second-row check, so on
    ''' overflow the fields already hold the first match.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim Command As SqlCommand
        Dim Reader1 As SqlDataReader
        Dim Sql As String
        Try
            If IsLockRequired then
               Sql = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                Sql = "SELECT * FROM " & Table & " WHERE " & Condition
            End if
            Command = new SqlCommand(Sql,CType(Connection,SqlConnection))
            Command.Transaction =  CType(Transaction,SqlTransaction)
            Reader1 = Command.ExecuteReader()
            If Reader1.HasRows Then
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                If Reader1.Read() Then
                    Reader1.Close()
                    Command.Dispose
                    Throw(New DivisionWiseSalesRepCommissionOverflowException(Condition))
                Else
                    Reader1.Close()
                    Command.dispose
                End If
            Else
                Reader1.Close()
                Command.Dispose
                Throw(new DivisionWiseSalesRepCommissionNotFoundException(Condition))
            End If
        Catch Nfe as DivisionWiseSalesRepCommissionNotFoundException
            Throw Nfe
        Catch Ofe as DivisionWiseSalesRepCommissionOverflowException
            Throw ofe
        Catch ex as exception
            Throw ex
        Finally
            ' Closes the reader only if a branch above did not. Disposes the command only if it
            ' was created, so a failure before the command exists does not raise a second error
            ' here.
            If Not Reader1 Is Nothing AndAlso Not Reader1.IsClosed Then
                Reader1.Close()
            End if
            If Not Command Is Nothing Then Command.Dispose()
        End Try
    End Sub
#End Region

#Region " Possible Custom Additons In The Business Logic Layer "
    ''' <summary>
    ''' Returns the settings of the first row for the division group and salesman, keyed as
    ''' OrderCommission, DeliveryCommission, DelayedCommission and PaymentCommission. The values
    ''' come from the columns at ordinal positions 2 to 5, so the table's column order must stay
    ''' fixed. A null column is stored as 0. If no row matches, the Hashtable comes back empty, so
    ''' callers should check ContainsKey or Count first.
    ''' </summary>
    Public Shared Function GetCommisionPercenatge(ByVal TempCon As IDbConnection, ByVal DivGroupCode As Integer, ByVal Salesmancode As Integer, _
                                                  Optional ByVal trans As IDbTransaction = Nothing) As Hashtable
        Dim Ht As Collections.Hashtable
        Dim Command As sqlClient.SqlCommand
        Dim rdr As System.Data.SqlClient.SqlDataReader
        Try
            Ht = New Hashtable
            Command = New sqlClient.SqlCommand
            With Command
                .Connection = CType(TempCon, SqlClient.SqlConnection)
                If Not trans Is Nothing Then
                    .Transaction = CType(trans, SqlClient.SqlTransaction)
                End If
                ' NOLOCK reads without shared locks and may see uncommitted changes. Both codes
                ' are Integers, so their concatenation yields plain numeric literals.
                .CommandText = "Select top 1 * FROM DivisionWiseSalesRepCommission with (Nolock) WHERE DivisionGroupCode=" & DivGroupCode & " AND Salesmancode= " & Salesmancode
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            rdr = Command.ExecuteReader
            If rdr.Read Then
                If Not IsDBNull(rdr(2)) Then
                    ' Non-null values keep the column's own type, while nulls become an Integer 0,
                    ' so callers should convert the stored values rather than cast them.
                    Ht.Add("OrderCommission", rdr(2))
                Else
                    Ht.Add("OrderCommission", 0)
                End If
                If Not IsDBNull(rdr(3)) Then
                    Ht.Add("DeliveryCommission", rdr(3))
                Else
                    Ht.Add("DeliveryCommission", 0)
                End If
                If Not IsDBNull(rdr(4)) Then
                    Ht.Add("DelayedCommission", rdr(4))
                Else
                    Ht.Add("DelayedCommission", 0)
                End If
                If Not IsDBNull(rdr(5)) Then
                    Ht.Add("PaymentCommission", rdr(5))
                Else
                    Ht.Add("PaymentCommission", 0)
                End If

            End If
            rdr.Close()
            Return Ht
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
End Class
