Imports System.Data.IDbTransaction
Imports Fennoren.DShopaid.Data4Sql.SessionInfo
Imports System.Data.SqlClient
Imports System.Data
Imports System.String
Imports System.Math
Imports System.Object

Imports System.Xml
Imports System.Web.UI.Page
Imports System.IO.Directory
Imports System.Web.HttpServerUtility
Imports System.Web

Namespace Data4Sql
    ''' <summary>
    ''' Serializable customer entity whose SqlClient subclass supplies the SqlCommand used for
    ''' actions and the query that loads exactly one row by a condition.
    ''' </summary>
    <Serializable()> _
    Public Class Customer
        Inherits Fennoren.DShopaid.Data.GenericCustomer


        '-----------------------------------------------------------------------------------------
        '      Purpose   :   Constructor to limit Customer object creating empty (blank) object
        '      Arguments :   Connection string, which will provide access to the database
        '      Returns   :   None   
        '      Date      :   01.January 2007    
        '-----------------------------------------------------------------------------------------
        Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ' ActionCommand gets an empty SqlCommand so later actions on this object go through
            ' SqlClient; this constructor reads no row.
            Me.ActionCommand = New SqlCommand()
        End Sub

        '-----------------------------------------------------------------------------------------
        '      Purpose   :   Constructor to limit upto depends on criteria
        '      Arguments :   Condition, which will restrict data according to
        '                    Connection string, which will provide access to the database.
        '      Returns   :   None   
        '      Date      :    01.JANUARY 2007   
        '-----------------------------------------------------------------------------------------
        Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            ' The base constructor receives the condition, transaction and lock flag, and the row
            ' is then loaded at once, so a condition that matches no row or several rows makes
            ' construction itself fail.
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.ActionCommand = New SqlCommand()
            Try
                ' Nothing is passed because the override ignores its Reader argument and opens its
                ' own reader from Me.Table and Me.Condition.
                Me.SetFieldValuesToFieldMembers(Nothing)

            Catch ex As CustomerNotFoundException
                ' Each exception type is rethrown as it is, so callers can tell a missing customer
                ' from a non-unique condition or a database error.
                Throw ex
            Catch exxxx As CustomerOverflowException
                Throw exxxx
            Catch ex2 As Exception
                Throw ex2
            End Try
        End Sub

        '-----------------------------------------------------------------------------------
        '    Purpose   : Used to initialize the values to member function from reader.
        '    Arguments : Reader. It should be of type of Sqldatareader.
        '    Returns   : None   
        '    Date      :Feb-26-2007
        '----------------------------------------------------------------------------------
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                Dim SQLCmd As SqlCommand
                ' The condition is appended verbatim as the WHERE clause; for example, a condition
                ' of CustomerCode = 5 gives SELECT * FROM, then the table name, then WHERE
                ' CustomerCode = 5.
                Dim Sql As String = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
                SQLCmd = New SqlCommand(Sql, Me.Connection)
                ' The command joins the object's transaction, because SqlClient requires a command
                ' on a connection with a pending local transaction to carry that transaction, and
                ' this also lets the read see that transaction's own changes.
                SQLCmd.Transaction = Me.Transaction
                Dim sdtReader As SqlDataReader = SQLCmd.ExecuteReader()
                If (sdtReader.HasRows) Then
                    ' Only the first row is positioned before the base class copies its columns
                    ' into the field members.
                    sdtReader.Read()
                    Try
                        MyBase.SetFieldValuesToFieldMembers(sdtReader)
                    Catch
                        ' The reader and command are released before the mapping error propagates,
                        ' so the connection is not left with an open reader.
                        sdtReader.Close()
                        SQLCmd.Dispose()
                        Throw
                    End Try

                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    '  Given condition matches more than one row
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    If (sdtReader.Read()) Then
                        sdtReader.Close()
                        SQLCmd.Dispose()
                        Throw New CustomerOverflowException(Me.Condition)
                    End If
                    sdtReader.Close()
                    SQLCmd.Dispose()
                Else
                    ' When there are no rows, resources are released first, and then the not-found
                    ' exception carries the condition text.
                    sdtReader.Close()
                    SQLCmd.Dispose()
                    Throw New CustomerNotFoundException(Me.Condition)
                End If
            Catch ex As CustomerNotFoundException
                Throw ex
            Catch exxxx As CustomerOverflowException
                Throw exxxx
            Catch ex2 As Exception
                Throw ex2
            End Try
        End Sub

        ''' <summary>
        ''' Copies every customer code from Customers into CustomerTrans and stamps each new row
        ''' with the same statistics month, giving one row per customer, so an empty Customers table
        ''' inserts nothing.
        ''' </summary>
        Public Shared Function CreateCustomerTrans(ByVal MonthofStatistics As DateTime, ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing)
            Dim cmd As SqlCommand = Nothing
            Try
                'Create Customer Trans 
                Dim sql As String
                sql = "Insert into CustomerTrans (MonthofStatistics,CustomerCode) "
                ' The month is written as an eight-digit yyyyMMdd literal with the invariant
                ' culture, so the text does not depend on regional settings and any time part is
                ' dropped.
                sql = sql & "Select '" & MonthofStatistics.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "',CustomerCode from Customers"
                cmd = New SqlCommand
                With cmd
                    ' The casts require SqlClient connection and transaction objects, and the
                    ' transaction is attached only when one is given.
                    .Connection = CType(TempCon, SqlClient.SqlConnection)
                    If TempTrans IsNot Nothing Then .Transaction = CType(TempTrans, SqlClient.SqlTransaction)
                    .CommandText = sql
                    .CommandType = CommandType.Text
                End With
                cmd.ExecuteNonQuery()
            Catch Ex As Exception
                Throw Ex
            Finally
                ' The command is disposed on success and on failure alike, while the connection
                ' stays open and remains the caller's.
                If cmd IsNot Nothing Then cmd.Dispose()
            End Try
        End Function


        Public Shared Function GetCustomerXML(ByVal CusCode As Integer, ByVal Con As SqlConnection) As String

            Dim xmlDoc As XmlDocument = New XmlDocument
            Try
                Dim i As Short
                Dim rootElement As XmlElement
                Dim xmlCount As Integer
                Dim Temp As String
                Dim cmd As SqlCommand
                Dim adp As SqlDataAdapter
                Dim ds As DataSet
                cmd = New SqlCommand()
                adp = New SqlDataAdapter()
                ds = New DataSet()

                cmd.Connection = Con
                cmd.CommandText = "ssp_CustomerDetails"
                cmd.CommandType = CommandType.StoredProcedure

                cmd.Parameters.AddWithValue("CusCode", CusCode)
                adp.SelectCommand = cmd
                ' Fill opens the connection if it is closed and closes it again afterwards; the
                ' procedure must return customer rows in its first result set and a NOPending
                ' value in its second.
                adp.Fill(ds)
                xmlCount = ds.Tables(0).Rows.Count
                ' When the first result set is empty, the marker string -No Category - is returned
                ' instead of XML, so callers must check for it before parsing.
                If xmlCount > 0 Then
                    xmlDoc.LoadXml("<CustomerDetails/>")
                    For i = 0 To CShort(xmlCount - 1)
                        rootElement = xmlDoc.CreateElement("Customer")

                        rootElement.SetAttribute("Code", ds.Tables(0).Rows(i).Item("CustomerCode").ToString())
                        rootElement.SetAttribute("Address1", ds.Tables(0).Rows(i).Item("Address1").ToString())
                        rootElement.SetAttribute("Address2", ds.Tables(0).Rows(i).Item("Address2").ToString())
                        rootElement.SetAttribute("Address3", ds.Tables(0).Rows(i).Item("Address3").ToString())
                        rootElement.SetAttribute("Phone", ds.Tables(0).Rows(i).Item("Phone").ToString())
                        ' NOPending comes from the first row of the second result set, so every
                        ' Customer element carries the same value.
                        rootElement.SetAttribute("NOPending", ds.Tables(1).Rows(0).Item("NOPending").ToString())
                        xmlDoc.DocumentElement.AppendChild(rootElement)
                    Next
                    ' The result is a CustomerDetails root holding one Customer element per row,
                    ' with the attributes Code, Address1, Address2, Address3, Phone and NOPending.
                    Temp = xmlDoc.OuterXml
                    GetCustomerXML = Temp
                Else : GetCustomerXML = "-No Category -"
                End If
            Catch ExceptionObject As Exception
                Throw ExceptionObject
            End Try
        End Function

    End Class

End Namespace
