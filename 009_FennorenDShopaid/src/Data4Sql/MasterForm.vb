Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren.DShopaid.Data

Namespace Data4Sql

    ''' <summary>
    ''' SQL Server form of GenericMasterForm. An instance is bound to a connection and an optional
    ''' transaction. Its instance queries use MyBase.FormID and its shared lookups read the
    ''' MasterForms and MasterSettings tables. None of these queries use ActionCommand; each builds
    ''' and disposes its own SqlCommand.
    ''' </summary>
    <Serializable()> _
        Public Class MasterForm
            Inherits GenericMasterForm

            ''' <summary>
            ''' Creates an unloaded instance, with no query run. ActionCommand is replaced with a
            ''' SqlCommand so that what the base class does through it targets SQL Server.
            ''' </summary>
            Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
                MyBase.New(Connection, Transaction)
                MyBase.ActionCommand = New SqlCommand
            End Sub

            ''' <summary>
            ''' Loads one row at once. Condition is pasted unchanged after "WHERE", so it must be a
            ''' complete SQL predicate such as "FormID=5". The fourth base argument is fixed at
            ''' False here, while MasterSetting and MasterStatistic pass through their own
            ''' IsLockRequired value.
            ''' </summary>
            Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
                MyBase.New(Condition, Connection, Transaction, False)
                MyBase.ActionCommand = New SqlCommand
                Try
                    ' Nothing is passed because the override ignores its Reader parameter and
                    ' opens its own reader. A missing row raises MasterFormNotFoundException and
                    ' more than one row raises MasterFormOverflowException, so the constructor
                    ' never returns a half-chosen row.
                    SetFieldValuesToFieldMembers(Nothing)
                Catch ex As Fennoren.DShopaid.Data.MasterFormNotFoundException
                    Throw ex
                Catch ex As MasterFormOverflowException
                    Throw ex
                Catch ex As System.Exception
                    Throw ex
                End Try
            End Sub

            ''' <summary>
            ''' Runs its own query and requires exactly one matching row. The row is handed to the
            ''' base implementation, which copies the columns into the members. The connection must
            ''' already be open, because ExecuteReader does not open it.
            ''' </summary>
            Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
                Try
                    ' For example, with Condition "FormID=5" the query becomes "SELECT * FROM
                    ' <Table> WHERE FormID=5", where Table comes from the base class.
                    Dim query As String = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
                    Dim cmd As SqlCommand = New SqlCommand(query, MyBase.Connection)
                    ' The base transaction is attached because SqlClient rejects a command without
                    ' its transaction while the connection has a pending local transaction.
                    cmd.Transaction = MyBase.Transaction

                    Dim sqlReader As SqlDataReader = cmd.ExecuteReader
                    ' With zero rows, the reader is closed before throwing. Without MARS a
                    ' SqlConnection allows only one open reader, so leaving it open would break
                    ' the next command on this connection.
                    If sqlReader.HasRows = False Then
                        sqlReader.Close()
                        cmd.Dispose()
                        Throw New MasterFormNotFoundException(MyBase.Condition)
                    End If
                    ' Moves onto the first row before the base class reads its fields. Without
                    ' this call, every column access would fail.
                    sqlReader.Read()
                    ' If mapping fails, the reader and command are released and the original
                    ' exception is rethrown unchanged by the bare Throw.
                    Try
                        MyBase.SetFieldValuesToFieldMembers(sqlReader)
                    Catch
                        sqlReader.Close()
                        cmd.Dispose()
                        Throw
                    End Try
                    ' A second successful Read means the condition matched more than one row. For
                    ' example, "FormName='X'" matching two forms ends here. The members already
                    ' hold the first row's values when the overflow is thrown.
                    If sqlReader.Read Then
                        sqlReader.Close()
                        cmd.Dispose()
                        Throw New MasterFormOverflowException(MyBase.Condition)
                    End If
                    sqlReader.Close()
                    cmd.Dispose()
                Catch fex As MasterFormNotFoundException
                    Throw fex
                Catch fex As MasterFormOverflowException
                    Throw fex
                Catch ex As Exception
                    Throw ex
                End Try
            End Sub

            ''' <summary>
            ''' Shared lookup that returns FormID and FormName for every row of MasterForms, without
            ''' needing an instance. TempCon must really be a SqlConnection, or CType throws
            ''' InvalidCastException. No transaction is attached to this command.
            ''' </summary>
            Public Shared Function GetAllMasterForms(ByVal TempCon As IDbConnection) As DataTable
                Dim cmd As SqlCommand
                Dim da As SqlDataAdapter
                Try
                    cmd = New SqlCommand()
                    With cmd

                        .Connection = CType(TempCon, SqlConnection)
                        .CommandText = "SELECT FormID AS FormID, FormName AS FormName FROM MasterForms"
                        .CommandType = CommandType.Text
                        ' A CommandTimeout of 0 lets SqlCommand wait with no time limit. The same
                        ' setting is used by every query in this class.
                        .CommandTimeout = 0
                    End With

                    Dim tbl As New DataTable

                    da = New SqlDataAdapter(cmd)
                    ' Fill opens a closed connection and closes it again afterwards. If the
                    ' connection is already open, Fill leaves it open.
                    da.Fill(tbl)
                    Return tbl

                Catch ex As Exception
                    Throw ex
                Finally
                    ' The Finally block runs even after Return, so the command and adapter are
                    ' disposed once the table is filled.
                    cmd.Dispose()
                    da.Dispose()
                End Try
            End Function
            ''' <summary>
            ''' Returns only the forms that have at least one MasterSettings row with ModuleId=0.
            ''' The DISTINCT derived table yields each FormId once, so a form with four such
            ''' settings rows still gives a single result row.
            ''' </summary>
            Public Shared Function GetSpecificMasterForms(ByVal TempCon As IDbConnection) As DataTable
                Dim cmd As SqlCommand
                Dim da As SqlDataAdapter
                Try
                    cmd = New SqlCommand()
                    With cmd

                        .Connection = CType(TempCon, SqlConnection)
                        ' The derived table is aliased back to the name MasterSettings, so the ON
                        ' clause refers to that one-column subquery and not to the base table.
                        .CommandText = "SELECT MasterForms.FormID AS FormID, MasterForms.FormName AS FormName FROM MasterForms inner join (select Distinct(FormId) from MasterSettings where ModuleId=0)MasterSettings  on MasterSettings.FormId=MasterForms.Formid"
                        .CommandType = CommandType.Text
                        .CommandTimeout = 0
                    End With

					Dim tbl As New DataTable

                    da = New SqlDataAdapter(cmd)
                    da.Fill(tbl)
                    Return tbl

                Catch ex As Exception
                    Throw ex
                Finally
                    cmd.Dispose()
                    da.Dispose()
                End Try
            End Function
            ''' <summary>
            ''' Returns the forms that have any MasterSettings row in any module and whose IsExport
            ''' value is not zero.
            ''' </summary>
            Public Shared Function GetExportMasterForms(ByVal TempCon As IDbConnection) As DataTable
                Dim cmd As SqlCommand
                Dim da As SqlDataAdapter
                Try
                    cmd = New SqlCommand()
                    With cmd

                        .Connection = CType(TempCon, SqlConnection)
                        ' The derived table projects only FormId, so IsExport in the WHERE clause
                        ' can only resolve to a MasterForms column.
                        .CommandText = "SELECT MasterForms.FormID AS FormID, MasterForms.FormName AS FormName FROM MasterForms inner join (select Distinct(FormId) from MasterSettings)MasterSettings  on MasterSettings.FormId=MasterForms.Formid where IsExport<>0"
                        .CommandType = CommandType.Text
                        .CommandTimeout = 0
                    End With

                    Dim tbl As New DataTable

                    da = New SqlDataAdapter(cmd)
                    da.Fill(tbl)
                    Return tbl

                Catch ex As Exception
                    Throw ex
                Finally
                    cmd.Dispose()
                    da.Dispose()
                End Try
            End Function

            ''' <summary>
            ''' Builds the ModuleId=0 settings of this form as MasterSetting objects, in FieldOrder
            ''' order. It first reads the matching FieldID values and then loads each setting with
            ''' its own single-row query. A form with N such fields therefore costs N+1 round trips,
            ''' all on this instance's connection and transaction.
            ''' </summary>
            Public Function GetMasterSettingCollection() As MasterSettingCollection
                Try
                    Dim cmd As New SqlCommand
                    With cmd
                        .Connection = MyBase.Connection
                        .Transaction = MyBase.Transaction
                        .CommandText = "SELECT FieldID AS FieldID FROM MasterSettings WHERE FormID=" & MyBase.FormID & " and ModuleId=0  order by FieldOrder"
                        .CommandType = CommandType.Text
                        .CommandTimeout = 0
                    End With

                    Dim tbl As New DataTable
                    Dim da As New SqlDataAdapter(cmd)
                    ' The IDs are buffered into a DataTable instead of being read live. That
                    ' leaves no reader open on the connection when each MasterSetting constructor
                    ' runs its own reader.
                    da.Fill(tbl)

                    cmd.Dispose()
                    da.Dispose()

					Dim CCMasterSettings As New MasterSettingCollection

					Dim dr As DataRow
					For Each dr In tbl.Rows
						' For FormID 7 and a row with FieldID 12, the condition is "FormID=7 AND
						' FieldID=12". If that condition matches no row or several rows, the
						' constructor throws and the whole collection is abandoned.
						Dim MasterSetting As New MasterSetting("FormID=" & MyBase.FormID & " AND FieldID=" & dr("FieldID"), MyBase.Connection, MyBase.Transaction)
						CCMasterSettings.Add(MasterSetting)
					Next
					Return CCMasterSettings
				Catch ex As Exception
					Throw ex
				End Try
			End Function

			''' <summary>
			''' Returns every column of every MasterSettings row for this form, sorted by
			''' FieldOrder. Unlike GetMasterSettingCollection, it does not filter on ModuleId.
			''' </summary>
			Public Function GetMasterSettings() As DataTable
				Dim cmd As SqlCommand
				Dim da As SqlDataAdapter
				Try
					cmd = New SqlCommand()
                    With cmd
                        .Connection = MyBase.Connection
                        .Transaction = MyBase.Transaction
                        .CommandText = "SELECT * FROM MasterSettings WHERE FormID=" & MyBase.FormID & " order by Fieldorder asc"
                        .CommandType = CommandType.Text
                        .CommandTimeout = 0
                    End With

                    Dim tbl As New DataTable

                    da = New SqlDataAdapter(cmd)
                    da.Fill(tbl)
                    Return tbl

                Catch ex As Exception
                    Throw ex
                Finally
                    cmd.Dispose()
                    da.Dispose()
                End Try
            End Function


            ''' <summary>
            ''' Serialises this form's visible settings rows (isvisible=1), from any module and in
            ''' FieldOrder order, into an MSXML document. The root element is MasterXMLIsland, and
            ''' each row becomes one MasterField element. A column that is NULL is left out as an
            ''' attribute rather than written empty. Every named column must exist in
            ''' MasterSettings, or GetOrdinal throws IndexOutOfRangeException.
            ''' </summary>
            Public Function GetMasterSettingsXMLIsland() As String
                Try
                    Dim cmd As New SqlCommand
                    With cmd
                        .Connection = MyBase.Connection
                        .Transaction = MyBase.Transaction
                        .CommandText = "Select * from MasterSettings where FormId=" & MyBase.FormID & " and isvisible=1 order by FieldOrder "
                        .CommandType = CommandType.Text
                        .CommandTimeout = 0
                    End With

                    Dim rdr As SqlDataReader = cmd.ExecuteReader
                    Try
                    Dim xmlElement As MSXML2.IXMLDOMElement

                    ' With no rows, no document is built, and the method returns the sentinel text
                    ' set in the Else branch instead of an empty root.
                    If rdr.HasRows Then
                        Dim xdmMasters As New MSXML2.DOMDocument
                        ' Loading the empty root first gives documentElement something to append
                        ' each MasterField to.
                        xdmMasters.loadXML("<MasterXMLIsland></MasterXMLIsland>")
                        While rdr.Read
                            xmlElement = xdmMasters.createElement("MasterField")
                            ' Each attribute is guarded separately, so a row with only some
                            ' columns filled yields an element with only those attributes.
                            If Not rdr.IsDBNull(rdr.GetOrdinal("FieldCaption")) Then
                                xmlElement.setAttribute("FieldCaption", rdr.GetValue(rdr.GetOrdinal("FieldCaption")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("FieldName")) Then
                                xmlElement.setAttribute("FieldName", rdr.GetValue(rdr.GetOrdinal("FieldName")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("FieldType")) Then
                                xmlElement.setAttribute("FieldType", rdr.GetValue(rdr.GetOrdinal("FieldType")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("IsVisible")) Then
                                xmlElement.setAttribute("IsVisible", rdr.GetValue(rdr.GetOrdinal("IsVisible")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("IsMandatory")) Then
                                xmlElement.setAttribute("IsMandatory", rdr.GetValue(rdr.GetOrdinal("IsMandatory")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("DefaultValue")) Then
                                xmlElement.setAttribute("DefaultValue", rdr.GetValue(rdr.GetOrdinal("DefaultValue")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("PossibleValues")) Then
                                xmlElement.setAttribute("PossibleValues", rdr.GetValue(rdr.GetOrdinal("PossibleValues")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("ToolTip")) Then
                                xmlElement.setAttribute("ToolTip", rdr.GetValue(rdr.GetOrdinal("ToolTip")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("AsbMasterClass")) Then
                                xmlElement.setAttribute("AsbMasterClass", rdr.GetValue(rdr.GetOrdinal("AsbMasterClass")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("AsbInputField")) Then
                                xmlElement.setAttribute("AsbInputField", rdr.GetValue(rdr.GetOrdinal("AsbInputField")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("AsbInputType")) Then
                                xmlElement.setAttribute("AsbInputType", rdr.GetValue(rdr.GetOrdinal("AsbInputType")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("AsbOutputField")) Then
                                xmlElement.setAttribute("AsbOutputField", rdr.GetValue(rdr.GetOrdinal("AsbOutputField")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("CanModify")) Then
                                xmlElement.setAttribute("CanModify", rdr.GetValue(rdr.GetOrdinal("CanModify")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("Locked")) Then
                                xmlElement.setAttribute("Locked", rdr.GetValue(rdr.GetOrdinal("Locked")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("MaxLength")) Then
                                xmlElement.setAttribute("MaxLength", rdr.GetValue(rdr.GetOrdinal("MaxLength")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("MinLength")) Then
                                xmlElement.setAttribute("MinLength", rdr.GetValue(rdr.GetOrdinal("MinLength")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("DefaultCaption")) Then
                                xmlElement.setAttribute("DefaultCaption", rdr.GetValue(rdr.GetOrdinal("DefaultCaption")))
                            End If
                            ' The DBNull check looks up "Parametervalue" and the value is read
                            ' with "ParameterValue". GetOrdinal falls back to a case-insensitive
                            ' match, so both names reach the same column.
                            If Not rdr.IsDBNull(rdr.GetOrdinal("Parametervalue")) Then
                                xmlElement.setAttribute("ParameterValue", rdr.GetValue(rdr.GetOrdinal("ParameterValue")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("ModuleId")) Then
                                xmlElement.setAttribute("ModuleId", rdr.GetValue(rdr.GetOrdinal("ModuleId")))
                            End If

                            ' Elements are appended in reader order, so the XML keeps the ORDER BY
                            ' FieldOrder sequence.
                            xdmMasters.documentElement.appendChild(xmlElement)
                        End While

                        ' The xml property returns the whole document as a string, which becomes
                        ' the function result.
                        GetMasterSettingsXMLIsland = xdmMasters.xml
                        xdmMasters = Nothing
                    Else
                        ' Callers must compare against "-No Master Fields-", because an empty
                        ' result is not an XML document.
                        GetMasterSettingsXMLIsland = "-No Master Fields-"
                    End If

                    Finally
                        ' The reader is closed and the command disposed whether serialising
                        ' succeeds or throws. This frees the connection for its next reader.
                        rdr.Close()
                        cmd.Dispose()
                    End Try

                Catch ex As Exception
                    Throw ex

                End Try

            End Function

            ''' <summary>
            ''' Builds the same kind of XML as GetMasterSettingsXMLIsland, with the same root
            ''' element, element name and empty sentinel. It reads MasterAutolist for this form
            ''' instead, in FieldOrder order and with no visibility filter. NULL columns are left
            ''' out as attributes.
            ''' </summary>
            Public Function GetMasterAutolistXMLIsland() As String
                Try
                    Dim cmd As New SqlCommand
                    With cmd
                        .Connection = MyBase.Connection
                        .Transaction = MyBase.Transaction
                        .CommandText = "Select * from MasterAutolist where FormId=" & MyBase.FormID & "  order by FieldOrder "
                        .CommandType = CommandType.Text
                        .CommandTimeout = 0
                    End With

                    Dim rdr As SqlDataReader = cmd.ExecuteReader
                    Try
                    Dim xmlElement As MSXML2.IXMLDOMElement

                    ' A form with no MasterAutolist rows yields "-No Master Fields-" instead of an
                    ' XML string.
                    If rdr.HasRows Then
                        Dim xdmMasters As New MSXML2.DOMDocument
                        xdmMasters.loadXML("<MasterXMLIsland></MasterXMLIsland>")
                        While rdr.Read
                            xmlElement = xdmMasters.createElement("MasterField")
                            If Not rdr.IsDBNull(rdr.GetOrdinal("FormID")) Then
                                xmlElement.setAttribute("FormID", rdr.GetValue(rdr.GetOrdinal("FormID")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("FieldId")) Then
                                xmlElement.setAttribute("FieldId", rdr.GetValue(rdr.GetOrdinal("FieldId")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("FieldOrder")) Then
                                xmlElement.setAttribute("FieldOrder", rdr.GetValue(rdr.GetOrdinal("FieldOrder")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("FieldName")) Then
                                xmlElement.setAttribute("FieldName", rdr.GetValue(rdr.GetOrdinal("FieldName")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("DefaultFieldCaption")) Then
                                xmlElement.setAttribute("DefaultFieldCaption", rdr.GetValue(rdr.GetOrdinal("DefaultFieldCaption")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("FieldCaption")) Then
                                xmlElement.setAttribute("FieldCaption", rdr.GetValue(rdr.GetOrdinal("FieldCaption")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("DefaultVisibility")) Then
                                xmlElement.setAttribute("DefaultVisibility", rdr.GetValue(rdr.GetOrdinal("DefaultVisibility")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("Visible")) Then
                                xmlElement.setAttribute("Visible", rdr.GetValue(rdr.GetOrdinal("Visible")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("DefaultWidth")) Then
                                xmlElement.setAttribute("DefaultWidth", rdr.GetValue(rdr.GetOrdinal("DefaultWidth")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("Width")) Then
                                xmlElement.setAttribute("Width", rdr.GetValue(rdr.GetOrdinal("Width")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("DefaultSearchMode")) Then
                                xmlElement.setAttribute("DefaultSearchMode", rdr.GetValue(rdr.GetOrdinal("DefaultSearchMode")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("SearchMode")) Then
                                xmlElement.setAttribute("SearchMode", rdr.GetValue(rdr.GetOrdinal("SearchMode")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("IsHide")) Then
                                xmlElement.setAttribute("IsHide", rdr.GetValue(rdr.GetOrdinal("IsHide")))
                            End If

                            ' Each appended element keeps the FieldOrder sequence of the query.
                            xdmMasters.documentElement.appendChild(xmlElement)
                        End While

                        GetMasterAutolistXMLIsland = xdmMasters.xml
                        xdmMasters = Nothing
                    Else
                        GetMasterAutolistXMLIsland = "-No Master Fields-"
                    End If

                    Finally
                        rdr.Close()
                        cmd.Dispose()
                    End Try

                Catch ex As Exception
                    Throw ex

                End Try

            End Function


            ''' <summary>
            ''' DataTable counterpart of GetMasterAutolistXMLIsland. It returns every column of this
            ''' form's MasterAutoList rows, sorted by FieldOrder.
            ''' </summary>
            Public Function GetMasterAutoList() As DataTable
                Dim cmd As SqlCommand
                Dim da As SqlDataAdapter
                Try
                    cmd = New SqlCommand()
                    With cmd
                        .Connection = MyBase.Connection
                        .Transaction = MyBase.Transaction
                        .CommandText = "SELECT * FROM MasterAutoList WHERE FormID=" & MyBase.FormID & " order by Fieldorder asc"
                        .CommandType = CommandType.Text
                        .CommandTimeout = 0
                    End With

                    Dim tbl As New DataTable
                    da = New SqlDataAdapter(cmd)
                    da.Fill(tbl)
                    Return tbl

                Catch ex As Exception
                    Throw ex
                Finally
                    cmd.Dispose()
                    da.Dispose()
                End Try
            End Function

            ''' <summary>
            ''' Takes FormId as an argument instead of using MyBase.FormID, so it can describe any
            ''' form through this instance's connection. It writes the form's MasterStatistics rows,
            ''' ordered by FieldId, as MasterField elements under a MasterStatisticXML root. Only
            ''' five columns are included, and NULL ones are skipped.
            ''' </summary>
            Public Function GetMasterStatisticInfo(ByVal FormId As Integer) As String
                Try
                    Dim cmd As New SqlCommand
                    With cmd
                        .Connection = MyBase.Connection
                        .Transaction = MyBase.Transaction
                        .CommandText = "Select * from MasterStatistics where FormId=" & FormId & " order by FieldId "
                        .CommandType = CommandType.Text
                        .CommandTimeout = 0
                    End With

                    Dim rdr As SqlDataReader = cmd.ExecuteReader
                    Try
                    Dim xmlElement As MSXML2.IXMLDOMElement

                    ' An empty result returns the same "-No Master Fields-" sentinel as the other
                    ' XML builders.
                    If rdr.HasRows Then
                        Dim xdmMasters As New MSXML2.DOMDocument
                        xdmMasters.loadXML("<MasterStatisticXML></MasterStatisticXML>")
                        While rdr.Read
                            xmlElement = xdmMasters.createElement("MasterField")
                            If Not rdr.IsDBNull(rdr.GetOrdinal("FieldCaption")) Then
                                xmlElement.setAttribute("FieldCaption", rdr.GetValue(rdr.GetOrdinal("FieldCaption")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("FieldName")) Then
                                xmlElement.setAttribute("FieldName", rdr.GetValue(rdr.GetOrdinal("FieldName")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("FieldType")) Then
                                xmlElement.setAttribute("FieldType", rdr.GetValue(rdr.GetOrdinal("FieldType")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("Type")) Then
                                xmlElement.setAttribute("Type", rdr.GetValue(rdr.GetOrdinal("Type")))
                            End If
                            If Not rdr.IsDBNull(rdr.GetOrdinal("ModuleId")) Then
                                xmlElement.setAttribute("ModuleId", rdr.GetValue(rdr.GetOrdinal("ModuleId")))
                            End If

                            xdmMasters.documentElement.appendChild(xmlElement)
                        End While

                        GetMasterStatisticInfo = xdmMasters.xml
                        xdmMasters = Nothing
                    Else
                        GetMasterStatisticInfo = "-No Master Fields-"
                    End If

                    Finally
                        ' The Finally block releases the reader and command on both the success
                        ' and the error path.
                        rdr.Close()
                        cmd.Dispose()
                    End Try

                Catch ex As Exception
                    Throw ex

                End Try
            End Function

        End Class
End Namespace
