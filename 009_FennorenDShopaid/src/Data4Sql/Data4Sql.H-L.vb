Namespace Data4Sql

    <Serializable()> _
    Public Class H_SaleInformation
        Inherits GenericH_SaleInformation

#Region " Constructor "
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            MyBase.ActionCommand = New SqlClient.SqlCommand
            MyBase.ConnectionType = DBConnectionType.SQL
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                        Optional ByVal Transaction As IDbTransaction = Nothing, _
                        Optional ByVal IsLockRequired As Boolean = False)

            MyBase.New(Condition, Connection, Transaction, IsLockRequired)

            'The command object that will be used for this class will be SqlClient.SqlCommand object
            MyBase.ActionCommand = New SqlClient.SqlCommand
            MyBase.ConnectionType = DBConnectionType.SQL

            Try

                'On the basis of the "Condition" having been passed to the function as parameter,
                'the values of property Members are filled with the values by the Database
                SetFieldValuesToFieldMembers(Nothing)

            Catch ex_nfe As H_SaleInformationNotFoundException
                'No corresponding tuple is found, So compensate here and throw the same Exception to the caller
                Throw ex_nfe

            Catch ex_ovr As H_SaleInformationOverflowException
                'More than one corresponding tuple is found, So compensate here and throw the same Exception to the caller
                Throw ex_ovr

            Catch ex As Exception
                'Some Other Error Occured, So throw back the same Exception to the caller
                Throw ex

            End Try
        End Sub

#End Region


#Region " Methods "

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            'Function sets the Member variables with the Values of the corresponding db fields present in a tuple.
            'It executes a select command and based on the Reader skips to the particular tuple

            Dim sqlCmd As SqlClient.SqlCommand
            Dim Str As String
            Dim sqlDatareader As SqlClient.SqlDataReader

            Try

                Str = "SELECT * FROM " + Table + " WHERE " + Condition

                sqlCmd = New SqlClient.SqlCommand(Str, Connection)
                sqlCmd.Transaction = Transaction
                sqlDatareader = sqlCmd.ExecuteReader

                If sqlDatareader.HasRows = True Then
                    sqlDatareader.Read()
                    MyBase.SetFieldValuesToFieldMembers(sqlDatareader)
                    'Story: G-000900 - Avoid getting multiple rows
                    If sqlDatareader.Read() = True Then
                        sqlDatareader.Close()
                        sqlCmd.Dispose()
                        Throw New H_SaleInformationOverflowException(Condition)
                    End If
                Else
                    sqlDatareader.Close()
                    sqlCmd.Dispose()
                    Throw New H_SaleInformationNotFoundException(Condition)
                End If

                sqlDatareader.Close()
                sqlCmd.Dispose()


            Catch ex_nfe As H_SaleInformationNotFoundException
                Throw ex_nfe

            Catch ex_ovr As H_SaleInformationOverflowException
                Throw ex_ovr

            Catch ex As Exception
                Throw ex
            End Try

        End Sub

#End Region

        Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)

            Dim sqlcom As SqlClient.SqlCommand

            Try
                sqlcom = New SqlClient.SqlCommand

                With sqlcom
                    .Connection = Tempcon
                    .Transaction = TempTrans
                    .CommandText = "Delete From H_SaleInformation where " + Criteria
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With

                sqlcom.ExecuteNonQuery()
                sqlcom.Dispose()

            Catch ex As Exception
                Throw ex
            End Try

        End Sub

    End Class

    <Serializable()> _
    Public Class HouseKeepingLogFile
        Inherits GenericHouseKeepingLogFile

#Region " Constructor "
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            MyBase.ActionCommand = New SqlClient.SqlCommand
            MyBase.ConnectionType = DBConnectionType.SQL
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                        Optional ByVal Transaction As IDbTransaction = Nothing, _
                        Optional ByVal IsLockRequired As Boolean = False)

            MyBase.New(Condition, Connection, Transaction, IsLockRequired)

            'The command object that will be used for this class will be SqlClient.SqlCommand object
            MyBase.ActionCommand = New SqlClient.SqlCommand
            MyBase.ConnectionType = DBConnectionType.SQL

            Try

                'On the basis of the "Condition" having been passed to the function as parameter,
                'the values of property Members are filled with the values by the Database
                SetFieldValuesToFieldMembers(Nothing)

            Catch ex_nfe As HouseKeepingLogFileNotFoundException
                'No corresponding tuple is found, So compensate here and throw the same Exception to the caller
                Throw ex_nfe

            Catch ex_ovr As HouseKeepingLogFileOverflowException
                'More than one corresponding tuple is found, So compensate here and throw the same Exception to the caller
                Throw ex_ovr

            Catch ex As Exception
                'Some Other Error Occured, So throw back the same Exception to the caller
                Throw ex

            End Try
        End Sub

#End Region


#Region " Methods "

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            'Function sets the Member variables with the Values of the corresponding db fields present in a tuple.
            'It executes a select command and based on the Reader skips to the particular tuple

            Dim sqlCmd As SqlClient.SqlCommand
            Dim Str As String
            Dim sqlDatareader As SqlClient.SqlDataReader

            Try

                Str = "SELECT * FROM " + Table + " WHERE " + Condition

                sqlCmd = New SqlClient.SqlCommand(Str, Connection)
                sqlCmd.Transaction = Transaction
                sqlDatareader = sqlCmd.ExecuteReader

                If sqlDatareader.HasRows = True Then
                    sqlDatareader.Read()
                    MyBase.SetFieldValuesToFieldMembers(sqlDatareader)
                    'Story: G-000900 - Avoid getting multiple rows
                    If sqlDatareader.Read() = True Then
                        sqlDatareader.Close()
                        sqlCmd.Dispose()
                        Throw New HouseKeepingLogFileOverflowException(Condition)
                    End If
                Else
                    sqlDatareader.Close()
                    sqlCmd.Dispose()
                    Throw New HouseKeepingLogFileNotFoundException(Condition)
                End If

                sqlDatareader.Close()
                sqlCmd.Dispose()


            Catch ex_nfe As HouseKeepingLogFileNotFoundException
                Throw ex_nfe

            Catch ex_ovr As HouseKeepingLogFileOverflowException
                Throw ex_ovr

            Catch ex As Exception
                Throw ex
            End Try

        End Sub

#End Region

    End Class

    <Serializable()> _
    Public Class ImportInformation
        Inherits GenericImportInformation

#Region " Constructor "
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            MyBase.ActionCommand = New SqlClient.SqlCommand
            MyBase.ConnectionType = DBConnectionType.SQL
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                        Optional ByVal Transaction As IDbTransaction = Nothing, _
                        Optional ByVal IsLockRequired As Boolean = False)

            MyBase.New(Condition, Connection, Transaction, IsLockRequired)

            'The command object that will be used for this class will be SqlClient.SqlCommand object
            MyBase.ActionCommand = New SqlClient.SqlCommand
            MyBase.ConnectionType = DBConnectionType.SQL

            Try

                'On the basis of the "Condition" having been passed to the function as parameter,
                'the values of property Members are filled with the values by the Database
                SetFieldValuesToFieldMembers(Nothing)

            Catch ex_nfe As ImportInformationNotFoundException
                'No corresponding tuple is found, So compensate here and throw the same Exception to the caller
                Throw ex_nfe

            Catch ex_ovr As ImportInformationOverflowException
                'More than one corresponding tuple is found, So compensate here and throw the same Exception to the caller
                Throw ex_ovr

            Catch ex As Exception
                'Some Other Error Occured, So throw back the same Exception to the caller
                Throw ex

            End Try
        End Sub

#End Region


#Region " Methods "

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            'Function sets the Member variables with the Values of the corresponding db fields present in a tuple.
            'It executes a select command and based on the Reader skips to the particular tuple

            Dim sqlCmd As SqlClient.SqlCommand
            Dim Str As String
            Dim sqlDatareader As SqlClient.SqlDataReader

            Try

                Str = "SELECT * FROM " + Table + " WHERE " + Condition

                sqlCmd = New SqlClient.SqlCommand(Str, Connection)
                sqlCmd.Transaction = Transaction
                sqlDatareader = sqlCmd.ExecuteReader

                If sqlDatareader.HasRows = True Then
                    sqlDatareader.Read()
                    MyBase.SetFieldValuesToFieldMembers(sqlDatareader)
                    'Story: G-000900 - Avoid getting multiple rows
                    If sqlDatareader.Read() = True Then
                        sqlDatareader.Close()
                        sqlCmd.Dispose()
                        Throw New ImportInformationOverflowException(Condition)
                    End If
                Else
                    sqlDatareader.Close()
                    sqlCmd.Dispose()
                    Throw New ImportInformationNotFoundException(Condition)
                End If

                sqlDatareader.Close()
                sqlCmd.Dispose()


            Catch ex_nfe As ImportInformationNotFoundException
                Throw ex_nfe

            Catch ex_ovr As ImportInformationOverflowException
                Throw ex_ovr

            Catch ex As Exception
                Throw ex
            End Try

        End Sub

#End Region

    End Class

    <Serializable()> _
    Public Class IndentInfo
        Inherits GenericIndentInfo

#Region " Constructor "
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            MyBase.ActionCommand = New SqlClient.SqlCommand
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

            MyBase.New(Condition, Connection, Transaction)

            'The command object that will be used for this class will be SqlClient.SqlCommand object
            MyBase.ActionCommand = New SqlClient.SqlCommand

            Try

                'On the basis of the "Condition" having been passed to the function as parameter,
                'the values of property Members are filled with the values by the Database
                SetFieldValuesToFieldMembers(Nothing)

            Catch ex_nfe As IndentInfoNotFoundException
                'No corresponding tuple is found, So compensate here and throw the same Exception to the caller
                Throw ex_nfe

            Catch ex_ovr As IndentInfoOverflowException
                'More than one corresponding tuple is found, So compensate here and throw the same Exception to the caller
                Throw ex_ovr

            Catch ex As Exception
                'Some Other Error Occured, So throw back the same Exception to the caller
                Throw ex

            End Try
        End Sub

#End Region


#Region " Methods "

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            'Function sets the Member variables with the Values of the corresponding db fields present in a tuple.
            'It executes a select command and based on the Reader skips to the particular tuple

            Dim sqlCmd As SqlClient.SqlCommand
            Dim Str As String
            Dim sqlDatareader As SqlClient.SqlDataReader

            Try

                Str = "SELECT * FROM " + Table + " WHERE " + Condition

                sqlCmd = New SqlClient.SqlCommand(Str, Connection)
                sqlCmd.Transaction = Transaction
                sqlDatareader = sqlCmd.ExecuteReader

                If sqlDatareader.HasRows = True Then
                    sqlDatareader.Read()
                    MyBase.SetFieldValuesToFieldMembers(sqlDatareader)
                    'Story: G-000900 - Avoid getting multiple rows
                    If sqlDatareader.Read() = True Then
                        sqlDatareader.Close()
                        sqlCmd.Dispose()
                        Throw New IndentInfoOverflowException(Condition)
                    End If
                Else
                    sqlDatareader.Close()
                    sqlCmd.Dispose()
                    Throw New IndentInfoNotFoundException(Condition)
                End If

                sqlDatareader.Close()
                sqlCmd.Dispose()


            Catch ex_nfe As IndentInfoNotFoundException
                Throw ex_nfe

            Catch ex_ovr As IndentInfoOverflowException
                Throw ex_ovr

            Catch ex As Exception
                If sqlDatareader IsNot Nothing AndAlso Not sqlDatareader.IsClosed Then sqlDatareader.Close()
                If sqlCmd IsNot Nothing Then sqlCmd.Dispose()
                Throw ex
            End Try

        End Sub

#End Region

    End Class

    <Serializable()> _
    Public Class IndentInfo4HdrMod
        Inherits GenericIndentInfo4HdrMod


#Region " Constructor "
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            MyBase.ActionCommand = New SqlClient.SqlCommand
            MyBase.ConnectionType = DBConnectionType.SQL
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                        Optional ByVal Transaction As IDbTransaction = Nothing, _
                        Optional ByVal IsLockRequired As Boolean = False)

            MyBase.New(Condition, Connection, Transaction, IsLockRequired)

            'The command object that will be used for this class will be SqlClient.SqlCommand object
            MyBase.ActionCommand = New SqlClient.SqlCommand
            MyBase.ConnectionType = DBConnectionType.SQL

            Try

                'On the basis of the "Condition" having been passed to the function as parameter,
                'the values of property Members are filled with the values by the Database
                SetFieldValuesToFieldMembers(Nothing)

            Catch ex_nfe As IndentInfo4HdrModNotFoundException
                'No corresponding tuple is found, So compensate here and throw the same Exception to the caller
                Throw ex_nfe

            Catch ex_ovr As IndentInfo4HdrModOverflowException
                'More than one corresponding tuple is found, So compensate here and throw the same Exception to the caller
                Throw ex_ovr

            Catch ex As Exception
                'Some Other Error Occured, So throw back the same Exception to the caller
                Throw ex

            End Try
        End Sub

#End Region


#Region " Methods "

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            'Function sets the Member variables with the Values of the corresponding db fields present in a tuple.
            'It executes a select command and based on the Reader skips to the particular tuple

            Dim sqlCmd As SqlClient.SqlCommand
            Dim Str As String
            Dim sqlDatareader As SqlClient.SqlDataReader

            Try

                Str = "SELECT * FROM " + Table + " WHERE " + Condition

                sqlCmd = New SqlClient.SqlCommand(Str, Connection)
                sqlCmd.Transaction = Transaction
                sqlDatareader = sqlCmd.ExecuteReader

                If sqlDatareader.HasRows = True Then
                    sqlDatareader.Read()
                    MyBase.SetFieldValuesToFieldMembers(sqlDatareader)
                    'Story: G-000900 - Avoid getting multiple rows
                    If sqlDatareader.Read() = True Then
                        sqlDatareader.Close()
                        sqlCmd.Dispose()
                        Throw New IndentInfo4HdrModOverflowException(Condition)
                    End If
                Else
                    sqlDatareader.Close()
                    sqlCmd.Dispose()
                    Throw New IndentInfo4HdrModNotFoundException(Condition)
                End If

                sqlDatareader.Close()
                sqlCmd.Dispose()


            Catch ex_nfe As IndentInfo4HdrModNotFoundException
                Throw ex_nfe

            Catch ex_ovr As IndentInfo4HdrModOverflowException
                Throw ex_ovr

            Catch ex As Exception
                Throw ex
            End Try

        End Sub

#End Region

    End Class

    <Serializable()> _
    Public Class IndentInformation
        Inherits GenericIndentInformation


#Region " Constructor "
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            MyBase.ActionCommand = New SqlClient.SqlCommand
            MyBase.ConnectionType = DBConnectionType.SQL
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                        Optional ByVal Transaction As IDbTransaction = Nothing, _
                        Optional ByVal IsLockRequired As Boolean = False, _
                        Optional ByVal SearchHistory As Boolean = False)

            MyBase.New(Condition, Connection, Transaction, IsLockRequired)

            'The command object that will be used for this class will be SqlClient.SqlCommand object
            MyBase.ActionCommand = New SqlClient.SqlCommand
            MyBase.ConnectionType = DBConnectionType.SQL

            Try

                'On the basis of the "Condition" having been passed to the function as parameter,
                'the values of property Members are filled with the values by the Database
                SetFieldValuesToFieldMembers(Nothing)

            Catch ex_nfe As IndentInformationNotFoundException
                'No corresponding tuple is found, So compensate here and throw the same Exception to the caller

                Try
                    If SearchHistory Then
                        Table = "h_" + Table
                        SetFieldValuesToFieldMembers(Nothing)
                    Else
                        Throw ex_nfe
                    End If
                Catch ex As IndentInformationNotFoundException
                    Throw ex
                End Try

            Catch ex_ovr As IndentInformationOverflowException
                'More than one corresponding tuple is found, So compensate here and throw the same Exception to the caller
                Throw ex_ovr

            Catch ex As Exception
                'Some Other Error Occured, So throw back the same Exception to the caller
                Throw ex

            End Try
        End Sub

#End Region


#Region " Methods "

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            'Function sets the Member variables with the Values of the corresponding db fields present in a tuple.
            'It executes a select command and based on the Reader skips to the particular tuple

            Dim sqlCmd As SqlClient.SqlCommand
            Dim Str As String
            Dim sqlDatareader As SqlClient.SqlDataReader

            Try

                Str = "SELECT * FROM " + Table + " WHERE " + Condition

                sqlCmd = New SqlClient.SqlCommand(Str, Connection)
                sqlCmd.Transaction = Transaction
                sqlDatareader = sqlCmd.ExecuteReader

                If sqlDatareader.HasRows = True Then
                    sqlDatareader.Read()
                    MyBase.SetFieldValuesToFieldMembers(sqlDatareader)
                    'Story: G-000900 - Avoid getting multiple rows
                    If sqlDatareader.Read() = True Then
                        sqlDatareader.Close()
                        sqlCmd.Dispose()
                        Throw New IndentInformationOverflowException(Condition)
                    End If
                Else
                    sqlDatareader.Close()
                    sqlCmd.Dispose()
                    Throw New IndentInformationNotFoundException(Condition)
                End If

                sqlDatareader.Close()
                sqlCmd.Dispose()


            Catch ex_nfe As IndentInformationNotFoundException
                Throw ex_nfe

            Catch ex_ovr As IndentInformationOverflowException
                Throw ex_ovr

            Catch ex As Exception
                Throw ex
            End Try

        End Sub

#End Region

#Region " Code added manually "

        Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)

            Dim sqlcom As SqlClient.SqlCommand

            Try
                sqlcom = New SqlClient.SqlCommand

                With sqlcom
                    .Connection = Tempcon
                    .Transaction = TempTrans
                    .CommandText = "Delete From IndentInformation where " + Criteria
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With

                sqlcom.ExecuteNonQuery()
                sqlcom.Dispose()

            Catch ex As Exception
                Throw ex
            End Try

        End Sub

#End Region

    End Class

    <Serializable()> _
    Public Class InputParameter4SMS
        Inherits GenericInputParameter4SMS

#Region " Constructor "
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            MyBase.ActionCommand = New SqlClient.SqlCommand
            MyBase.ConnectionType = DBConnectionType.SQL
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                        Optional ByVal Transaction As IDbTransaction = Nothing, _
                        Optional ByVal IsLockRequired As Boolean = False)

            MyBase.New(Condition, Connection, Transaction, IsLockRequired)

            'The command object that will be used for this class will be SqlClient.SqlCommand object
            MyBase.ActionCommand = New SqlClient.SqlCommand
            MyBase.ConnectionType = DBConnectionType.SQL

            Try

                'On the basis of the "Condition" having been passed to the function as parameter,
                'the values of property Members are filled with the values by the Database
                SetFieldValuesToFieldMembers(Nothing)

            Catch ex_nfe As InputParameter4SMSNotFoundException
                'No corresponding tuple is found, So compensate here and throw the same Exception to the caller
                Throw ex_nfe

            Catch ex_ovr As InputParameter4SMSOverflowException
                'More than one corresponding tuple is found, So compensate here and throw the same Exception to the caller
                Throw ex_ovr

            Catch ex As Exception
                'Some Other Error Occured, So throw back the same Exception to the caller
                Throw ex

            End Try
        End Sub

#End Region


#Region " Methods "

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            'Function sets the Member variables with the Values of the corresponding db fields present in a tuple.
            'It executes a select command and based on the Reader skips to the particular tuple

            Dim sqlCmd As SqlClient.SqlCommand
            Dim Str As String
            Dim sqlDatareader As SqlClient.SqlDataReader

            Try

                Str = "SELECT * FROM " + Table + " WHERE " + Condition

                sqlCmd = New SqlClient.SqlCommand(Str, Connection)
                sqlCmd.Transaction = Transaction
                sqlDatareader = sqlCmd.ExecuteReader

                If sqlDatareader.HasRows = True Then
                    sqlDatareader.Read()
                    MyBase.SetFieldValuesToFieldMembers(sqlDatareader)
                    'Story: G-000900 - Avoid getting multiple rows
                    If sqlDatareader.Read() = True Then
                        sqlDatareader.Close()
                        sqlCmd.Dispose()
                        Throw New InputParameter4SMSOverflowException(Condition)
                    End If
                Else
                    sqlDatareader.Close()
                    sqlCmd.Dispose()
                    Throw New InputParameter4SMSNotFoundException(Condition)
                End If

                sqlDatareader.Close()
                sqlCmd.Dispose()


            Catch ex_nfe As InputParameter4SMSNotFoundException
                Throw ex_nfe

            Catch ex_ovr As InputParameter4SMSOverflowException
                Throw ex_ovr

            Catch ex As Exception
                Throw ex
            End Try

        End Sub

#End Region

        Public Shared Function GetLastParameterId(ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
            Dim sqlcom As SqlClient.SqlCommand
            Dim LastId As Integer = 0

            Try
                sqlcom = New SqlClient.SqlCommand
                sqlcom.Connection = Con
                If Trans IsNot Nothing Then
                    sqlcom.Transaction = Trans
                End If
                sqlcom.CommandText = "select isnull(Max(ParameterCode),0) as LastId from InputParameter4SMS"
                sqlcom.CommandType = CommandType.Text
                sqlcom.CommandTimeout = 0
                LastId = CInt(sqlcom.ExecuteScalar())
            Catch ex As Exception
                Throw ex
            End Try
            Return LastId
        End Function

    End Class

    <Serializable()> _
    Public Class LiveToHistory
        Inherits GenericLiveToHistory

#Region " Constructor "
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            MyBase.ActionCommand = New SqlClient.SqlCommand
            MyBase.ConnectionType = DBConnectionType.SQL
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                        Optional ByVal Transaction As IDbTransaction = Nothing, _
                        Optional ByVal IsLockRequired As Boolean = False)

            MyBase.New(Condition, Connection, Transaction, IsLockRequired)

            'The command object that will be used for this class will be SqlClient.SqlCommand object
            MyBase.ActionCommand = New SqlClient.SqlCommand
            MyBase.ConnectionType = DBConnectionType.SQL

            Try

                'On the basis of the "Condition" having been passed to the function as parameter,
                'the values of property Members are filled with the values by the Database
                SetFieldValuesToFieldMembers(Nothing)

            Catch ex_nfe As LiveToHistoryNotFoundException
                'No corresponding tuple is found, So compensate here and throw the same Exception to the caller
                Throw ex_nfe

            Catch ex_ovr As LiveToHistoryOverflowException
                'More than one corresponding tuple is found, So compensate here and throw the same Exception to the caller
                Throw ex_ovr

            Catch ex As Exception
                'Some Other Error Occured, So throw back the same Exception to the caller
                Throw ex

            End Try
        End Sub

#End Region


#Region " Methods "

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            'Function sets the Member variables with the Values of the corresponding db fields present in a tuple.
            'It executes a select command and based on the Reader skips to the particular tuple

            Dim sqlCmd As SqlClient.SqlCommand
            Dim Str As String
            Dim sqlDatareader As SqlClient.SqlDataReader

            Try

                Str = "SELECT * FROM " + Table + " WHERE " + Condition

                sqlCmd = New SqlClient.SqlCommand(Str, Connection)
                sqlCmd.Transaction = Transaction
                sqlDatareader = sqlCmd.ExecuteReader

                If sqlDatareader.HasRows = True Then
                    sqlDatareader.Read()
                    MyBase.SetFieldValuesToFieldMembers(sqlDatareader)
                    'Story: G-000900 - Avoid getting multiple rows
                    If sqlDatareader.Read() = True Then
                        sqlDatareader.Close()
                        sqlCmd.Dispose()
                        Throw New LiveToHistoryOverflowException(Condition)
                    End If
                Else
                    sqlDatareader.Close()
                    sqlCmd.Dispose()
                    Throw New LiveToHistoryNotFoundException(Condition)
                End If

                sqlDatareader.Close()
                sqlCmd.Dispose()


            Catch ex_nfe As LiveToHistoryNotFoundException
                Throw ex_nfe

            Catch ex_ovr As LiveToHistoryOverflowException
                Throw ex_ovr

            Catch ex As Exception
                Throw ex
            End Try

        End Sub

#End Region

#Region "Custom Code..."

        Public Shared Function GetLastRecord(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As DataSet
            Dim Sqlcom As SqlClient.SqlCommand
            Dim Sqlda As SqlClient.SqlDataAdapter
            Dim ds As DataSet
            Try
                Sqlcom = New SqlClient.SqlCommand

                With Sqlcom
                    .Connection = TempCon
                    If TempTrans IsNot Nothing Then
                        .Transaction = TempTrans
                    End If
                    .CommandText = "select * from LiveToHistory where id =(select max(id) from LiveToHistory)"
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With

                Sqlda = New SqlClient.SqlDataAdapter
                Sqlda.SelectCommand = Sqlcom
                ds = New DataSet
                Sqlda.Fill(ds)

            Catch ex As Exception
                Throw ex
            Finally
                Sqlcom.Dispose()
                Sqlda = Nothing
            End Try
            Return ds
        End Function

        Public Shared Function GetLastProcessedDate(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As String
            Dim sqlcom As SqlClient.SqlCommand
            Dim strToDate As String
            Dim datreader As SqlClient.SqlDataReader

            Try
                sqlcom = New SqlClient.SqlCommand
                With sqlcom
                    .Connection = TempCon
                    If TempTrans IsNot Nothing Then
                        .Transaction = TempTrans
                    End If
                    .CommandText = "select Max(ToDate) from LiveToHistory"
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                datreader = sqlcom.ExecuteReader

                If datreader.Read Then
                    If Not IsDBNull(datreader(0)) Then
                        strToDate = datreader(0)
                    Else
                        strToDate = ""
                    End If
                End If
                datreader.Close()
                Return strToDate
            Catch ex As Exception
                Throw ex
            Finally
                If datreader IsNot Nothing AndAlso Not datreader.IsClosed Then datreader.Close()
                If sqlcom IsNot Nothing Then sqlcom.Dispose()
            End Try
        End Function



#End Region

    End Class

    <Serializable()> _
    Public Class Location
        Inherits GenericLocation


#Region " Constructor "
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            MyBase.ActionCommand = New SqlClient.SqlCommand
            MyBase.ConnectionType = DBConnectionType.SQL
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                        Optional ByVal Transaction As IDbTransaction = Nothing, _
                        Optional ByVal IsLockRequired As Boolean = False)

            MyBase.New(Condition, Connection, Transaction, IsLockRequired)

            'The command object that will be used for this class will be SqlClient.SqlCommand object
            MyBase.ActionCommand = New SqlClient.SqlCommand
            MyBase.ConnectionType = DBConnectionType.SQL

            Try

                'On the basis of the "Condition" having been passed to the function as parameter,
                'the values of property Members are filled with the values by the Database
                SetFieldValuesToFieldMembers(Nothing)

            Catch ex_nfe As LocationNotFoundException
                'No corresponding tuple is found, So compensate here and throw the same Exception to the caller
                Throw ex_nfe

            Catch ex_ovr As LocationOverflowException
                'More than one corresponding tuple is found, So compensate here and throw the same Exception to the caller
                Throw ex_ovr

            Catch ex As Exception
                'Some Other Error Occured, So throw back the same Exception to the caller
                Throw ex

            End Try
        End Sub

#End Region


#Region " Methods "

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            'Function sets the Member variables with the Values of the corresponding db fields present in a tuple.
            'It executes a select command and based on the Reader skips to the particular tuple

            Dim sqlCmd As SqlClient.SqlCommand
            Dim Str As String
            Dim sqlDatareader As SqlClient.SqlDataReader

            Try

                Str = "SELECT * FROM " + Table + " WHERE " + Condition

                sqlCmd = New SqlClient.SqlCommand(Str, Connection)
                sqlCmd.Transaction = Transaction
                sqlDatareader = sqlCmd.ExecuteReader

                If sqlDatareader.HasRows = True Then
                    sqlDatareader.Read()
                    MyBase.SetFieldValuesToFieldMembers(sqlDatareader)
                    'Story: G-000900 - Avoid getting multiple rows
                    If sqlDatareader.Read() = True Then
                        sqlDatareader.Close()
                        sqlCmd.Dispose()
                        Throw New LocationOverflowException(Condition)
                    End If
                Else
                    sqlDatareader.Close()
                    sqlCmd.Dispose()
                    Throw New LocationNotFoundException(Condition)
                End If

                sqlDatareader.Close()
                sqlCmd.Dispose()


            Catch ex_nfe As LocationNotFoundException
                Throw ex_nfe

            Catch ex_ovr As LocationOverflowException
                Throw ex_ovr

            Catch ex As Exception
                Throw ex
            End Try

        End Sub

#End Region

    End Class

End Namespace
