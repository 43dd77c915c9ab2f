Option Strict On
Imports System
Imports Microsoft.VisualBasic
Imports System.Data
Imports Fennoren
Imports System.Data.SqlClient
''' <summary>
''' Maps the Tax record to SQL Server in two separate ways. The instance path works like the other
''' records: the constructors attach a SqlCommand and the MSSQL connection type, and the condition
''' constructor loads exactly one row matching Me.Condition into the field members. The shared
''' GetTaxXML path uses no instance state at all. It calls the dsp_TaxDetails stored procedure and
''' turns every returned row into a Tax element of one XML string, or returns a fixed text when
''' there are no rows.
''' </summary>
<Serializable()> _
Public Class Tax
        Inherits GenericTax

#Region " Members "

        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            Me.ActionCommand = New SqlCommand

            Me.ConnectionType = Fennoren.DBConnectionType.MSSQL

        End Sub

        ''' <summary>
        ''' Construction and loading are one step. Expect TaxNotFoundException for no match and
        ''' TaxOverflowException for several matches; any other failure, such as a wrong connection
        ''' type, is rethrown as is.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.ActionCommand = New SqlCommand
            Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
            Try
                Me.SetFieldValuesToFieldMembers(Nothing)
            Catch excNF As TaxNotFoundException
                Throw excNF

            Catch excO As TaxOverflowException
                Throw excO

            Catch E As Exception
                Throw E

            End Try
        End Sub


        ''' <summary>
        ''' The Reader parameter is not used. Me.Connection must be a SqlConnection and
        ''' Me.Transaction a SqlTransaction or Nothing, or the CType calls throw
        ''' InvalidCastException.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Dim Command As SqlCommand
            Dim strQuery As String
            Dim DReader As SqlDataReader

            Try
                If Me.IsLockRequired Then
                    ' UPDLOCK keeps update locks on the matched rows for the duration of the
                    ' transaction, so another locking reader of the same row waits.
                    strQuery = "SELECT * FROM " + Me.Table + " WITH (UPDLOCK) WHERE " + Me.Condition
                Else
                    strQuery = "SELECT * FROM " + Me.Table + " WHERE " + Me.Condition
                End If

                Command = New SqlCommand(strQuery, CType(Me.Connection, SqlConnection))

                Command.Transaction = CType(Me.Transaction, SqlTransaction)
                DReader = Command.ExecuteReader
                ' HasRows separates the zero-row case, which closes everything and reports
                ' TaxNotFoundException carrying the condition text.
                If DReader.HasRows Then

                    DReader.Read()
                    MyBase.SetFieldValuesToFieldMembers(DReader)
                    ' If a second row exists, the first row's values have already been written to
                    ' the field members before TaxOverflowException is raised.
                    If DReader.Read() Then
                        DReader.Close()
                        Command.Dispose()
                        Throw New TaxOverflowException(Me.Condition)
                    End If
                    DReader.Close()
                    Command.Dispose()
                Else
                    DReader.Close()
                    Command.Dispose()
                    Throw New TaxNotFoundException(Me.Condition)
                End If

            Catch excNF As TaxNotFoundException
                Throw excNF

            Catch excO As TaxOverflowException
                Throw excO

            Catch E As Exception
                Throw E
            Finally
                If DReader IsNot Nothing AndAlso Not DReader.IsClosed Then
                    DReader.Close()
                End If
                If Command IsNot Nothing Then
                    Command.Dispose()
                End If

            End Try
        End Sub
        ''' <summary>
        ''' Returns the whole tax list as XML for callers that need it as a string. Con must be a
        ''' SqlConnection. The command gets no transaction, so it runs outside any transaction
        ''' started on that connection.
        ''' </summary>
        Public Shared Function GetTaxXML(ByVal Con As Common.DbConnection) As String
            Dim dapTax As SqlDataAdapter
            Dim cmdtax As SqlCommand
            Dim dtstax As DataSet
            Dim returnstr As String
            Dim xdoc As New Xml.XmlDocument
            Dim xelmtax As Xml.XmlElement
            Dim i, iDtsCount As Int32
            Try
                cmdtax = New SqlCommand
                With cmdtax
                    .CommandText = "dsp_TaxDetails"
                    .CommandType = CommandType.StoredProcedure
                    .Connection = CType(Con, SqlConnection)
                End With
                dapTax = New SqlDataAdapter
                dtstax = New DataSet
                dapTax.SelectCommand = cmdtax
                ' If Con is closed, Fill opens it and closes it again afterwards; an already open
                ' connection stays open.
                dapTax.Fill(dtstax)

                ' Only the first result set is used, so the procedure must return at least one;
                ' otherwise Tables(0) throws.
                iDtsCount = dtstax.Tables(0).Rows.Count
                If iDtsCount > 0 Then
                    ' Each row becomes one Tax child under a single Taxes root, with the
                    ' attributes in the order set below.
                    xdoc.LoadXml("<Taxes></Taxes>")
                    For i = 0 To iDtsCount - 1
                        xelmtax = xdoc.CreateElement("Tax")
                        ' CType of a DBNull to String throws, so every column read here must be
                        ' non-NULL in every row, or the whole call fails.
                        xelmtax.SetAttribute("TaxCode", CType(dtstax.Tables(0).Rows(i)("TaxCode"), String))
                        xelmtax.SetAttribute("Description", CType(dtstax.Tables(0).Rows(i)("Description"), String))
                        xelmtax.SetAttribute("CentralSalesTax", CType(dtstax.Tables(0).Rows(i)("CentralSalesTax"), String))
                        ' The LocalSalesTax column is published under the shorter attribute name
                        ' LST; the other attributes keep their column names.
                        xelmtax.SetAttribute("LST", CType(dtstax.Tables(0).Rows(i)("LocalSalesTax"), String))
                        xelmtax.SetAttribute("Surcharge", CType(dtstax.Tables(0).Rows(i)("Surcharge"), String))
                        xelmtax.SetAttribute("TaxonMRP", CType(dtstax.Tables(0).Rows(i)("Taxonmrp"), String))
                        xelmtax.SetAttribute("InActive", CType(dtstax.Tables(0).Rows(i)("InActive"), String))
                        xelmtax.SetAttribute("Mrpinclusive", CType(dtstax.Tables(0).Rows(i)("Mrpinclusive"), String))
                        xelmtax.SetAttribute("CreationDate", CType(dtstax.Tables(0).Rows(i)("CreationDate"), String))
                        xelmtax.SetAttribute("ModifiedDate", CType(dtstax.Tables(0).Rows(i)("ModifiedDate"), String))
                        xelmtax.SetAttribute("CreatedbyUser", CType(dtstax.Tables(0).Rows(i)("CreatedbyUser"), String))
                        xelmtax.SetAttribute("ModifiedbyUser", CType(dtstax.Tables(0).Rows(i)("ModifiedbyUser"), String))
                        xelmtax.SetAttribute("Taxmode", CType(dtstax.Tables(0).Rows(i)("Taxmode"), String))
                        xelmtax.SetAttribute("OldCode", CType(dtstax.Tables(0).Rows(i)("OldCode"), String))
                        xdoc.DocumentElement.AppendChild(xelmtax)
                    Next i
                Else
                    ' The empty case returns this fixed text rather than an empty Taxes document,
                    ' so callers must test for it before parsing the result as XML.
                    returnstr = "--No Category--"
                    Return returnstr
                End If
                ' For two rows the result reads like <Taxes><Tax TaxCode="..." .../><Tax
                ' .../></Taxes>, with no XML declaration.
                returnstr = xdoc.OuterXml
                Return returnstr
            Catch Exc As Exception
                Throw Exc
            End Try
        End Function
#End Region

End Class
