Imports System.Xml
Imports System.Data.SqlClient
Imports Fennoren
Namespace Data4Sql
''' <summary>
''' Data class for tax definitions on SQL Server.
''' </summary>
<System.Serializable()> _
Public Class Tax
    Inherits GenericTax
    ''' <summary>
    ''' Sets up an empty SqlServer-typed instance; unlike the Condition overload, it reads no row.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlServer
    End Sub
    ''' <summary>
    ''' Loads the single row matching Condition. None throws TaxNotFoundException, and more than one
    ''' throws TaxOverflowException.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SqlServer
        Try
            ' The Reader argument is ignored by the override below, which opens its own command on
            ' Connection.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As TaxNotFoundException
            Throw ex1
        Catch ex2 As TaxOverflowException
            Throw ex2
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Builds SELECT * FROM Table WHERE Condition, copies the first row through the base
    ''' implementation, then reads again to detect extra matches; Reader is never used.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim ActionStatement As String = "SELECT * FROM " & Table & " WHERE " & Condition
            ' Shadows the ActionCommand field, so the command set by the constructor is left as it
            ' was.
            Dim ActionCommand As New System.Data.SqlClient.SqlCommand(ActionStatement, Connection)
            ' Required by SqlClient when Connection has a pending local transaction; ExecuteReader
            ' would otherwise fail.
            ActionCommand.Transaction = Transaction
            Dim Reader1 As System.Data.SqlClient.SqlDataReader = ActionCommand.ExecuteReader
            If Reader1.HasRows Then
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                ' True only when a second row exists, which turns a duplicate match into
                ' TaxOverflowException.
                If Reader1.Read Then
                    Reader1.Close()
                    ActionCommand.Dispose()
                    Throw New TaxOverflowException(Condition)
                End If
                Reader1.Close()
                ActionCommand.Dispose()
            Else
                Reader1.Close()
                ActionCommand.Dispose()
                Throw New TaxNotFoundException(Condition)
            End If
        Catch ex1 As TaxNotFoundException
            Throw ex1
        Catch ex2 As TaxOverflowException
            Throw ex2
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    'Zone:Screen:FRMSETUP_TAXCHARGE:Process:Loading
    Shared Function GetTaxXML(ByVal Con As System.Data.Common.DbConnection) As String
        'ds added and dataadapter new keyword added, dsp renamed
        Dim xmltaxcode As New XmlDocument
        Try
            Dim cmd As New SqlCommand
            ' dsp_TaxDetails is called with no parameters, so every row it returns is exported.
            cmd.CommandText = "dsp_TaxDetails"
            cmd.CommandType = CommandType.StoredProcedure


            ' Con is typed DbConnection but SqlCommand.Connection takes a SqlConnection, so this
            ' implicit conversion throws InvalidCastException for another provider's connection.
            cmd.Connection = Con
            Dim Da As New SqlDataAdapter
            Dim Ds As New DataSet
            Da.SelectCommand = cmd
            ' Fill opens Con itself if it is closed and closes it again afterwards.
            Da.Fill(Ds)
            Dim xmltaxEntry As XmlElement
            Dim i As Integer
            Dim catCount As Integer
            Dim XmlString As String
            ' Only the first result table is read; any further result sets from the procedure are
            ' ignored.
            catCount = Ds.Tables(0).Rows.Count
            If catCount > 0 Then
                ' The root is created only when there is at least one row, so an empty result
                ' never yields an empty Taxes document.
                xmltaxcode.LoadXml("<Taxes></Taxes>")
                ' One Tax element per row, appended in the order the procedure returned them.
                For i = 0 To catCount - 1
                    xmltaxEntry = xmltaxcode.CreateElement("Tax")
                    ' Column values convert implicitly to String, so a null column throws
                    ' InvalidCastException and dates are written in the current culture's format.
                    xmltaxEntry.SetAttribute("TaxCode", Ds.Tables(0).Rows(i)("TaxCode"))
                    xmltaxEntry.SetAttribute("Description", Ds.Tables(0).Rows(i)("Description"))
                    xmltaxEntry.SetAttribute("CentralSalesTax", Ds.Tables(0).Rows(i)("CentralSalesTax"))
                    ' The LocalSalesTax column is exported under the attribute name LST.
                    xmltaxEntry.SetAttribute("LST", Ds.Tables(0).Rows(i)("LocalSalesTax"))
                    xmltaxEntry.SetAttribute("Surcharge", Ds.Tables(0).Rows(i)("Surcharge"))
                    xmltaxEntry.SetAttribute("TaxonMRP", Ds.Tables(0).Rows(i)("Taxonmrp"))
                    xmltaxEntry.SetAttribute("InActive", Ds.Tables(0).Rows(i)("InActive"))
                    xmltaxEntry.SetAttribute("Mrpinclusive", Ds.Tables(0).Rows(i)("Mrpinclusive"))
                    xmltaxEntry.SetAttribute("CreationDate", Ds.Tables(0).Rows(i)("CreationDate"))
                    xmltaxEntry.SetAttribute("ModifiedDate", Ds.Tables(0).Rows(i)("ModifiedDate"))
                    xmltaxEntry.SetAttribute("CreatedbyUser", Ds.Tables(0).Rows(i)("CreatedbyUser"))
                    xmltaxEntry.SetAttribute("ModifiedbyUser", Ds.Tables(0).Rows(i)("ModifiedbyUser"))
                    xmltaxEntry.SetAttribute("Taxmode", Ds.Tables(0).Rows(i)("Taxmode"))
                    xmltaxEntry.SetAttribute("OldCode", Ds.Tables(0).Rows(i)("OldCode"))
                    xmltaxcode.DocumentElement.AppendChild(xmltaxEntry)
                Next
            Else
                ' Callers get this marker text instead of XML when there are no rows, so they must
                ' test for it before loading the string as XML.
                XmlString = "--No Category--"
                Return XmlString
            End If
            ' For two rows the result is <Taxes><Tax TaxCode="..." ... /><Tax ... /></Taxes> with
            ' no XML declaration, since the document was loaded from a bare element.
            XmlString = xmltaxcode.OuterXml
            Return XmlString
        Catch ex As Exception
            Throw ex

        End Try
    End Function

End Class
End Namespace
