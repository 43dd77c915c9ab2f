Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren


Namespace Data4Sql
    ''' <summary>
    ''' Reads a single option parameter row with SqlClient, using the connection and optional
    ''' transaction held by the base class.
    ''' </summary>
    <Serializable()> _
    Public Class OptionParameter
        Inherits GenericOptionParameter
        ''' <summary>
        ''' Creates an instance without reading the database and gives the base a new, empty
        ''' SqlCommand.
        ''' </summary>
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            MyBase.ActionCommand = New SqlCommand()
        End Sub

        ''' <summary>
        ''' Condition is raw WHERE text and the row is read at once. Zero matches throw
        ''' OptionParameterNotFoundException and several matches throw
        ''' OptionParameterOverflowException. A fixed False is passed as the base's fourth argument.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Condition, Connection, Transaction, False)
            MyBase.ActionCommand = New SqlCommand()
            Try
                SetFieldValuesToFieldMembers(Nothing)
            Catch oNFEx As OptionParameterNotFoundException
                Throw oNFEx
            Catch oOFEx As OptionParameterOverflowException
                Throw oOFEx
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Ignores the Reader argument and runs its own query against MyBase.Table. The first row
        ''' is copied by the base class, and the row count then decides whether to throw.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                Dim myCmd As SqlCommand
                Dim query As String = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
                myCmd = New SqlCommand(query, MyBase.Connection)
                ' Uses the base's transaction so that the read works on a connection with a
                ' pending local transaction.
                myCmd.Transaction = MyBase.Transaction
                Dim myRdr As SqlDataReader = myCmd.ExecuteReader
                If myRdr.HasRows Then
                    myRdr.Read()
                    MyBase.SetFieldValuesToFieldMembers(myRdr)
                    ' A second row means the condition is not unique. The first row has already
                    ' been copied into the members when the overflow is thrown.
                    If myRdr.Read() Then
                        ' make sure only one object is returned
                        myRdr.Close()
                        myCmd.Dispose()
                        Throw New OptionParameterOverflowException(MyBase.Condition)
                    Else
                        myRdr.Close()
                        myCmd.Dispose()
                    End If
                Else
                    ' With no rows, the reader and command are released here before the not-found
                    ' exception, because this method has no Finally block.
                    myRdr.Close()
                    myCmd.Dispose()
                    Throw New OptionParameterNotFoundException(MyBase.Condition)
                End If
            Catch oNFEx As OptionParameterNotFoundException
                Throw oNFEx
            Catch oOFEx As OptionParameterOverflowException
                Throw oOFEx
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        '**************************************************************************************
        'Function:      GetLastParameterid
        '
        '
        'Input:         grpid
        'Output:         None
        'Function Returns:      Integer
        '
        'Calls:         Functions:
        '               Subs:
        'Description: Function to get the Max parameter id of an option group
        '**************************************************************************************
        Public Shared Function GetLastParameterid(ByVal grpid As Integer, _
                                                  ByVal TempCon As IDbConnection, _
                                                  Optional ByVal TempTrans As IDbTransaction = Nothing) As Integer
            ' Returns MAX(Parameterid) from the Optiongroup table for rows whose Optiongroupid
            ' equals grpid, or 0 when there is none. For Parameterids 1, 2 and 5 the result is 5.
            ' If no row matches, MAX returns NULL and the result stays 0.
            Dim CMDGetParameterid As SqlCommand
            Dim IntParameterid As Integer
            Dim RdrParamid As SqlDataReader
            Try
                CMDGetParameterid = New SqlCommand
                With CMDGetParameterid
                    .Connection = TempCon
                    ' With TempTrans given, uncommitted rows of the caller's transaction count
                    ' toward the maximum.
                    .Transaction = TempTrans
                    .CommandText = "Select Max(Parameterid) from Optiongroup where Optiongroupid=" & grpid
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                RdrParamid = CMDGetParameterid.ExecuteReader()
                If RdrParamid.Read AndAlso Not RdrParamid.IsDBNull(0) Then
                    IntParameterid = CInt(RdrParamid.Item(0))
                End If
                RdrParamid.Close()
                Return IntParameterid
            Catch ex As Exception
                Throw ex
            End Try
        End Function

    End Class
End Namespace
