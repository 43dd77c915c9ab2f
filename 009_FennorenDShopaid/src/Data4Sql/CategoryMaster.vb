Option Strict Off
Option Explicit On
Imports System.Data.SqlClient

Namespace Data4Sql
<Serializable()> _
Public Class CategoryMaster

    Inherits GenericCategoryMaster
#Region "Constructors..."

    ''' <summary>
    ''' Calls the base Class&apos;s constratuctor
    ''' </summary>
    ''' <param name="Connection">A SqlClient.SqlConnection ADO Connection object</param>
    ''' <param name="Transaction">A SqlClient.SqlTransaction ADO Transaction object</param>
    ''' <remarks>
    ''' Populates the base class&apos;s fields with default values
    '''</remarks>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.Sql

    End Sub
    ''' <summary>
    ''' Loads the record that matches the condition.
    ''' </summary>
    ''' <param name="Condition">A string containing the Where Clause</param>
    ''' <param name="Connection">A SqlClient.SqlConnection ADO Connection object</param>
    ''' <param name="Transaction">A SqlClient.SqlTransaction ADO Transaction object</param>
    ''' <remarks>
    ''' Calls base class&apos;s constructor and retrieves the values of fields from table 
    ''' that match the parameters to populate the base class&apos;s fields
    ''' </remarks>
    Public Sub New(ByVal Condition As String, _
                   ByVal Connection As System.Data.IDbConnection, _
                   Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, _
                   Optional ByVal IsLockRequired As Boolean = Nothing)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.Sql

        'Retrieves the value of fields from table to populate the class's fields
        Try
            SetFieldValuesToFieldMembers(Nothing)


        Catch excep As CategoryMasterNotFoundException
            Throw excep
        Catch excep As CategoryMasterOverflowException
            Throw excep
        Catch excep As Exception
            Throw excep
        End Try
    End Sub
#End Region

#Region "Private Methods..."
    ''' <summary>
    ''' Queries the table, "CategoryMaster", for the PK values, which matches the criteria specified in constructor,
    ''' and sets those values in the base class&apos;s members.
    ''' </summary>
    ''' <param name="Reader">A null value [Nothing or DbNUll depending on the language] if the method is executed
    ''' from the constructor, or a DataReader object if executed from the GetList method of the base class</param>
    ''' <remarks>Retrieves the field values from table that matches the parameters to 
    ''' populate the base class&apos;s fields.
    ''' </remarks>  
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim sSQL As String
        Dim Cmd As SqlClient.SqlCommand
        Try
            'Purpose:     Retrieves the field values that match the criteria.

            'Build the query string
            sSQL = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition

            'Create a new SqlClient.SqlCommand.
            Cmd = New SqlCommand(sSQL, Me.Connection)

            'If the SqlDataReader is being used in conjunction with a Sql transaction
            'assign the Sql transaction to this SqlClient.SqlCommand
            Cmd.Transaction = Me.Transaction

            'Declare a SqlClient.SqlDataReader and retrieve the value of fields from 
            'table to populate the base class's fields
            Dim SqlReader As System.Data.SqlClient.SqlDataReader = Cmd.ExecuteReader
            If SqlReader.HasRows = True Then

                'Read the records returned by the query
                SqlReader.Read()

                Try
                    MyBase.SetFieldValuesToFieldMembers(SqlReader)
                Catch
                    SqlReader.Close()
                    Cmd.Dispose()
                    Throw
                End Try

                'Ensures that the query does not return more than one record
                If SqlReader.Read = True Then
                    SqlReader.Close()
                    Cmd.Dispose()
                    Throw New CategoryMasterOverflowException(Me.Condition)

                End If
                SqlReader.Close()
                Cmd.Dispose()
            Else
                SqlReader.Close()
                Cmd.Dispose()
                'No records were found
                Throw New CategoryMasterNotFoundException(Me.Condition)

            End If
        Catch excep As CategoryMasterNotFoundException
            Throw excep
        Catch excep As CategoryMasterOverflowException
            Throw excep
        Catch excep As Exception
            Throw excep
        End Try
    End Sub

#End Region


End Class
End Namespace
