Imports System.data.SqlClient
Imports System.xml
Imports Fennoren.win.ShopaidException

''' <summary>
''' Adds SQL Server commands to the inherited customer record; the Condition constructor loads its
''' single row at once, and the shared functions work on the tables with no instance.
''' </summary>
<Serializable()> _
Public Class Customer
    Inherits GenericCustomer

    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand

        Try
            ' The override opens its own reader from Condition and ignores its argument, hence
            ' Nothing; not-found and too-many-rows errors reach the caller from here.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ce As CustomerNotFoundException
            Throw ce
        Catch co As CustomerOverflowException
            Throw co
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim Command As SqlClient.SqlCommand
        Dim SqlCmdText As String
        Dim Reader0 As SqlClient.SqlDataReader

        Try
            ' UPDLOCK keeps update locks on the rows read until the transaction ends, so another
            ' session cannot lock the same row for change before this one saves.
            If IsLockRequired Then
                SqlCmdText = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                SqlCmdText = "SELECT * FROM " & Table & " WHERE " & Condition
            End If

            Command = New SqlClient.SqlCommand(SqlCmdText, Connection)
            Command.Transaction = Transaction
            Reader0 = Command.ExecuteReader()

            ' Exactly one row is required: zero throws CustomerNotFoundException; with two matches
            ' the first row goes to the base fill, then the second Read returns True and
            ' CustomerOverflowException is thrown.
            If Reader0.HasRows Then
                Reader0.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader0)

                If Reader0.Read Then
                    Reader0.Close()
                    Command.Dispose()
                    Throw New CustomerOverflowException(Condition)
                End If

                Reader0.Close()
                Command.Dispose()
            Else
                Reader0.Close()
                Command.Dispose()
                Throw New CustomerNotFoundException(Condition)
            End If
        Catch cne As CustomerNotFoundException
            Throw cne
        Catch deo As CustomerOverflowException
            Throw deo
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes a reader still open after an error, for example when the base fill throws.
            If Reader0 IsNot Nothing AndAlso Not Reader0.IsClosed Then
                Reader0.Close()
            End If
            Command.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' One INSERT ... SELECT adds a CustomerTrans row per Customers row, each stamped with
    ''' MonthofStatistics; 40 customers give 40 rows. No Return is written, so callers get Nothing
    ''' back.
    ''' </summary>
    Public Overloads Shared Function CreateCustomerTrans(ByVal MonthofStatistics As Date, ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing)
        Dim cmd As SqlCommand = Nothing
        Dim str As String
        Try
            str = "Insert into CustomerTrans (MonthofStatistics,CustomerCode) "
            ' The eight-digit yyyyMMdd form in the invariant culture is read the same by SQL
            ' Server under any language or date-format setting; the time of day is dropped.
            str += "Select '" & MonthofStatistics.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "',CustomerCode from Customers"
            cmd = New SqlCommand
            With cmd
                .Connection = TempCon
                If TempTrans IsNot Nothing Then .Transaction = TempTrans
                .CommandText = str
                .CommandType = CommandType.Text
            End With
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Expects two result sets from ssp_CustomerDetails: customer rows first, and a NOPending count
    ''' in row 0 of the second.
    ''' </summary>
    Public Overloads Shared Function GetCustomerXML(ByVal CusCode As Integer, ByVal Con As SqlClient.SqlConnection) As String
        Dim CusXml As New XmlDocument
        Dim i As Int16
        Try

            Dim Cmd As New SqlCommand
            Dim Dad As New SqlDataAdapter
            Dim Ds As New DataSet
            Dim DRCount As Integer

            Cmd.Connection = Con
            Cmd.CommandText = "ssp_CustomerDetails"
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.Parameters.AddWithValue("CusCode", CusCode)
            Dad.SelectCommand = Cmd
            Dad.Fill(Ds)

            DRCount = Ds.Tables(0).Rows.Count
            If DRCount > 0 Then
                CusXml.LoadXml("<CustomerDetails/>")
                For i = 0 To DRCount - 1
                    Dim child As XmlElement
                    child = CusXml.CreateElement("Customer")
                    child.SetAttribute("Code", Ds.Tables(0).Rows(i)("CustomerCode").ToString)
                    child.SetAttribute("Address1", Ds.Tables(0).Rows(i)("Address1").ToString)
                    child.SetAttribute("Address2", Ds.Tables(0).Rows(i)("Address2").ToString)
                    child.SetAttribute("Address3", Ds.Tables(0).Rows(i)("Address3").ToString)
                    child.SetAttribute("Phone", Ds.Tables(0).Rows(i)("Phone").ToString)
                    ' All Customer elements share row 0's value of the second table; three
                    ' customer rows and NOPending 4 there give NOPending="4" on each.
                    child.SetAttribute("NOPending", Ds.Tables(1).Rows(0)("NOPending").ToString)
                    CusXml.DocumentElement.AppendChild(child)
                Next
                Return CusXml.OuterXml
            End If
            ' Reached only when the first result set is empty, so callers must test for this text
            ' rather than parse XML.
            Return "-No Category -"
        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
