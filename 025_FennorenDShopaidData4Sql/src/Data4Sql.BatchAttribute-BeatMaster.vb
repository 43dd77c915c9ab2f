Imports System.Data.Common
Imports System.Data.SqlClient
Imports Fennoren
''' <summary><see cref="Data4Sql.BatchAttribute"/> class represents a collection of all batch attribute templates available for all template in the database.
''' Each individual member of this collection is an object of class <see cref="BatchAttributeTemplate"/>.
''' Each BatchAttribute template defines an attribute on the base of which the goods can be batched. 
''' It could be something like temperature, for example if you are selling wine. 
''' Different templates can have different BatchAttributeTemplates. 
''' You can add those attributes which are relevant to your specific business.</summary>
''' <remarks>For BatchAttributeTemplate class to work, a corresponding, properly configured, SQL table is required.</remarks>
''' <example>The code example below retrieves BatchAttributeTemplate of given code. If not so BatchAttributeTemplate an error message is displayed.
''' <code>
''' Dim myBat As BatchAttribute
''' try
'''		myBat = BatchAttribute("BatchAttributeID=1")
''' Catch exp As BatchAttributeNotFoundException
'''		MessageBox.Show(exp.ToString())
''' End Try
''' </code></example>
''' <seealso cref="BatchAttributeValue"/><seealso cref="GenericBatchAttribute"/>
<Serializable()> _
Public Class BatchAttribute
    Inherits GenericBatchAttribute
    ''' <overloads> Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing) New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False) </overloads>
    ''' <summary><para>Creates an empty object for the BatchAttribute entity.</para><para>This constructor must be paired with a condition identifying the desired object, then New(ByVal Condition As String, ByVal Connection As IDbConnection, ByVal Transaction As IDbTransaction, ByVal IsLockRequired As Boolean) must be called, or with prepopulated BatchAttribute object, then Update method must be called to save the data.</para></summary>
    ''' <param name="Connection">SQL Connection to be used by this entity.</param>
    ''' <param name="Transaction">SQL Transaction to be used by this entity.</param>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch exp As BatchAttributeNotFoundException
            Throw exp
        Catch exp As BatchAttributeOverflowException
            Throw exp
        Catch exp As Exception
            Throw exp
        End Try
    End Sub
    ''' <summary><see cref=" SetFieldValuesToFieldMembers"/> sets data to the properties of the BatchAttribute entity.</summary>
    ''' <param name="Reader"/>
    ''' <list type="Table">
    ''' 	<listheader><term>Exception</term><description>Condition</description></listheader>
    ''' 	<item><term><see cref="BatchAttributeNotFoundException"/></term><description>Is thrown when the BatchAttribute represented by condition does not exists.</description></item>
    ''' 	<item><term><see cref="BatchAttributeOverflowException"/></term><description>Is thrown when more than one records return by given condition.</description></item>
    ''' </list>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim sqlCmd As SqlClient.SqlCommand
        Dim sldr As SqlClient.SqlDataReader
        Dim sql As String
        Try
            If IsLockRequired Then
                sql = "SELECT * FROM " + Table + " WITH (UPDLOCK) WHERE " + Condition
            Else
                sql = "SELECT * FROM " + Table + " WHERE " + Condition
            End If
            sqlCmd = New SqlClient.SqlCommand(sql, Connection)
            sqlCmd.Transaction = Transaction
            sldr = sqlCmd.ExecuteReader()
            If sldr.HasRows Then
                sldr.Read()
                MyBase.SetFieldValuesToFieldMembers(sldr)
                If sldr.Read() Then
                    sldr.Close()
                    sqlCmd.Dispose()
                    Throw New BatchAttributeOverflowException(Condition)
                End If
                sldr.Close()
                sqlCmd.Dispose()
            Else
                sldr.Close()
                sqlCmd.Dispose()
                Throw New BatchAttributeNotFoundException(Condition)
            End If
        Catch exp As BatchAttributeNotFoundException
            Throw exp
        Catch exp As BatchAttributeOverflowException
            Throw exp
        Catch exp As Exception
            Throw exp
        Finally
            If sldr IsNot Nothing AndAlso sldr.IsClosed = False Then
                sldr.Close()
            End If
            If sqlCmd IsNot Nothing Then
                sqlCmd.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>This function finds out the biggest BatchAttributeID from the BatchAttributeTable and returns an integer value.
    ''' If it cannot find any BatchAttributeID returns 0.</summary>
    ''' <param name="Con"/>
    ''' <param name="Trans"/>
    ''' <returns></returns>
    Public Shared Function GetLastBatchAttributeId(ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Dim cmd As SqlCommand
        Dim retVal As Integer = 0
        Try
            cmd = New SqlCommand
            cmd.Connection = Con
            If Trans Is Nothing = False Then
                cmd.Transaction = Trans
            End If
            cmd.CommandText = "select isnull(Max(AttributeID),0) as LastId from BatchAttribute"
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 0
            retVal = CInt(cmd.ExecuteScalar())
        Catch exp As Exception
            Throw exp
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
        Return retVal
    End Function
End Class
<Serializable()> _
Public Class BatchAttributeValue
    Inherits GenericBatchAttributeValue
    ''' <overloads> Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing) New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False) </overloads>
    ''' <summary><para>Creates an empty object for the BatchAttributeValue entity.</para><para>This constructor must be paired with a condition identifying the desired object, then New(ByVal Condition As String, ByVal Connection As IDbConnection, ByVal Transaction As IDbTransaction, ByVal IsLockRequired As Boolean) must be called, or with prepopulated BatchAttributeValue object, then Update method must be called to save the data.</para></summary>
    ''' <param name="Connection">SQL Connection to be used by this entity.</param>
    ''' <param name="Transaction">SQL Transaction to be used by this entity.</param>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch exp As BatchAttributeValueNotFoundException
            Throw exp
        Catch exp As BatchAttributeValueOverflowException
            Throw exp
        Catch exp As Exception
            Throw exp
        End Try
    End Sub
    ''' <summary><see cref=" SetFieldValuesToFieldMembers"/> sets data to the properties of the BatchAttributeValue entity.</summary>
    ''' <param name="Reader"/>
    ''' <list type="Table">
    ''' 	<listheader><term>Exception</term><description>Condition</description></listheader>
    ''' 	<item><term><see cref="BatchAttributeValueNotFoundException"/></term><description>Is thrown when the BatchAttributeValue represented by condition does not exists.</description></item>
    ''' 	<item><term><see cref="BatchAttributeValueOverflowException"/></term><description>Is thrown when more than one records return by given condition.</description></item>
    ''' </list>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim sqlCmd As SqlClient.SqlCommand
        Dim sldr As SqlClient.SqlDataReader
        Dim sql As String
        Try
            If IsLockRequired Then
                sql = "SELECT * FROM " + Table + " WITH (UPDLOCK) WHERE " + Condition
            Else
                sql = "SELECT * FROM " + Table + " WHERE " + Condition
            End If
            sqlCmd = New SqlClient.SqlCommand(sql, Connection)
            sqlCmd.Transaction = Transaction
            sldr = sqlCmd.ExecuteReader()
            If sldr.HasRows Then
                sldr.Read()
                MyBase.SetFieldValuesToFieldMembers(sldr)
                If sldr.Read() Then
                    sldr.Close()
                    sqlCmd.Dispose()
                    Throw New BatchAttributeValueOverflowException(Condition)
                End If
                sldr.Close()
                sqlCmd.Dispose()
            Else
                sldr.Close()
                sqlCmd.Dispose()
                Throw New BatchAttributeValueNotFoundException(Condition)
            End If
        Catch exp As BatchAttributeValueNotFoundException
            Throw exp
        Catch exp As BatchAttributeValueOverflowException
            Throw exp
        Catch exp As Exception
            Throw exp
        Finally
            If sldr IsNot Nothing AndAlso sldr.IsClosed = False Then
                sldr.Close()
            End If
            If sqlCmd IsNot Nothing Then
                sqlCmd.Dispose()
            End If
        End Try
    End Sub
End Class
<Serializable()> _
Public Class BatchReleasedInformation
    Inherits GenericBatchReleasedInformation
    ''' <overloads> Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing) New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False) </overloads>
    ''' <summary><para>Creates an empty object for the BatchReleasedInformation entity.</para><para>This constructor must be paired with a condition identifying the desired object, then New(ByVal Condition As String, ByVal Connection As IDbConnection, ByVal Transaction As IDbTransaction, ByVal IsLockRequired As Boolean) must be called, or with prepopulated BatchReleasedInformation object, then Update method must be called to save the data.</para></summary>
    ''' <param name="Connection">SQL Connection to be used by this entity.</param>
    ''' <param name="Transaction">SQL Transaction to be used by this entity.</param>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch exp As BatchReleasedInformationNotFoundException
            Throw exp
        Catch exp As BatchReleasedInformationOverflowException
            Throw exp
        Catch exp As Exception
            Throw exp
        End Try
    End Sub
    ''' <summary><see cref="SetFieldValuesToFieldMembers(IDataReader)"/> sets data to the properties of the BatchReleasedInformation entity.</summary>
    ''' <param name="Reader"/>
    ''' <list type="Table">
    ''' 	<listheader><term>Exception</term><description>Condition</description></listheader>
    ''' 	<item><term><see cref="BatchReleasedInformationNotFoundException"/></term><description>Is thrown when the BatchReleasedInformation represented by condition does not exists.</description></item>
    ''' 	<item><term><see cref="BatchReleasedInformationOverflowException"/></term><description>Is thrown when more than one records return by given condition.</description></item>
    ''' </list>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim sqlCmd As SqlClient.SqlCommand
        Dim sldr As SqlClient.SqlDataReader
        Dim sql As String
        Try
            If IsLockRequired Then
                sql = "SELECT * FROM " + Table + " WITH (UPDLOCK) WHERE " + Condition
            Else
                sql = "SELECT * FROM " + Table + " WHERE " + Condition
            End If
            sqlCmd = New SqlClient.SqlCommand(sql, Connection)
            sqlCmd.Transaction = Transaction
            sldr = sqlCmd.ExecuteReader()
            If sldr.HasRows Then
                sldr.Read()
                MyBase.SetFieldValuesToFieldMembers(sldr)
                If sldr.Read() Then
                    sldr.Close()
                    sqlCmd.Dispose()
                    Throw New BatchReleasedInformationOverflowException(Condition)
                End If
                sldr.Close()
                sqlCmd.Dispose()
            Else
                sldr.Close()
                sqlCmd.Dispose()
                Throw New BatchReleasedInformationNotFoundException(Condition)
            End If
        Catch exp As BatchReleasedInformationNotFoundException
            Throw exp
        Catch exp As BatchReleasedInformationOverflowException
            Throw exp
        Catch exp As Exception
            Throw exp
        Finally
            If sldr IsNot Nothing AndAlso sldr.IsClosed = False Then
                sldr.Close()
            End If
            If sqlCmd IsNot Nothing Then
                sqlCmd.Dispose()
            End If
        End Try
    End Sub
End Class
<Serializable()> _
Public Class BeatMaster
    Inherits GenericBeatMaster
    ''' <overloads> Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing) New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False) </overloads>
    ''' <summary><para>Creates an empty object for the BeatMaster entity.</para><para>This constructor must be paired with a condition identifying the desired object, then New(ByVal Condition As String, ByVal Connection As IDbConnection, ByVal Transaction As IDbTransaction, ByVal IsLockRequired As Boolean) must be called, or with prepopulated BeatMaster object, then Update method must be called to save the data.</para></summary>
    ''' <param name="Connection">SQL Connection to be used by this entity.</param>
    ''' <param name="Transaction">SQL Transaction to be used by this entity.</param>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch exp As BeatMasterNotFoundException
            Throw exp
        Catch exp As BeatMasterOverflowException
            Throw exp
        Catch exp As Exception
            Throw exp
        End Try
    End Sub
    ''' <summary><see cref="SetFieldValuesToFieldMembers(IDataReader)"/> sets data to the properties of the BeatMaster entity.</summary>
    ''' <param name="Reader"/>
    ''' <list type="Table">
    ''' 	<listheader><term>Exception</term><description>Condition</description></listheader>
    ''' 	<item><term><see cref="BeatMasterNotFoundException"/></term><description>Is thrown when the BeatMaster represented by condition does not exists.</description></item>
    ''' 	<item><term><see cref="BeatMasterOverflowException"/></term><description>Is thrown when more than one records return by given condition.</description></item>
    ''' </list>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim sqlCmd As SqlClient.SqlCommand
        Dim sldr As SqlClient.SqlDataReader
        Dim sql As String
        Try
            If IsLockRequired Then
                sql = "SELECT * FROM " + Table + " WITH (UPDLOCK) WHERE " + Condition
            Else
                sql = "SELECT * FROM " + Table + " WHERE " + Condition
            End If
            sqlCmd = New SqlClient.SqlCommand(sql, Connection)
            sqlCmd.Transaction = Transaction
            sldr = sqlCmd.ExecuteReader()
            If sldr.HasRows Then
                sldr.Read()
                MyBase.SetFieldValuesToFieldMembers(sldr)
                If sldr.Read() Then
                    sldr.Close()
                    sqlCmd.Dispose()
                    Throw New BeatMasterOverflowException(Condition)
                End If
                sldr.Close()
                sqlCmd.Dispose()
            Else
                sldr.Close()
                sqlCmd.Dispose()
                Throw New BeatMasterNotFoundException(Condition)
            End If
        Catch exp As BeatMasterNotFoundException
            Throw exp
        Catch exp As BeatMasterOverflowException
            Throw exp
        Catch exp As Exception
            Throw exp
        Finally
            If sldr IsNot Nothing AndAlso sldr.IsClosed = False Then
                sldr.Close()
            End If
            If sqlCmd IsNot Nothing Then
                sqlCmd.Dispose()
            End If
        End Try
    End Sub
End Class
