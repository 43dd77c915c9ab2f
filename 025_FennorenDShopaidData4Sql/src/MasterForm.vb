Imports System.Xml
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.DShopaid.DataVB

''' <summary>
''' Reads one row of the base class's table into the base class's field members, and offers queries
''' that return form lists, this form's settings, autolist, dashboard and statistics rows as
''' DataTables, as a collection of MasterSetting objects, or as XML strings built with MSXML. The
''' constructor that takes a condition runs the single-row SELECT at once, so that constructor fails
''' unless exactly one row matches. Instance methods run on the connection and transaction given to
''' the constructor, and most filter on the base class's FormID. The three shared list methods take
''' a connection of their own and run without a transaction. Each XML method makes an empty root
''' element, adds one child per row carrying an attribute for every non-null column, and returns the
''' text "-No Master Fields-" when the query finds no rows.
''' </summary>
<Serializable()>
Public Class MasterForm
    Inherits GenericMasterForm


    ''' <summary>
    ''' Builds an instance without touching the database. The only work done here is creating
    ''' ActionCommand as a blank SqlCommand, so no field members are loaded and no row-count check
    ''' happens.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand()
    End Sub

    ''' <summary>
    ''' Builds an instance and loads its row at once, so a successful return means the condition
    ''' matched exactly one row. Condition is raw SQL WHERE text, for example "FormID=5", and is
    ''' pasted into the query unchanged.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Condition, Connection, Transaction, False)
        ' ActionCommand is created before the row is read. It therefore exists even when the load
        ' below throws partway through.
        Me.ActionCommand = New SqlCommand()
        ' Every catch rethrows what it caught, so MasterFormNotFoundException,
        ' MasterFormOverflowException and any SQL error all reach the caller with their type
        ' unchanged.
        Try
            ' The override ignores its Reader argument and opens its own reader, so Nothing is the
            ' expected value here.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As Fennoren.DShopaid.MasterFormNotFoundException
            Throw ex
        Catch ex As Fennoren.DShopaid.MasterFormOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <exception cref="Fennoren.DShopaid.Exceptions.MasterFormNotFoundException">Throws MasterFormNotFoundException When no object is created with the given condition. </exception>
    ''' <exception cref="Fennoren.DShopaid.Exceptions.MasterFormOverflowException">Throws MasterFormOverflow Exception when more than one object is created with maintainig MasterFormCondition. </exception>
    ''' <exception cref="System.Exception">Any SQL excetion or write down here  </exception>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Runs "SELECT * FROM Table WHERE Condition" on the instance's connection and transaction,
        ' and hands the first row to the base class to copy into field members. It then demands
        ' that no second row exists. Zero rows raise MasterFormNotFoundException and two or more
        ' raise MasterFormOverflowException, both carrying the condition text.
        Dim SelectCommand As SqlCommand
        Dim SelectCommandText As String
        Dim Reader1 As SqlDataReader

        Try
            ' With IsLockRequired set, the UPDLOCK table hint makes SQL Server take update locks
            ' on the rows read. Those locks are held until the transaction ends, so other writers
            ' on those rows wait until this one commits or rolls back. Outside a transaction they
            ' last only for the statement.
            If Me.IsLockRequired Then
                ' Table and Condition are concatenated as they stand. For Table "MasterForms" and
                ' Condition "FormID=5" with locking, the text is "SELECT * FROM MasterForms WITH
                ' (UPDLOCK) WHERE FormID=5".
                SelectCommandText = "SELECT * FROM " + Me.Table + " WITH (UPDLOCK)" + " WHERE " + Me.Condition
            Else
                SelectCommandText = "SELECT * FROM " + Me.Table + " WHERE " + Me.Condition
            End If
            SelectCommand = New SqlCommand(SelectCommandText, CType(Me.Connection, SqlConnection))
            ' When the connection has a pending local transaction, ADO.NET requires the command to
            ' carry that same transaction. If Transaction is Nothing, the command runs outside any
            ' transaction.
            SelectCommand.Transaction = CType(Me.Transaction, SqlTransaction)
            Reader1 = SelectCommand.ExecuteReader()
            If Reader1.HasRows Then
                ' The first Read positions the reader on the first matching row, which the base
                ' class then consumes.
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                ' A second successful Read means the condition is not unique. For example,
                ' "FormName='Orders'" matching two rows lands here after the base class has
                ' already been handed the first row, so the caller gets the overflow exception
                ' instead of a silent pick.
                If Reader1.Read() Then
                    Reader1.Close()
                    SelectCommand.Dispose()
                    Throw New Fennoren.DShopaid.MasterFormOverflowException(Me.Condition)
                Else
                    Reader1.Close()
                    SelectCommand.Dispose()
                End If
            Else
                ' With no rows at all, the reader and command are released before the not-found
                ' exception is raised, so a failed lookup leaves no open reader on the connection.
                Reader1.Close()
                SelectCommand.Dispose()
                Throw New Fennoren.DShopaid.MasterFormNotFoundException(Me.Condition)
            End If

        Catch ex As Fennoren.DShopaid.MasterFormNotFoundException
            Throw ex
        Catch ex As Fennoren.DShopaid.MasterFormOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' This closes the reader on paths that left it open, such as an exception thrown by
            ' the base class while copying the row. An open reader would block later commands on
            ' the same connection.
            If Reader1 IsNot Nothing AndAlso Reader1.IsClosed = False Then
                Reader1.Close()
            End If

            ' The command may already have been disposed in the Try block. Dispose on an
            ' IDisposable may be called more than once.
            SelectCommand.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Returns FormID and FormName for every row of MasterForms, unfiltered and in no stated order.
    ''' The method is shared and takes any connection, with no transaction attached.
    ''' </summary>
    Public Overloads Shared Function GetAllMasterForms(ByVal TempCon As IDbConnection) As DataTable
        Dim GetAllMasterFormsCommand As SqlCommand
        Dim GetAllMasterFormsDataadapter As SqlDataAdapter
        Dim GetAllMasterFormsDatatable As DataTable

        Try
            GetAllMasterFormsCommand = New SqlCommand()
            With GetAllMasterFormsCommand
                .Connection = CType(TempCon, SqlConnection)
                .CommandText = "SELECT FormID AS FormID, FormName AS FormName" + " FROM MasterForms"
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 lets the query run with no time limit. The same setting is
                ' used by every command in this class except the one that loads the single row.
                .CommandTimeout = 0
            End With
            GetAllMasterFormsDatatable = New DataTable()
            GetAllMasterFormsDataadapter = New SqlDataAdapter(GetAllMasterFormsCommand)
            ' Fill opens a closed connection for the query and closes it again afterwards, but it
            ' leaves an already open connection open. Callers may therefore pass either state.
            GetAllMasterFormsDataadapter.Fill(GetAllMasterFormsDatatable)
            Return GetAllMasterFormsDatatable
        Catch ex As Exception
            Throw ex
        Finally
            GetAllMasterFormsCommand.Dispose()
            GetAllMasterFormsDataadapter.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Returns only the forms that have at least one MasterSettings row with ModuleId 0. The
    ''' DISTINCT subquery yields each such FormId once, so a form with five module-0 settings still
    ''' gives one row.
    ''' </summary>
    Public Overloads Shared Function GetSpecificMasterForms(ByVal TempCon As IDbConnection) As DataTable
        Dim GetAllMasterFormsCommand As SqlCommand
        Dim GetAllMasterFormsDataadapter As SqlDataAdapter
        Dim GetAllMasterFormsDatatable As DataTable

        Try
            GetAllMasterFormsCommand = New SqlCommand()
            With GetAllMasterFormsCommand
                .Connection = CType(TempCon, SqlConnection)
                ' The derived table is aliased MasterSettings, so the ON clause refers to the
                ' distinct FormId list, not to the underlying table.
                .CommandText = "SELECT MasterForms.FormID AS FormID, MasterForms.FormName AS FormName FROM MasterForms inner join (select Distinct(FormId) from MasterSettings where ModuleId=0)MasterSettings  on MasterSettings.FormId=MasterForms.Formid"

                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            GetAllMasterFormsDatatable = New DataTable()
            GetAllMasterFormsDataadapter = New SqlDataAdapter(GetAllMasterFormsCommand)
            GetAllMasterFormsDataadapter.Fill(GetAllMasterFormsDatatable)
            Return GetAllMasterFormsDatatable
        Catch ex As Exception
            Throw ex
        Finally
            GetAllMasterFormsCommand.Dispose()
            GetAllMasterFormsDataadapter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns forms that have settings rows in any module and whose IsExport value is non-zero.
    ''' The derived table exposes only FormId, so IsExport must resolve to a MasterForms column.
    ''' </summary>
    Public Overloads Shared Function GetExportMasterForms(ByVal TempCon As IDbConnection) As DataTable
        Dim GetAllMasterFormsCommand As SqlCommand
        Dim GetAllMasterFormsDataadapter As SqlDataAdapter
        Dim GetAllMasterFormsDatatable As DataTable

        Try
            GetAllMasterFormsCommand = New SqlCommand()
            With GetAllMasterFormsCommand
                .Connection = CType(TempCon, SqlConnection)
                ' IsExport<>0 drops rows where IsExport is 0, and also rows where it is NULL,
                ' because comparing NULL yields unknown and the WHERE clause filters it out.
                .CommandText = "SELECT MasterForms.FormID AS FormID, MasterForms.FormName AS FormName FROM MasterForms inner join (select Distinct(FormId) from MasterSettings)MasterSettings  on MasterSettings.FormId=MasterForms.Formid where IsExport<>0"

                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            GetAllMasterFormsDatatable = New DataTable()
            GetAllMasterFormsDataadapter = New SqlDataAdapter(GetAllMasterFormsCommand)
            GetAllMasterFormsDataadapter.Fill(GetAllMasterFormsDatatable)
            Return GetAllMasterFormsDatatable
        Catch ex As Exception
            Throw ex
        Finally
            GetAllMasterFormsCommand.Dispose()
            GetAllMasterFormsDataadapter.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Builds the form's module-0 settings as MasterSetting objects in two steps. First it fetches
    ''' the matching FieldIDs ordered by FieldOrder. Then it constructs one MasterSetting per
    ''' FieldID on the same connection and transaction, so the collection follows FieldOrder.
    ''' </summary>
    Public Function GetMasterSettingCollection() As Fennoren.DSHopaid.Data4Sql.MasterSettingCollection
        Dim GetFieldIDCommand As SqlCommand
        Dim GetFieldIDDatatable As DataTable
        Dim GetFieldIDDataadapter As SqlDataAdapter
        Dim CollectionDatarow As DataRow
        Dim MasterSettingInstance As DSHopaid.Data4Sql.MasterSetting
        Dim MasterSettingCollectionInstance As DSHopaid.Data4Sql.MasterSettingCollection

        Try
            GetFieldIDCommand = New SqlCommand()
            With GetFieldIDCommand
                .Connection = CType(Me.Connection, SqlConnection)
                .Transaction = CType(Me.Transaction, SqlTransaction)
                ' Only ModuleId 0 rows are included. This matches the filter in
                ' GetSpecificMasterForms but differs from GetMasterSettings, which returns every
                ' module.
                .CommandText = "SELECT FieldID AS FieldID FROM MasterSettings WHERE FormID=" + CStr(Me.FormID) + " and ModuleId=0 " + " order by FieldOrder"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            GetFieldIDDatatable = New DataTable()
            GetFieldIDDataadapter = New SqlDataAdapter(GetFieldIDCommand)
            GetFieldIDDataadapter.Fill(GetFieldIDDatatable)
            ' The command and adapter are released before the loop. This frees the connection for
            ' the MasterSetting constructors, which are passed the same connection and
            ' transaction.
            GetFieldIDCommand.Dispose()
            GetFieldIDDataadapter.Dispose()
            MasterSettingCollectionInstance = New DSHopaid.Data4Sql.MasterSettingCollection()
            For Each CollectionDatarow In GetFieldIDDatatable.Rows
                ' Each setting is located by a condition string. For FormID 4 and a row whose
                ' FieldID is 12, the text is "FormID=4 AND FieldID=12". The row value is an
                ' Object, and the & operator turns it into text.
                MasterSettingInstance = New DSHopaid.Data4Sql.MasterSetting(CStr("FormID=" + CStr(Me.FormID) + " AND FieldID=" & CollectionDatarow.Item("FieldID")), Me.Connection, Me.Transaction, False)
                MasterSettingCollectionInstance.Add(MasterSettingInstance)
            Next 'CollectionDatarow
            Return MasterSettingCollectionInstance
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns every MasterSettings column for this form across all modules, sorted by ascending
    ''' FieldOrder, as a DataTable detached from the reader.
    ''' </summary>
    Public Function GetMasterSettings() As DataTable
        Dim GetMasterSettingsCommand As SqlCommand
        Dim GetMasterSettingsDataadapter As SqlDataAdapter
        Dim GetMasterSettingsDatatable As DataTable

        Try
            GetMasterSettingsCommand = New SqlCommand()
            With GetMasterSettingsCommand
                .Connection = CType(Me.Connection, SqlConnection)
                .Transaction = CType(Me.Transaction, SqlTransaction)
                ' FormID here is the base class member, so the result always belongs to the form
                ' this instance loaded.
                .CommandText = "SELECT * FROM MasterSettings" + " WHERE FormID=" + CStr(FormID) + " order by Fieldorder asc"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            GetMasterSettingsDatatable = New DataTable()
            GetMasterSettingsDataadapter = New SqlDataAdapter(GetMasterSettingsCommand)
            GetMasterSettingsDataadapter.Fill(GetMasterSettingsDatatable)
            Return GetMasterSettingsDatatable
        Catch ex As Exception
            Throw ex
        Finally
            GetMasterSettingsCommand.Dispose()
            GetMasterSettingsDataadapter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Serializes this form's visible settings, across all modules, into an XML string. The result
    ''' has a MasterXMLIsland root and one MasterField element per row in FieldOrder.
    ''' </summary>
    Public Function GetMasterSettingsXMLIsland() As String
        Dim GetXMLCommand As SqlCommand
        Dim GetDataReader As SqlDataReader
        Dim MasterFieldElement As MSXML2.IXMLDOMElement
        Dim XMLDocument As MSXML2.DOMDocument
        Dim XMLIsland As String
        Try
            GetXMLCommand = New SqlCommand()
            With GetXMLCommand
                .Connection = CType(Me.Connection, SqlConnection)
                .Transaction = CType(Me.Transaction, SqlTransaction)
                ' Only rows with isvisible=1 are included. Hidden fields never appear in this XML,
                ' though GetMasterSettings still returns them.
                .CommandText = "Select * from MasterSettings" & " where FormId=" & FormID & " and isvisible=1" & " order by FieldOrder "
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            GetDataReader = GetXMLCommand.ExecuteReader()
            ' HasRows is checked before any XML is built. With an empty result, the marker string
            ' is returned instead of an empty root element.
            If (GetDataReader.HasRows) Then
                XMLDocument = New MSXML2.DOMDocument()
                ' loadXML seeds the document with an empty root, so documentElement exists for
                ' every appendChild below.
                XMLDocument.loadXML("<" & "MasterXMLIsland" & ">" & "</" & "MasterXMLIsland" & ">")
                While (GetDataReader.Read())
                    MasterFieldElement = XMLDocument.createElement("MasterField")
                    ' Each column gets an attribute only when it is not NULL. A consumer must
                    ' therefore treat a missing attribute as NULL, not as an empty string.
                    ' GetOrdinal throws IndexOutOfRangeException if the table lacks a named
                    ' column.
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("FieldCaption")))) Then
                        MasterFieldElement.setAttribute("FieldCaption", GetDataReader.GetValue(GetDataReader.GetOrdinal("FieldCaption")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("FieldName")))) Then
                        MasterFieldElement.setAttribute("FieldName", GetDataReader.GetValue(GetDataReader.GetOrdinal("FieldName")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("FieldType")))) Then
                        MasterFieldElement.setAttribute("FieldType", GetDataReader.GetValue(GetDataReader.GetOrdinal("FieldType")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("IsVisible")))) Then
                        ' The value is passed to setAttribute as an Object and converted to
                        ' attribute text by MSXML. Bit and numeric columns therefore arrive as
                        ' their string forms.
                        MasterFieldElement.setAttribute("IsVisible", GetDataReader.GetValue(GetDataReader.GetOrdinal("IsVisible")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("IsMandatory")))) Then
                        MasterFieldElement.setAttribute("IsMandatory", GetDataReader.GetValue(GetDataReader.GetOrdinal("IsMandatory")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("DefaultValue")))) Then
                        MasterFieldElement.setAttribute("DefaultValue", GetDataReader.GetValue(GetDataReader.GetOrdinal("DefaultValue")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("PossibleValues")))) Then
                        MasterFieldElement.setAttribute("PossibleValues", GetDataReader.GetValue(GetDataReader.GetOrdinal("PossibleValues")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("ToolTip")))) Then
                        MasterFieldElement.setAttribute("ToolTip", GetDataReader.GetValue(GetDataReader.GetOrdinal("ToolTip")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("AsbMasterClass")))) Then
                        MasterFieldElement.setAttribute("AsbMasterClass", GetDataReader.GetValue(GetDataReader.GetOrdinal("AsbMasterClass")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("AsbInputField")))) Then
                        MasterFieldElement.setAttribute("AsbInputField", GetDataReader.GetValue(GetDataReader.GetOrdinal("AsbInputField")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("AsbInputType")))) Then
                        MasterFieldElement.setAttribute("AsbInputType", GetDataReader.GetValue(GetDataReader.GetOrdinal("AsbInputType")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("AsbOutputField")))) Then
                        MasterFieldElement.setAttribute("AsbOutputField", GetDataReader.GetValue(GetDataReader.GetOrdinal("AsbOutputField")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("CanModify")))) Then
                        MasterFieldElement.setAttribute("CanModify", GetDataReader.GetValue(GetDataReader.GetOrdinal("CanModify")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("Locked")))) Then
                        MasterFieldElement.setAttribute("Locked", GetDataReader.GetValue(GetDataReader.GetOrdinal("Locked")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("MaxLength")))) Then
                        MasterFieldElement.setAttribute("MaxLength", GetDataReader.GetValue(GetDataReader.GetOrdinal("MaxLength")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("MinLength")))) Then
                        MasterFieldElement.setAttribute("MinLength", GetDataReader.GetValue(GetDataReader.GetOrdinal("MinLength")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("DefaultCaption")))) Then
                        MasterFieldElement.setAttribute("DefaultCaption", GetDataReader.GetValue(GetDataReader.GetOrdinal("DefaultCaption")))
                    End If
                    ' The NULL check uses "Parametervalue" and the read uses "ParameterValue".
                    ' Both resolve to one column because GetOrdinal falls back to a
                    ' case-insensitive match when no exact one exists. The attribute is always
                    ' written as ParameterValue.
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("Parametervalue")))) Then
                        MasterFieldElement.setAttribute("ParameterValue", GetDataReader.GetValue(GetDataReader.GetOrdinal("ParameterValue")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("ModuleId")))) Then
                        MasterFieldElement.setAttribute("ModuleId", GetDataReader.GetValue(GetDataReader.GetOrdinal("ModuleId")))
                    End If
                    ' Elements are appended in reader order, so the XML follows the FieldOrder
                    ' sort of the query.
                    XMLDocument.documentElement.appendChild(MasterFieldElement)
                End While
                ' xml returns the whole document serialized as text, root included, and that
                ' string is what the caller receives.
                XMLIsland = XMLDocument.xml
                XMLDocument = Nothing
            Else
                ' The marker is the literal "-No Master Fields-". Callers must compare against
                ' this text to tell "no fields" from real XML, because parsing it as XML fails.
                XMLIsland = "-" & "No Master Fields" & "-"
            End If
            ' The reader is closed before the command is disposed on the normal path. The Finally
            ' block then does nothing further for the reader.
            GetDataReader.Close()
            GetXMLCommand.Dispose()
        Catch ex As Exception
            Throw ex
        Finally
            ' These checks run only on the exception path, releasing whatever the Try block had
            ' not reached.
            If GetDataReader IsNot Nothing AndAlso GetDataReader.IsClosed = False Then GetDataReader.Close()
            If GetXMLCommand IsNot Nothing Then GetXMLCommand.Dispose()
        End Try
        ' XMLIsland is assigned on both branches of the HasRows test, so it holds either the XML
        ' or the marker whenever the Try block completes.
        Return XMLIsland
    End Function

    ''' <summary>
    ''' Serializes every row of DashBoardTransactions into XML, with a DashBoardXMLIsland root and
    ''' DashBoardField children. Unlike the other instance methods, it does not filter on FormID.
    ''' </summary>
    Public Function GetDashBoardXMLIsland() As String
        Dim GetXMLCommand As SqlCommand
        Dim GetDataReader As SqlDataReader
        Dim MasterFieldElement As MSXML2.IXMLDOMElement
        Dim XMLDocument As MSXML2.DOMDocument
        Dim XMLIsland As String
        Try
            GetXMLCommand = New SqlCommand()
            With GetXMLCommand
                .Connection = CType(Me.Connection, SqlConnection)
                .Transaction = CType(Me.Transaction, SqlTransaction)
                ' The query has no WHERE or ORDER BY, so every row is returned and SQL Server does
                ' not promise any element order.
                .CommandText = "Select * from DashBoardTransactions"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            GetDataReader = GetXMLCommand.ExecuteReader()
            If (GetDataReader.HasRows) Then
                XMLDocument = New MSXML2.DOMDocument()
                XMLDocument.loadXML("<" & "DashBoardXMLIsland" & ">" & "</" & "DashBoardXMLIsland" & ">")
                While (GetDataReader.Read())
                    MasterFieldElement = XMLDocument.createElement("DashBoardField")
                    ' Every column is copied only when it is not NULL, in the same way as the
                    ' settings XML. A missing attribute therefore stands for NULL.
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("RoleID")))) Then
                        MasterFieldElement.setAttribute("RoleID", GetDataReader.GetValue(GetDataReader.GetOrdinal("RoleID")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("DB_GroupId")))) Then
                        MasterFieldElement.setAttribute("DB_GroupId", GetDataReader.GetValue(GetDataReader.GetOrdinal("DB_GroupId")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("DB_Id")))) Then
                        MasterFieldElement.setAttribute("DB_Id", GetDataReader.GetValue(GetDataReader.GetOrdinal("DB_Id")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("DB_Name")))) Then
                        MasterFieldElement.setAttribute("DB_Name", GetDataReader.GetValue(GetDataReader.GetOrdinal("DB_Name")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("SelectMode")))) Then
                        MasterFieldElement.setAttribute("SelectMode", GetDataReader.GetValue(GetDataReader.GetOrdinal("SelectMode")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("Chart_Height")))) Then
                        MasterFieldElement.setAttribute("Chart_Height", GetDataReader.GetValue(GetDataReader.GetOrdinal("Chart_Height")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("Chart_Width")))) Then
                        MasterFieldElement.setAttribute("Chart_Width", GetDataReader.GetValue(GetDataReader.GetOrdinal("Chart_Width")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("Chart_left")))) Then
                        MasterFieldElement.setAttribute("Chart_left", GetDataReader.GetValue(GetDataReader.GetOrdinal("Chart_left")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("Chart_Top")))) Then
                        MasterFieldElement.setAttribute("Chart_Top", GetDataReader.GetValue(GetDataReader.GetOrdinal("Chart_Top")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("Chart_Image")))) Then
                        MasterFieldElement.setAttribute("Chart_Image", GetDataReader.GetValue(GetDataReader.GetOrdinal("Chart_Image")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("Chart_Title")))) Then
                        MasterFieldElement.setAttribute("Chart_Title", GetDataReader.GetValue(GetDataReader.GetOrdinal("Chart_Title")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("DB_ParameterValue")))) Then
                        MasterFieldElement.setAttribute("DB_ParameterValue", GetDataReader.GetValue(GetDataReader.GetOrdinal("DB_ParameterValue")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("Order_ID")))) Then
                        MasterFieldElement.setAttribute("Order_ID", GetDataReader.GetValue(GetDataReader.GetOrdinal("Order_ID")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("XAxisFields")))) Then
                        MasterFieldElement.setAttribute("XAxisFields", GetDataReader.GetValue(GetDataReader.GetOrdinal("XAxisFields")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("YAxisFields")))) Then
                        MasterFieldElement.setAttribute("YAxisFields", GetDataReader.GetValue(GetDataReader.GetOrdinal("YAxisFields")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("UserXAxisSetting")))) Then
                        MasterFieldElement.setAttribute("UserXAxisSetting", GetDataReader.GetValue(GetDataReader.GetOrdinal("UserXAxisSetting")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("UserYAxisSetting")))) Then
                        MasterFieldElement.setAttribute("UserYAxisSetting", GetDataReader.GetValue(GetDataReader.GetOrdinal("UserYAxisSetting")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("ToSearch")))) Then
                        MasterFieldElement.setAttribute("ToSearch", GetDataReader.GetValue(GetDataReader.GetOrdinal("ToSearch")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("ChartType")))) Then
                        MasterFieldElement.setAttribute("ChartType", GetDataReader.GetValue(GetDataReader.GetOrdinal("ChartType")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("Color")))) Then
                        MasterFieldElement.setAttribute("Color", GetDataReader.GetValue(GetDataReader.GetOrdinal("Color")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("ShowValue")))) Then
                        MasterFieldElement.setAttribute("ShowValue", GetDataReader.GetValue(GetDataReader.GetOrdinal("ShowValue")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("DayMode")))) Then
                        MasterFieldElement.setAttribute("DayMode", GetDataReader.GetValue(GetDataReader.GetOrdinal("DayMode")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("DayModeValue")))) Then
                        MasterFieldElement.setAttribute("DayModeValue", GetDataReader.GetValue(GetDataReader.GetOrdinal("DayModeValue")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("Font")))) Then
                        MasterFieldElement.setAttribute("Font", GetDataReader.GetValue(GetDataReader.GetOrdinal("Font")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("BackColor")))) Then
                        MasterFieldElement.setAttribute("BackColor", GetDataReader.GetValue(GetDataReader.GetOrdinal("BackColor")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("DateFormat")))) Then
                        MasterFieldElement.setAttribute("DateFormat", GetDataReader.GetValue(GetDataReader.GetOrdinal("DateFormat")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("ChartPosition")))) Then
                        MasterFieldElement.setAttribute("ChartPosition", GetDataReader.GetValue(GetDataReader.GetOrdinal("ChartPosition")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("Chart3D")))) Then
                        MasterFieldElement.setAttribute("Chart3D", GetDataReader.GetValue(GetDataReader.GetOrdinal("Chart3D")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("TitleFont")))) Then
                        MasterFieldElement.setAttribute("TitleFont", GetDataReader.GetValue(GetDataReader.GetOrdinal("TitleFont")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("TitleColor")))) Then
                        MasterFieldElement.setAttribute("TitleColor", GetDataReader.GetValue(GetDataReader.GetOrdinal("TitleColor")))
                    End If
                    ' CreationDate and ModifiedDate reach setAttribute as DateTime objects, so
                    ' their text form comes from that conversion rather than from a format chosen
                    ' here.
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("CreationDate")))) Then
                        MasterFieldElement.setAttribute("CreationDate", GetDataReader.GetValue(GetDataReader.GetOrdinal("CreationDate")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("ModifiedDate")))) Then
                        MasterFieldElement.setAttribute("ModifiedDate", GetDataReader.GetValue(GetDataReader.GetOrdinal("ModifiedDate")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("CreatedbyUser")))) Then
                        MasterFieldElement.setAttribute("CreatedbyUser", GetDataReader.GetValue(GetDataReader.GetOrdinal("CreatedbyUser")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("ModifiedbyUser")))) Then
                        MasterFieldElement.setAttribute("ModifiedbyUser", GetDataReader.GetValue(GetDataReader.GetOrdinal("ModifiedbyUser")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("DBType")))) Then
                        MasterFieldElement.setAttribute("DBType", GetDataReader.GetValue(GetDataReader.GetOrdinal("DBType")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("ReportFormat")))) Then
                        MasterFieldElement.setAttribute("ReportFormat", GetDataReader.GetValue(GetDataReader.GetOrdinal("ReportFormat")))
                    End If
                    XMLDocument.documentElement.appendChild(MasterFieldElement)
                End While
                XMLIsland = XMLDocument.xml
                XMLDocument = Nothing
            Else
                ' The empty-result marker is the same "-No Master Fields-" text the master-field
                ' methods use, so callers check for it in the same way.
                XMLIsland = "-" & "No Master Fields" & "-"
            End If
            GetDataReader.Close()
            GetXMLCommand.Dispose()
        Catch ex As Exception
            Throw ex
        Finally
            If GetDataReader IsNot Nothing AndAlso GetDataReader.IsClosed = False Then GetDataReader.Close()
            If GetXMLCommand IsNot Nothing Then GetXMLCommand.Dispose()
        End Try
        Return XMLIsland
    End Function

    ''' <summary>
    ''' Serializes this form's MasterAutolist rows into XML ordered by FieldOrder. The root and
    ''' element names are the same as in the settings XML, so only the attribute set tells the two
    ''' documents apart.
    ''' </summary>
    Public Function GetMasterAutolistXMLIsland() As String
        Dim GetXMLCommand As SqlCommand
        Dim GetDataReader As SqlDataReader
        Dim MasterFieldElement As MSXML2.IXMLDOMElement
        Dim XMLDocument As MSXML2.DOMDocument
        Dim XMLIsland As String
        Try
            GetXMLCommand = New SqlCommand()
            With GetXMLCommand
                .Connection = CType(Me.Connection, SqlConnection)
                .Transaction = CType(Me.Transaction, SqlTransaction)
                ' No visibility filter is applied. Rows are included whether Visible or IsHide is
                ' set, and the consumer decides what to show.
                .CommandText = "Select * from MasterAutolist where FormId=" & FormID & "  order by FieldOrder "
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            GetDataReader = GetXMLCommand.ExecuteReader()
            If (GetDataReader.HasRows) Then
                XMLDocument = New MSXML2.DOMDocument()
                XMLDocument.loadXML("<" & "MasterXMLIsland" & ">" & "</" & "MasterXMLIsland" & ">")
                While (GetDataReader.Read())
                    MasterFieldElement = XMLDocument.createElement("MasterField")
                    ' Each Default column (caption, visibility, width, search mode) is written
                    ' next to its current counterpart, so the consumer can compare the configured
                    ' value with the default.
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("FormID")))) Then
                        MasterFieldElement.setAttribute("FormID", GetDataReader.GetValue(GetDataReader.GetOrdinal("FormID")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("FieldId")))) Then
                        MasterFieldElement.setAttribute("FieldId", GetDataReader.GetValue(GetDataReader.GetOrdinal("FieldId")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("FieldOrder")))) Then
                        MasterFieldElement.setAttribute("FieldOrder", GetDataReader.GetValue(GetDataReader.GetOrdinal("FieldOrder")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("FieldName")))) Then
                        MasterFieldElement.setAttribute("FieldName", GetDataReader.GetValue(GetDataReader.GetOrdinal("FieldName")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("DefaultFieldCaption")))) Then
                        MasterFieldElement.setAttribute("DefaultFieldCaption", GetDataReader.GetValue(GetDataReader.GetOrdinal("DefaultFieldCaption")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("FieldCaption")))) Then
                        MasterFieldElement.setAttribute("FieldCaption", GetDataReader.GetValue(GetDataReader.GetOrdinal("FieldCaption")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("DefaultVisibility")))) Then
                        MasterFieldElement.setAttribute("DefaultVisibility", GetDataReader.GetValue(GetDataReader.GetOrdinal("DefaultVisibility")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("Visible")))) Then
                        MasterFieldElement.setAttribute("Visible", GetDataReader.GetValue(GetDataReader.GetOrdinal("Visible")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("DefaultWidth")))) Then
                        MasterFieldElement.setAttribute("DefaultWidth", GetDataReader.GetValue(GetDataReader.GetOrdinal("DefaultWidth")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("Width")))) Then
                        MasterFieldElement.setAttribute("Width", GetDataReader.GetValue(GetDataReader.GetOrdinal("Width")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("DefaultSearchMode")))) Then
                        MasterFieldElement.setAttribute("DefaultSearchMode", GetDataReader.GetValue(GetDataReader.GetOrdinal("DefaultSearchMode")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("SearchMode")))) Then
                        MasterFieldElement.setAttribute("SearchMode", GetDataReader.GetValue(GetDataReader.GetOrdinal("SearchMode")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("IsHide")))) Then
                        MasterFieldElement.setAttribute("IsHide", GetDataReader.GetValue(GetDataReader.GetOrdinal("IsHide")))
                    End If

                    ' Elements are appended in FieldOrder from the query, one per autolist row.
                    XMLDocument.documentElement.appendChild(MasterFieldElement)
                End While
                XMLIsland = XMLDocument.xml
                XMLDocument = Nothing
            Else
                ' The empty case returns the same "-No Master Fields-" marker as the settings XML.
                XMLIsland = "-" & "No Master Fields" & "-"
            End If
            GetDataReader.Close()
            GetXMLCommand.Dispose()
        Catch ex As Exception
            Throw ex
        Finally
            If GetDataReader IsNot Nothing AndAlso GetDataReader.IsClosed = False Then GetDataReader.Close()
            If GetXMLCommand IsNot Nothing Then GetXMLCommand.Dispose()
        End Try
        Return XMLIsland
    End Function
    ''' <summary>
    ''' Returns the same MasterAutoList rows as GetMasterAutolistXMLIsland, with every column and
    ''' unfiltered by visibility, but as a DataTable sorted by ascending FieldOrder.
    ''' </summary>
    Public Function GetMasterAutoList() As DataTable
        Dim GetMasterSettingsCommand As SqlCommand
        Dim GetMasterSettingsDataadapter As SqlDataAdapter
        Dim GetMasterSettingsDatatable As DataTable

        Try
            GetMasterSettingsCommand = New SqlCommand()
            With GetMasterSettingsCommand
                .Connection = CType(Me.Connection, SqlConnection)
                .Transaction = CType(Me.Transaction, SqlTransaction)
                .CommandText = "SELECT * FROM MasterAutoList" + " WHERE FormID=" + CStr(FormID) + " order by Fieldorder asc"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            GetMasterSettingsDatatable = New DataTable()
            GetMasterSettingsDataadapter = New SqlDataAdapter(GetMasterSettingsCommand)
            GetMasterSettingsDataadapter.Fill(GetMasterSettingsDatatable)
            Return GetMasterSettingsDatatable
        Catch ex As Exception
            Throw ex
        Finally
            GetMasterSettingsCommand.Dispose()
            GetMasterSettingsDataadapter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Serializes MasterStatistics rows for the form id passed in, ordered by FieldId. The root is
    ''' MasterStatisticXML and each row becomes a MasterField child with up to five attributes.
    ''' </summary>
    Public Function GetMasterStatisticInfo(ByVal FormId As Integer) As String
        Dim GetXMLCommand As SqlCommand
        Dim GetDataReader As SqlDataReader
        Dim MasterFieldElement As MSXML2.IXMLDOMElement
        Dim XMLDocument As MSXML2.DOMDocument
        Dim XMLIsland As String
        Try
            GetXMLCommand = New SqlCommand()
            With GetXMLCommand
                .Connection = CType(Me.Connection, SqlConnection)
                .Transaction = CType(Me.Transaction, SqlTransaction)
                ' VB names ignore case, so FormId here is the parameter, which hides the FormID
                ' member. The query uses the caller's id, not the form this instance loaded.
                .CommandText = "Select * from MasterStatistics where FormId=" & FormId & " order by FieldId "
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            GetDataReader = GetXMLCommand.ExecuteReader()
            If (GetDataReader.HasRows) Then
                XMLDocument = New MSXML2.DOMDocument()
                XMLDocument.loadXML("<" & "MasterStatisticXML" & ">" & "</" & "MasterStatisticXML" & ">")
                While (GetDataReader.Read())
                    MasterFieldElement = XMLDocument.createElement("MasterField")
                    ' As in the other XML builders, a column that is NULL is left out of its
                    ' element instead of being written as an empty attribute.
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("FieldCaption")))) Then
                        MasterFieldElement.setAttribute("FieldCaption", GetDataReader.GetValue(GetDataReader.GetOrdinal("FieldCaption")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("FieldName")))) Then
                        MasterFieldElement.setAttribute("FieldName", GetDataReader.GetValue(GetDataReader.GetOrdinal("FieldName")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("FieldType")))) Then
                        MasterFieldElement.setAttribute("FieldType", GetDataReader.GetValue(GetDataReader.GetOrdinal("FieldType")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("Type")))) Then
                        MasterFieldElement.setAttribute("Type", GetDataReader.GetValue(GetDataReader.GetOrdinal("Type")))
                    End If
                    If (Not (GetDataReader.IsDBNull(GetDataReader.GetOrdinal("ModuleId")))) Then
                        MasterFieldElement.setAttribute("ModuleId", GetDataReader.GetValue(GetDataReader.GetOrdinal("ModuleId")))
                    End If
                    XMLDocument.documentElement.appendChild(MasterFieldElement)
                End While
                XMLIsland = XMLDocument.xml
                XMLDocument = Nothing
            Else
                ' With no statistics rows for the given id, the "-No Master Fields-" marker is
                ' returned instead of XML.
                XMLIsland = "-" & "No Master Fields" & "-"
            End If
            GetDataReader.Close()
            GetXMLCommand.Dispose()
        Catch ex As Exception
            Throw ex
        Finally
            If GetDataReader IsNot Nothing AndAlso GetDataReader.IsClosed = False Then GetDataReader.Close()
            If GetXMLCommand IsNot Nothing Then GetXMLCommand.Dispose()
        End Try
        Return XMLIsland
    End Function
End Class
