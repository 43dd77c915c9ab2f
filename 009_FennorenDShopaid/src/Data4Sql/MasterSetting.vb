Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren.DShopaid.Data


Namespace Data4Sql

	''' <summary>
	''' SQL Server form of GenericMasterSetting. Both constructors set ActionCommand to a SqlCommand
	''' and ConnectionType to MSSQL. The condition constructor loads exactly one row at once; this
	''' is how MasterForm.GetMasterSettingCollection builds each entry.
	''' </summary>
	<Serializable()> _
	Public Class MasterSetting
		Inherits GenericMasterSetting

        Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            MyBase.ActionCommand = New SqlCommand
            MyBase.ConnectionType = DBConnectionType.MSSQL
        End Sub

        ''' <summary>
        ''' Condition is a raw SQL predicate such as "FormID=7 AND FieldID=12". IsLockRequired is
        ''' handed to the base class unchanged and defaults to False. Loading happens inside the
        ''' constructor, so a missing or ambiguous row makes the constructor throw.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            MyBase.ActionCommand = New SqlCommand
            MyBase.ConnectionType = DBConnectionType.MSSQL
            Try
                SetFieldValuesToFieldMembers(Nothing)
            Catch ex As Fennoren.DShopaid.Data.MasterSettingNotFoundException
                Throw ex
            Catch ex As MasterSettingOverflowException
                Throw ex
            Catch ex As System.Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Ignores Reader and runs "SELECT * FROM &lt;Table&gt; WHERE &lt;Condition&gt;" on the
        ''' base connection and transaction. A result with no rows raises
        ''' MasterSettingNotFoundException, and more than one row raises
        ''' MasterSettingOverflowException. The reader is closed before every exit.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                Dim query As String = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
                Dim cmd As SqlCommand = New SqlCommand(query, MyBase.Connection)
                cmd.Transaction = MyBase.Transaction

                Dim sqlReader As SqlDataReader = cmd.ExecuteReader
                If Not sqlReader.HasRows Then
                    sqlReader.Close()
                    cmd.Dispose()
                    Throw New MasterSettingNotFoundException(MyBase.Condition)
                End If
                sqlReader.Read()
                Try
                    MyBase.SetFieldValuesToFieldMembers(sqlReader)
                Catch
                    sqlReader.Close()
                    cmd.Dispose()
                    Throw
                End Try
                ' A second row here means the condition is not unique. The members already hold
                ' the first row when the exception is thrown.
                If sqlReader.Read Then
                    sqlReader.Close()
                    cmd.Dispose()
                    Throw New MasterSettingOverflowException(MyBase.Condition)
                End If
                sqlReader.Close()
                cmd.Dispose()
            Catch fex As MasterSettingNotFoundException
                Throw fex
            Catch fex As MasterSettingOverflowException
                Throw fex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

	End Class

End Namespace
