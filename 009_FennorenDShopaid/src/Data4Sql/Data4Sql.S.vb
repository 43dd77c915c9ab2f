Imports System.Data.SqlClient

Namespace Data4Sql


<Serializable()> Public Class SubCategory
    Inherits GenericSubCategory

#Region "Constructor - Destructor"

    ''' <summary>
    ''' Creates an unloaded SubCategory bound to Connection and an optional Transaction. No query
    ''' runs until a load is requested through the conditional constructor.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        '------
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ' Every class in this file marks itself DBConnectionType.SqlClient, while the loaders
        ' elsewhere in the namespace use ClientConnection.
        ConnectionType = DBConnectionType.SqlClient
        '------
    End Sub


    ''' <summary>
    ''' Loads the single SubCategory row matching Condition during construction. The Condition
    ''' string is appended after WHERE verbatim, so it must be a complete SQL predicate for the
    ''' inherited Table.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        '------
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        Try
            ' The Reader argument is Nothing because the override opens its own reader. Any
            ' NotFound, Overflow or database exception propagates out of the constructor, so no
            ' half-built object is returned.
            SetFieldValuesToFieldMembers(Nothing)
        Catch exSubCategoryNotFound As SubCategoryNotFoundException
            Throw exSubCategoryNotFound
        Catch exSubCategoryOverflow As SubCategoryOverflowException
            Throw exSubCategoryOverflow
        Catch exRunTime As Exception
            Throw exRunTime
        End Try
        '------
    End Sub

#End Region

#Region "Protected Methods"

    '------------------------------------------------------------------------------
    '   Function    : SetFieldValuesToFieldMembers
    '------------------------------------------------------------------------------
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Queries Table with Condition and requires exactly one row. No rows raises
        ' SubCategoryNotFoundException. More than one raises SubCategoryOverflowException after
        ' the first row's values are already in the fields.
        Try
            Dim Qry As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As New SqlClient.SqlCommand(Qry, Connection)
            ' Enlisting the inherited transaction is required whenever one is pending on the
            ' connection, otherwise SqlClient refuses to execute the command.
            Cmd.Transaction = Transaction
            Dim tmpReader As SqlClient.SqlDataReader
            tmpReader = Cmd.ExecuteReader()
            If tmpReader.HasRows Then
                tmpReader.Read()
                ' If copying the row into the fields throws, the reader and command are closed
                ' first and the bare Throw rethrows the same exception. The connection is not left
                ' holding an open reader.
                Try
                    MyBase.SetFieldValuesToFieldMembers(tmpReader)
                Catch
                    tmpReader.Close()
                    Cmd.Dispose()
                    Throw
                End Try
                ' A failed second Read means exactly one row matched, which is the only successful
                ' path.
                If Not tmpReader.Read Then
                    tmpReader.Close()
                    Cmd.Dispose()
                Else
                    tmpReader.Close()
                    Cmd.Dispose()
                    Throw New SubCategoryOverflowException(Condition)
                End If
            Else
                ' For zero rows the reader is released before NotFound is thrown, so the caller
                ' can use the connection while handling the exception.
                tmpReader.Close()
                Cmd.Dispose()
                Throw New SubCategoryNotFoundException(Condition)
            End If
        Catch nfEx As SubCategoryNotFoundException
            Throw nfEx
        Catch ofEx As SubCategoryOverflowException
            Throw ofEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class


''' <summary>
''' Single-row loader for suppliers, plus a helper that seeds SupplierTrans for a month.
''' </summary>
<Serializable()> Public Class Supplier
    Inherits GenericSupplier

#Region "Constructor - Destructor"

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        '------
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        '------
    End Sub


    ''' <summary>
    ''' Loads one Suppliers row matching Condition. SupplierNotFoundException and
    ''' SupplierOverflowException leave the constructor when the match count is zero or more than
    ''' one.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        '------
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch exSupplierNotFound As SupplierNotFoundException
            Throw exSupplierNotFound
        Catch exSupplierOverflow As SupplierOverflowException
            Throw exSupplierOverflow
        Catch exRunTime As Exception
            Throw exRunTime
        End Try
        '------
    End Sub

#End Region

#Region "Protected Methods"

    '------------------------------------------------------------------------------
    '   Function    : SetFieldValuesToFieldMembers
    '------------------------------------------------------------------------------
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Same exactly-one-row rule as SubCategory. Unlike SubCategory, this version has no inner
        ' Try, so a failure inside the base copy skips the Close calls below.
        Try
            Dim Qry As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As New SqlClient.SqlCommand(Qry, Connection)
            Cmd.Transaction = Transaction
            Dim tmpReader As SqlClient.SqlDataReader
            tmpReader = Cmd.ExecuteReader()
            If tmpReader.HasRows Then
                ' HasRows guarantees this first Read succeeds, so its result is not checked.
                tmpReader.Read()
                MyBase.SetFieldValuesToFieldMembers(tmpReader)
                ' The probe read distinguishes one row from several. For example, if Condition
                ' matches two suppliers, the first supplier's values are loaded and then Overflow
                ' is raised.
                If Not tmpReader.Read Then
                    tmpReader.Close()
                    Cmd.Dispose()
                Else
                    tmpReader.Close()
                    Cmd.Dispose()
                    Throw New SupplierOverflowException(Condition)
                End If
            Else
                tmpReader.Close()
                Cmd.Dispose()
                Throw New SupplierNotFoundException(Condition)
            End If
        Catch nfEx As SupplierNotFoundException
            Throw nfEx
        Catch ofEx As SupplierOverflowException
            Throw ofEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Inserts one SupplierTrans row per Suppliers row, all stamped with MonthofStatistics. No
    ''' existing rows are checked, so a repeated call for the same date adds another full set unless
    ''' the table itself refuses it.
    ''' </summary>
    Public Shared Function CreateSupplierTrans(ByVal MonthofStatistics As Date, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Try
            Dim tmpSQL As String = "Insert into SupplierTrans (MonthofStatistics,SupplierCode) "
            ' ToString with InvariantCulture fixes the digits and the Gregorian calendar
            ' regardless of the thread's culture. The yyyyMMdd form keeps the exact day passed in.
            tmpSQL = tmpSQL & "Select '" & MonthofStatistics.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture) & "',SupplierCode from Suppliers"
            Dim cmd As New SqlClient.SqlCommand
            With cmd
                .Connection = TempCon
                ' The transaction is set only when given, so the insert can run inside a caller's
                ' transaction or on a connection with none pending.
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandText = tmpSQL
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

End Class

''' <summary>
''' Single-row loader for supplier acknowledgement details, with a bulk delete that can empty the
''' whole table.
''' </summary>
<Serializable()> Public Class SupplierAckDetail
    Inherits GenericSupplierAckDetail

#Region "Constructor - Destructor"

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        '------
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        '------
    End Sub


    ''' <summary>
    ''' Loads the SupplierAckDetail row matching Condition. It throws
    ''' SupplierAckDetailNotFoundException for no match and SupplierAckDetailOverflowException for
    ''' more than one.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        '------
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch exSupplierAckDetailNotFound As SupplierAckDetailNotFoundException
            Throw exSupplierAckDetailNotFound
        Catch exSupplierAckDetailOverflow As SupplierAckDetailOverflowException
            Throw exSupplierAckDetailOverflow
        Catch exRunTime As Exception
            Throw exRunTime
        End Try
        '------
    End Sub

#End Region

#Region "Protected Methods"

    '------------------------------------------------------------------------------
    '   Function    : SetFieldValuesToFieldMembers
    '------------------------------------------------------------------------------
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim Qry As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As New SqlClient.SqlCommand(Qry, Connection)
            Cmd.Transaction = Transaction
            Dim tmpReader As SqlClient.SqlDataReader
            tmpReader = Cmd.ExecuteReader()
            ' Zero, one or several rows lead respectively to NotFound, a loaded object, or
            ' Overflow thrown after the first row is copied.
            If tmpReader.HasRows Then
                tmpReader.Read()
                MyBase.SetFieldValuesToFieldMembers(tmpReader)
                If Not tmpReader.Read Then
                    tmpReader.Close()
                    Cmd.Dispose()
                Else
                    tmpReader.Close()
                    Cmd.Dispose()
                    Throw New SupplierAckDetailOverflowException(Condition)
                End If
            Else
                tmpReader.Close()
                Cmd.Dispose()
                Throw New SupplierAckDetailNotFoundException(Condition)
            End If
        Catch nfEx As SupplierAckDetailNotFoundException
            Throw nfEx
        Catch ofEx As SupplierAckDetailOverflowException
            Throw ofEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Removes SupplierAckDetail rows and returns ExecuteNonQuery's count. For the DELETE branch
    ''' that is the number of rows removed. For TRUNCATE, which is not an insert, update or delete,
    ''' ExecuteNonQuery returns -1.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
        ' Cmd is declared outside the Try so the Finally can reach it. The Nothing check there
        ' covers a failure before the command was created.
        Dim Cmd As SqlClient.SqlCommand

        Try
            Cmd = New SqlClient.SqlCommand
            Cmd.Connection = TempCon
            Cmd.Transaction = TempTrans
            Cmd.CommandTimeout = 0
            Cmd.CommandType = CommandType.Text
            ' Only a Nothing Criteria selects TRUNCATE, which empties the entire table. An empty
            ' string instead takes the DELETE branch and produces "where " with no predicate,
            ' which the server rejects.
            If Criteria Is Nothing Then
                Cmd.CommandText = "Truncate Table SupplierAckDetail"
            Else
                Cmd.CommandText = "delete from SupplierAckDetail where " & Criteria
            End If
            ' Returning from inside the Try still runs the Finally, so the command is disposed
            ' after the count has been obtained.
            Return Cmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
            End If

        End Try


    End Function
End Class

''' <summary>
''' Single-row loader for supplier acknowledgement headers, with no shared helpers.
''' </summary>
<Serializable()> Public Class SupplierAckHeader
    Inherits GenericSupplierAckHeader

#Region "Constructor - Destructor"

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        '------
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        '------
    End Sub


    ''' <summary>
    ''' Condition must select exactly one SupplierAckHeader row. Otherwise
    ''' SupplierAckHeaderNotFoundException or SupplierAckHeaderOverflowException ends construction.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        '------
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch exSupplierAckHeaderNotFound As SupplierAckHeaderNotFoundException
            Throw exSupplierAckHeaderNotFound
        Catch exSupplierAckHeaderOverflow As SupplierAckHeaderOverflowException
            Throw exSupplierAckHeaderOverflow
        Catch exRunTime As Exception
            Throw exRunTime
        End Try
        '------
    End Sub

#End Region

#Region "Protected Methods"

    '------------------------------------------------------------------------------
    '   Function    : SetFieldValuesToFieldMembers
    '------------------------------------------------------------------------------
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim Qry As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As New SqlClient.SqlCommand(Qry, Connection)
            Cmd.Transaction = Transaction
            Dim tmpReader As SqlClient.SqlDataReader
            tmpReader = Cmd.ExecuteReader()
            ' On success the reader has been read past its only row and is closed before
            ' returning, so the connection is free for the caller.
            If tmpReader.HasRows Then
                tmpReader.Read()
                MyBase.SetFieldValuesToFieldMembers(tmpReader)
                If Not tmpReader.Read Then
                    tmpReader.Close()
                    Cmd.Dispose()
                Else
                    tmpReader.Close()
                    Cmd.Dispose()
                    Throw New SupplierAckHeaderOverflowException(Condition)
                End If
            Else
                tmpReader.Close()
                Cmd.Dispose()
                Throw New SupplierAckHeaderNotFoundException(Condition)
            End If
        Catch nfEx As SupplierAckHeaderNotFoundException
            Throw nfEx
        Catch ofEx As SupplierAckHeaderOverflowException
            Throw ofEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class

''' <summary>
''' Single-row loader for supplier adjustment details.
''' </summary>
<Serializable()> Public Class SupplierAdjDetail
    Inherits GenericSupplierAdjDetail

#Region "Constructor - Destructor"

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        '------
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        '------
    End Sub


    ''' <summary>
    ''' Loads the SupplierAdjDetail row matching Condition. Zero matches raise
    ''' SupplierAdjDetailNotFoundException, and extra matches raise
    ''' SupplierAdjDetailOverflowException.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        '------
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch exSupplierAdjDetailNotFound As SupplierAdjDetailNotFoundException
            Throw exSupplierAdjDetailNotFound
        Catch exSupplierAdjDetailOverflow As SupplierAdjDetailOverflowException
            Throw exSupplierAdjDetailOverflow
        Catch exRunTime As Exception
            Throw exRunTime
        End Try
        '------
    End Sub

#End Region

#Region "Protected Methods"

    '------------------------------------------------------------------------------
    '   Function    : SetFieldValuesToFieldMembers
    '------------------------------------------------------------------------------
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim Qry As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As New SqlClient.SqlCommand(Qry, Connection)
            Cmd.Transaction = Transaction
            Dim tmpReader As SqlClient.SqlDataReader
            tmpReader = Cmd.ExecuteReader()
            ' HasRows separates the empty case before any row is consumed. The later Read then
            ' decides between single and multiple matches.
            If tmpReader.HasRows Then
                tmpReader.Read()
                MyBase.SetFieldValuesToFieldMembers(tmpReader)
                If Not tmpReader.Read Then
                    tmpReader.Close()
                    Cmd.Dispose()
                Else
                    tmpReader.Close()
                    Cmd.Dispose()
                    Throw New SupplierAdjDetailOverflowException(Condition)
                End If
            Else
                tmpReader.Close()
                Cmd.Dispose()
                Throw New SupplierAdjDetailNotFoundException(Condition)
            End If
        Catch nfEx As SupplierAdjDetailNotFoundException
            Throw nfEx
        Catch ofEx As SupplierAdjDetailOverflowException
            Throw ofEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class

''' <summary>
''' Single-row loader for supplier adjustment headers.
''' </summary>
<Serializable()> Public Class SupplierAdjHeader
    Inherits GenericSupplierAdjHeader

#Region "Constructor - Destructor"

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        '------
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        '------
    End Sub


    ''' <summary>
    ''' Construction succeeds only when Condition matches exactly one SupplierAdjHeader row.
    ''' Otherwise SupplierAdjHeaderNotFoundException or SupplierAdjHeaderOverflowException is
    ''' raised.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        '------
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch exSupplierAdjHeaderNotFound As SupplierAdjHeaderNotFoundException
            Throw exSupplierAdjHeaderNotFound
        Catch exSupplierAdjHeaderOverflow As SupplierAdjHeaderOverflowException
            Throw exSupplierAdjHeaderOverflow
        Catch exRunTime As Exception
            Throw exRunTime
        End Try
        '------
    End Sub

#End Region

#Region "Protected Methods"

    '------------------------------------------------------------------------------
    '   Function    : SetFieldValuesToFieldMembers
    '------------------------------------------------------------------------------
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim Qry As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As New SqlClient.SqlCommand(Qry, Connection)
            Cmd.Transaction = Transaction
            Dim tmpReader As SqlClient.SqlDataReader
            tmpReader = Cmd.ExecuteReader()
            ' All three outcomes close the reader and dispose the command before leaving, because
            ' the connection can hold only one open reader at a time.
            If tmpReader.HasRows Then
                tmpReader.Read()
                MyBase.SetFieldValuesToFieldMembers(tmpReader)
                If Not tmpReader.Read Then
                    tmpReader.Close()
                    Cmd.Dispose()
                Else
                    tmpReader.Close()
                    Cmd.Dispose()
                    Throw New SupplierAdjHeaderOverflowException(Condition)
                End If
            Else
                tmpReader.Close()
                Cmd.Dispose()
                Throw New SupplierAdjHeaderNotFoundException(Condition)
            End If
        Catch nfEx As SupplierAdjHeaderNotFoundException
            Throw nfEx
        Catch ofEx As SupplierAdjHeaderOverflowException
            Throw ofEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class

''' <summary>
''' Single-row loader for supplier categories, plus a helper that reports the highest category code.
''' </summary>
<Serializable()> Public Class SupplierCategory
    Inherits GenericSupplierCategory

#Region "Constructor - Destructor"

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        '------
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        '------
    End Sub


    ''' <summary>
    ''' Loads the SupplierCategory row matching Condition. No match raises
    ''' SupplierCategoryNotFoundException, and a second match raises
    ''' SupplierCategoryOverflowException.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        '------
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch exSupplierCategoryNotFound As SupplierCategoryNotFoundException
            Throw exSupplierCategoryNotFound
        Catch exSupplierCategoryOverflow As SupplierCategoryOverflowException
            Throw exSupplierCategoryOverflow
        Catch exRunTime As Exception
            Throw exRunTime
        End Try
        '------
    End Sub

#End Region

#Region "Protected Methods"

    '------------------------------------------------------------------------------
    '   Function    : SetFieldValuesToFieldMembers
    '------------------------------------------------------------------------------
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim Qry As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As New SqlClient.SqlCommand(Qry, Connection)
            Cmd.Transaction = Transaction
            Dim tmpReader As SqlClient.SqlDataReader
            tmpReader = Cmd.ExecuteReader()
            ' If Condition matches several categories, the first row's values stay in the fields
            ' even though Overflow is thrown.
            If tmpReader.HasRows Then
                tmpReader.Read()
                MyBase.SetFieldValuesToFieldMembers(tmpReader)
                If Not tmpReader.Read Then
                    tmpReader.Close()
                    Cmd.Dispose()
                Else
                    tmpReader.Close()
                    Cmd.Dispose()
                    Throw New SupplierCategoryOverflowException(Condition)
                End If
            Else
                tmpReader.Close()
                Cmd.Dispose()
                Throw New SupplierCategoryNotFoundException(Condition)
            End If
        Catch nfEx As SupplierCategoryNotFoundException
            Throw nfEx
        Catch ofEx As SupplierCategoryOverflowException
            Throw ofEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Shared Methods"

    ''' <summary>
    ''' Returns the largest CategoryCode in SupplierCategory. ISNULL turns the NULL that MAX gives
    ''' on an empty table into 0, so the result is 0 rather than a conversion error. For example,
    ''' codes 3, 8 and 5 return 8.
    ''' </summary>
    Public Shared Function GetLastCategoryCode(ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Dim LastCatID As Integer = 0
        Try
            Dim cmd As New SqlClient.SqlCommand
            With cmd
                .Connection = Con
                ' Trans is optional. The command is enlisted only when one is supplied, which is
                ' required if Con has a pending transaction.
                If Not Trans Is Nothing Then
                    .Transaction = Trans
                End If
                .CommandText = "select isnull(Max(CategoryCode),0) as LastId from SupplierCategory"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            ' ExecuteScalar returns the single LastId value, and the assignment converts it to
            ' Integer.
            LastCatID = cmd.ExecuteScalar
        Catch ex As Exception
            Throw ex
        End Try
        Return LastCatID
    End Function

#End Region

End Class

''' <summary>
''' Single-row loader for supplier delivery-challan modification records.
''' </summary>
<Serializable()> Public Class SupplierDCModifiedInformation
    Inherits GenericSupplierDCModifiedInformation

#Region "Constructor - Destructor"

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        '------
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        '------
    End Sub


    ''' <summary>
    ''' Loads the one SupplierDCModifiedInformation row matching Condition. A missing row or a
    ''' duplicate match ends construction with the corresponding NotFound or Overflow exception.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        '------
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch exSupplierDCModifiedInformationNotFound As SupplierDCModifiedInformationNotFoundException
            Throw exSupplierDCModifiedInformationNotFound
        Catch exSupplierDCModifiedInformationOverflow As SupplierDCModifiedInformationOverflowException
            Throw exSupplierDCModifiedInformationOverflow
        Catch exRunTime As Exception
            Throw exRunTime
        End Try
        '------
    End Sub

#End Region

#Region "Protected Methods"

    '------------------------------------------------------------------------------
    '   Function    : SetFieldValuesToFieldMembers
    '------------------------------------------------------------------------------
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim Qry As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As New SqlClient.SqlCommand(Qry, Connection)
            Cmd.Transaction = Transaction
            Dim tmpReader As SqlClient.SqlDataReader
            tmpReader = Cmd.ExecuteReader()
            ' Same exactly-one rule as the other loaders. The first row is copied before the check
            ' for a second, so an Overflow still leaves its values in the fields.
            If tmpReader.HasRows Then
                tmpReader.Read()
                MyBase.SetFieldValuesToFieldMembers(tmpReader)
                If Not tmpReader.Read Then
                    tmpReader.Close()
                    Cmd.Dispose()
                Else
                    tmpReader.Close()
                    Cmd.Dispose()
                    Throw New SupplierDCModifiedInformationOverflowException(Condition)
                End If
            Else
                tmpReader.Close()
                Cmd.Dispose()
                Throw New SupplierDCModifiedInformationNotFoundException(Condition)
            End If
        Catch nfEx As SupplierDCModifiedInformationNotFoundException
            Throw nfEx
        Catch ofEx As SupplierDCModifiedInformationOverflowException
            Throw ofEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class

''' <summary>
''' Single-row loader for supplier pending products, the last of the loaders following this pattern.
''' </summary>
<Serializable()> Public Class SupplierPendingProduct
    Inherits GenericSupplierPendingProduct

#Region "Constructor - Destructor"

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        '------
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        '------
    End Sub


    ''' <summary>
    ''' Condition must identify exactly one SupplierPendingProduct row. It is inserted verbatim
    ''' after WHERE, so its literals must already be quoted for SQL.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        '------
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch exSupplierPendingProductNotFound As SupplierPendingProductNotFoundException
            Throw exSupplierPendingProductNotFound
        Catch exSupplierPendingProductOverflow As SupplierPendingProductOverflowException
            Throw exSupplierPendingProductOverflow
        Catch exRunTime As Exception
            Throw exRunTime
        End Try
        '------
    End Sub

#End Region

#Region "Protected Methods"

    '------------------------------------------------------------------------------
    '   Function    : SetFieldValuesToFieldMembers
    '------------------------------------------------------------------------------
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim Qry As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As New SqlClient.SqlCommand(Qry, Connection)
            Cmd.Transaction = Transaction
            Dim tmpReader As SqlClient.SqlDataReader
            tmpReader = Cmd.ExecuteReader()
            ' Zero rows throws SupplierPendingProductNotFoundException, and more than one throws
            ' SupplierPendingProductOverflowException. In each path the reader is closed and the
            ' command disposed before control leaves.
            If tmpReader.HasRows Then
                tmpReader.Read()
                MyBase.SetFieldValuesToFieldMembers(tmpReader)
                If Not tmpReader.Read Then
                    tmpReader.Close()
                    Cmd.Dispose()
                Else
                    tmpReader.Close()
                    Cmd.Dispose()
                    Throw New SupplierPendingProductOverflowException(Condition)
                End If
            Else
                tmpReader.Close()
                Cmd.Dispose()
                Throw New SupplierPendingProductNotFoundException(Condition)
            End If
        Catch nfEx As SupplierPendingProductNotFoundException
            Throw nfEx
        Catch ofEx As SupplierPendingProductOverflowException
            Throw ofEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class


End Namespace
