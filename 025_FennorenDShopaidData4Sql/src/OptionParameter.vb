Imports Fennoren.DShopaid.Data
Imports Fennoren.UI.DBConnector
Imports Fennoren.Win.ShopaidExceptions
Imports System.Data.SqlClient
Imports System.Data
<Serializable()> _
Public Class OptionParameter
    Inherits GenericOptionparameter
#Region "Constructors"

    ''' <summary>
    ''' Creates an empty object of this class that works with the supplied Sql Server connection and transaction.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand()

    End Sub
    ''' <summary>
    ''' Parameterized constructor, uses the supplied condition to
    ''' load data from table to the members of this class.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Condition, Connection, Transaction)
        ActionCommand = New SqlCommand()
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As OptionParameterNotFoundException
            Throw ex
        Catch ex As OptionParameterOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' This method loads the values for the fields from the database as per the supplied Condition
    ''' For every field in the table that is represented by the class, a field member is declared to store value of that field
    ''' This methods sets first read values to those members
    ''' </summary>
    ''' <param name="Reader">Not used; the record is read by the Condition</param>
    ''' <remarks>The condition should be according to the dbms type specific coding standards e.g. ORACLE and SQL Server</remarks>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Dim DataCommand As SqlCommand
        Dim Query As String
        Dim DataConnection As SqlConnection
        Dim DataReader As SqlDataReader
        Dim DataTransaction As SqlTransaction
        Try
            If (Me.IsLockRequired = True) Then
                Query = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                Query = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If

            DataConnection = DirectCast(Connection, SqlConnection)
            DataCommand = New SqlCommand(Query, DataConnection)
            DataTransaction = DirectCast(Me.Transaction, SqlTransaction)
            DataCommand.Transaction = DataTransaction
            DataReader = DataCommand.ExecuteReader
            If Not (DataReader.HasRows) Then
                DataReader.Close()
                DataCommand.Dispose()

                Throw New OptionParameterNotFoundException(Me.Condition)
            Else
                DataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DataReader)
                If (DataReader.Read()) Then

                    DataReader.Close()
                    DataCommand.Dispose()
                    Throw New OptionParameterOverflowException(Me.Condition)
                End If
                DataReader.Close()
                DataCommand.Dispose()
            End If


        Catch ex As OptionParameterNotFoundException
            Throw ex
        Catch ex As OptionParameterOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If DataReader IsNot Nothing AndAlso DataReader.IsClosed = False Then DataReader.Close()

            If DataCommand IsNot Nothing Then DataCommand.Dispose()
        End Try

    End Sub

    Public Shared Function GetLastParameterid(ByVal grpid As Integer, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Integer
        Dim CmdGetMaxID As SqlCommand
        Dim DtrMax As SqlDataReader
        Dim MaxID As Integer
        Dim StrQuery As String

        Try
            CmdGetMaxID = New SqlCommand()
            With CmdGetMaxID
                .Connection = TempCon
                .Transaction = TempTrans
                StrQuery = "Select Max(Parameterid) from Optiongroup where Optiongroupid=" & grpid
                .CommandText = StrQuery
                .CommandType = CommandType.Text

                .CommandTimeout = 0
            End With

            DtrMax = CmdGetMaxID.ExecuteReader

            If DtrMax.Read() AndAlso Not DtrMax.IsDBNull(0) Then
                MaxID = DtrMax(0)
            End If
            DtrMax.Close()

            Return MaxID

        Catch Ex As Exception

            Throw Ex
        End Try
    End Function
End Class
