Imports Fennoren.DShopaid.Data
Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren.UI.DBConnector
Imports System.Data.SqlClient
Imports System.Data
Imports MSXML2
''' <summary>
''' SQL Server implementation of the option group record built on GenericOptionGroup: the condition
''' constructor loads exactly one row by a caller-supplied WHERE condition, shared helpers list
''' option groups and find the highest group id, and two instance functions serialise
''' OptionParameter rows into an XML string rooted at OptionXMLIsland.
''' </summary>
<Serializable()> _
Public Class OptionGroup
    Inherits GenericOptionGroup

#Region "Constructors"

    ''' <summary>
    ''' Creates an empty object of this class that works with the supplied Sql Server connection and transaction.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' The inherited ActionCommand member is given a SqlCommand so that base-class operations
        ' run against SQL Server.
        ActionCommand = New SqlCommand()
    End Sub
    ''' <summary>
    ''' Parameterized constructor, uses the supplied condition to
    ''' load data from table to the members of this class.
    ''' </summary>
    ''' <param name="Condition">Condition to filter the instance of this class</param>
    ''' <remarks>This constructor should be used at all times when you want to load all the fields of this object with the values from the database</remarks>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The base constructor stores Condition, Connection and Transaction before the load below
        ' reads them through Me.Condition, Me.Connection and Me.Transaction.
        MyBase.New(Condition, Connection, Transaction)
        ActionCommand = New SqlCommand()
        ' The not-found and more-than-one-row exceptions reach the caller, so construction only
        ' succeeds when the condition matches exactly one row.
        Try
            ' The argument is Nothing because the override below runs its own query from
            ' Me.Condition and never reads the Reader parameter; the load happens during
            ' construction.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As OptionGroupNotFoundException
            Throw ex
        Catch ex As OptionGroupOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' This method loads the values for the fields from the database as per the supplied Condition
    ''' For every field in the table that is represented by the class, a field member is declared to store value of that field
    ''' This methods sets first read values to those members
    ''' </summary>
    ''' <param name="Reader">Not used; the record is read by the Condition</param>
    ''' <remarks>The condition should be according to the dbms type specific coding standards e.g. ORACLE and SQL Server</remarks>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Dim DataCommand As SqlCommand
        Dim Query As String
        Dim DataConnection As SqlConnection
        Dim DataReader As SqlDataReader
        Dim DataTransaction As SqlTransaction

        Try
            ' With IsLockRequired the SQL Server UPDLOCK hint takes update locks on the matched
            ' rows, held until the surrounding transaction ends.
            If (Me.IsLockRequired = True) Then
                Query = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                ' Condition is appended verbatim after WHERE, so it must be a complete SQL Server
                ' predicate; for example a condition of "Optiongroupid=5" produces "SELECT * FROM
                ' <Table> WHERE Optiongroupid=5".
                Query = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If

            ' DirectCast requires the connection and transaction to really be SqlConnection and
            ' SqlTransaction, otherwise an InvalidCastException is thrown; a Nothing transaction
            ' casts to Nothing and the command runs without one.
            DataConnection = DirectCast(Connection, SqlConnection)
            DataCommand = New SqlCommand(Query, DataConnection)
            DataTransaction = DirectCast(Me.Transaction, SqlTransaction)
            DataCommand.Transaction = DataTransaction
            DataReader = DataCommand.ExecuteReader
            ' Zero matching rows is reported as OptionGroupNotFoundException carrying the
            ' condition text.
            If Not (DataReader.HasRows) Then
                DataReader.Close()
                DataCommand.Dispose()
                Throw New OptionGroupNotFoundException(Me.Condition)
            Else

                DataReader.Read()
                ' The reader is positioned on the first row before the base implementation copies
                ' its columns into the field members.
                MyBase.SetFieldValuesToFieldMembers(DataReader)

                ' A successful second Read means the condition matched more than one row; by this
                ' point the members already hold the first row's values, yet
                ' OptionGroupOverflowException is still thrown.
                If (DataReader.Read()) Then
                    DataReader.Close()
                    DataCommand.Dispose()
                    Throw New OptionGroupOverflowException(Me.Condition)
                End If
                DataReader.Close()
                DataCommand.Dispose()
            End If

        Catch ex As OptionGroupNotFoundException
            Throw ex
        Catch ex As OptionGroupOverflowException
            Throw ex

        Catch ex As Exception
            Throw ex
        Finally
            ' The Finally block closes the reader if it is still open and disposes the command,
            ' which covers failures raised by ExecuteReader or by the base copy.
            If DataReader IsNot Nothing AndAlso DataReader.IsClosed = False Then
                DataReader.Close()
            End If
            DataCommand.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Returns Optiongroupid and Optiongroupdescription for every group with ModuleId=0; with
    ''' IsManagement set, only groups that own at least one OptionParameter row with Ismanagement=1
    ''' are listed.
    ''' </summary>
    Public Shared Function GetAllOptionGroups(ByVal TempCon As IDbConnection, Optional ByVal IsManagement As Boolean = False) As DataTable
        Dim DtOptGroup As DataTable
        Dim AdaptorOptGroup As SqlDataAdapter
        Dim CmdOptGroup As SqlCommand

        Try
            CmdOptGroup = New SqlCommand()
            With CmdOptGroup
                ' No transaction is attached, so this must be called on a connection without a
                ' pending local transaction, since SqlClient rejects a command that omits it.
                .Connection = TempCon
                If IsManagement Then
                    .CommandText = "SELECT Optiongroupid AS Optiongroupid, Optiongroupdescription AS Optiongroupdescription FROM Optiongroup where ModuleId=0 and Optiongroupid in (select Distinct Optiongroupid from OptionParameter where Ismanagement=1)"
                Else
                    .CommandText = "SELECT Optiongroupid AS Optiongroupid, Optiongroupdescription AS Optiongroupdescription FROM Optiongroup where ModuleId=0"
                End If

                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 lets the query run with no time limit.
                .CommandTimeout = 0
            End With
            DtOptGroup = New DataTable

            AdaptorOptGroup = New SqlDataAdapter(CmdOptGroup)
            ' Fill opens the connection if it is closed and restores its closed state afterwards,
            ' so the caller may pass either an open or a closed connection.
            AdaptorOptGroup.Fill(DtOptGroup)
            Return DtOptGroup
        Catch ex As Exception
            Throw ex
        Finally
            CmdOptGroup.Dispose()
            AdaptorOptGroup.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns MAX(Optiongroupid) over the whole Optiongroup table; for example stored ids 1, 4 and
    ''' 7 return 7.
    ''' </summary>
    Public Shared Function GetLastGroupid(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Integer
        Dim CmdGetMaxID As SqlCommand
        Dim DtrMax As SqlDataReader
        Dim MaxID As Integer
        Dim StrQuery As String

        Try
            CmdGetMaxID = New SqlCommand()
            With CmdGetMaxID
                .Connection = TempCon
                .Transaction = TempTrans
                StrQuery = "Select Max(Optiongroupid) from Optiongroup"
                .CommandText = StrQuery
                .CommandType = CommandType.Text

                .CommandTimeout = 0
            End With

            ' ExecuteReader needs TempCon already open, and TempTrans must be supplied when that
            ' connection has a pending transaction.
            DtrMax = CmdGetMaxID.ExecuteReader

            ' On an empty table MAX yields NULL, the IsDBNull check skips the assignment, and
            ' MaxID keeps its default of 0.
            If DtrMax.Read() AndAlso Not DtrMax.IsDBNull(0) Then
                MaxID = DtrMax(0)
            End If
            DtrMax.Close()

            Return MaxID

        Catch Ex As Exception

            Throw Ex
        End Try
    End Function
    ''' <summary>
    ''' This function generates an XMLIsland populating data of OptionParameter
    ''' </summary>
    ''' <returns>XmlIsland</returns>
    Public Function OptionParameterXMLIsland(Optional ByVal IsRole As Short = 0) As String

        Dim CmdOptParam As SqlCommand
        Dim Qstr As String
        Dim DtrOptParam As SqlDataReader
        Dim XDomDoc As DOMDocument
        Dim XmlElementOptParam As IXMLDOMElement
        Try
            CmdOptParam = New SqlCommand

            With CmdOptParam
                .Connection = Me.Connection
                .Transaction = Me.Transaction

                .CommandType = CommandType.Text
                ' IsRole values 0 and 1 select only parameters whose IsRoleSpecific equals IsRole
                ' and resolve a per-machine value; any other value takes the plain query below.
                If IsRole = 0 Or IsRole = 1 Then
                    Qstr = "Select Optionparameter.Optiongroupid,Optionparameter.Parameterid,Optionparameter.Parameterdescription,"
                    Qstr += vbCrLf
                    Qstr += " Optionparameter.Parameterkey,Optionparameter.Parentid,Optionparameter.Parametertype,"
                    Qstr += vbCrLf
                    Qstr += " Optionparameter.Parametertext,Optionparameter.Defaultvalue,"
                    Qstr += vbCrLf
                    ' For Clientspecific=0 the row's own Parametervalue is used; for a
                    ' client-specific parameter with no Option4System row for this machine,
                    ' Defaultvalue is used; otherwise the machine's value applies; for example
                    ' Clientspecific=1 with a machine row holding "X" yields "X".
                    Qstr += " (case  when Optionparameter.Clientspecific=0 Then Optionparameter.Parametervalue when Optionparameter.Clientspecific<>0 and Option4System.OptionGroupId is null then Optionparameter.Defaultvalue"
                    Qstr += vbCrLf
                    Qstr += " else Option4System.Parametervalue  end) as Parametervalue,"
                    Qstr += vbCrLf
                    Qstr += " Optionparameter.Lastmodifieddate,Optionparameter.Lastmodifieduser,Optionparameter.IsRoleSpecific,"
                    Qstr += vbCrLf
                    Qstr += " OptionParameter.ModuleId, OptionParameter.ClientSpecific, OptionParameter.IsManagement "

                    Qstr += vbCrLf
                    Qstr += " from Optionparameter "
                    Qstr += vbCrLf
                    Qstr += " left outer join Option4System"
                    Qstr += vbCrLf
                    Qstr += " on Optionparameter.OptionGroupid=Option4System.OptionGroupId"
                    Qstr += vbCrLf
                    Qstr += " and Optionparameter.Parameterid=Option4System.Parameterid"
                    Qstr += vbCrLf
                    ' Because the join matches Environment.MachineName, the same database can
                    ' return different Parametervalue results on different machines.
                    Qstr += " and Option4System.Systemname='" & Environment.MachineName & "' "
                    ' This method uses the loaded instance's OptionGroupID, so the object must
                    ' already hold a group, typically through the condition constructor.
                    Qstr += " where Optionparameter.Optiongroupid=" & Me.OptionGroupID & " and IsRoleSpecific=" & IsRole & vbCrLf
                    Qstr += " order by Optionparameter.Optiongroupid,Optionparameter.Parameterid"
                Else
                    ' This branch returns every parameter of the group regardless of
                    ' IsRoleSpecific, with the raw Parametervalue column and no per-machine
                    ' override.
                    Qstr = "Select * from Optionparameter where [Optiongroupid]=" & Me.OptionGroupID & "order by Optiongroupid,Parameterid"

                End If
                .CommandText = Qstr
                .CommandTimeout = 0
            End With
            DtrOptParam = CmdOptParam.ExecuteReader
            ' With no rows the function returns the marker text "-No Master Fields-" instead of
            ' XML, so callers must check for it before parsing.
            If DtrOptParam.HasRows = True Then
                XDomDoc = New DOMDocument
                XDomDoc.loadXML("<OptionXMLIsland></OptionXMLIsland>")
                While (DtrOptParam.Read())

                    ' Each row becomes one OptionParameter element, and NULL columns are left out
                    ' as attributes rather than written as empty strings.
                    XmlElementOptParam = XDomDoc.createElement("OptionParameter")
                    ' GetOrdinal falls back to a case-insensitive match, so "OptionGroupId" finds
                    ' the Optiongroupid column; XML is case-sensitive, though, so consumers must
                    ' use these attribute names exactly as spelled.
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Optiongroupid")) = False Then XmlElementOptParam.setAttribute("OptionGroupId", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("OptionGroupId")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Parameterid")) = False Then XmlElementOptParam.setAttribute("Parameterid", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Parameterid")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Parameterdescription")) = False Then XmlElementOptParam.setAttribute("Parameterdescription", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Parameterdescription")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Parameterkey")) = False Then XmlElementOptParam.setAttribute("Parameterkey", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Parameterkey")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Parentid")) = False Then XmlElementOptParam.setAttribute("Parentid", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Parentid")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Parametertype")) = False Then XmlElementOptParam.setAttribute("Parametertype", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Parametertype")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Parametertext")) = False Then XmlElementOptParam.setAttribute("Parametertext", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Parametertext")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Defaultvalue")) = False Then XmlElementOptParam.setAttribute("Defaultvalue", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Defaultvalue")))

                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Parametervalue")) = False Then XmlElementOptParam.setAttribute("Parametervalue", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Parametervalue")))

                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Lastmodifieddate")) = False Then XmlElementOptParam.setAttribute("Lastmodifieddate", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Lastmodifieddate")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Lastmodifieduser")) = False Then XmlElementOptParam.setAttribute("Lastmodifieduser", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Lastmodifieduser")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("IsRoleSpecific")) = False Then XmlElementOptParam.setAttribute("IsRoleSpecific", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("IsRoleSpecific")))

                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("ModuleId")) = False Then XmlElementOptParam.setAttribute("ModuleId", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("ModuleId")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("ClientSpecific")) = False Then XmlElementOptParam.setAttribute("ClientSpecific", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("ClientSpecific")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("IsManagement")) = False Then XmlElementOptParam.setAttribute("IsManagement", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("IsManagement")))

                    XDomDoc.documentElement.appendChild(XmlElementOptParam)
                End While
                ' The xml property serialises the whole tree, giving a result shaped like
                ' <OptionXMLIsland><OptionParameter OptionGroupId="3" Parameterid="1"
                ' .../></OptionXMLIsland>.
                OptionParameterXMLIsland = XDomDoc.xml
                XDomDoc = Nothing

            Else
                OptionParameterXMLIsland = "-No Master Fields-"
            End If
            DtrOptParam.Close()
            CmdOptParam.Dispose()

        Catch ex As Exception
            Throw ex
        Finally
            ' The reader is closed and the command disposed here as well, for the case where an
            ' exception skipped the explicit cleanup above.
            If DtrOptParam IsNot Nothing AndAlso DtrOptParam.IsClosed = False Then DtrOptParam.Close()
            If CmdOptParam IsNot Nothing Then CmdOptParam.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' This function generates an XMLIsland populating data of OptionParameter
    ''' </summary>
    ''' <returns>XmlIsland</returns>
    Public Function OptionParameterIsRoleSpecificXMLIsland(ByVal OptionGrpId As Long, ByVal Roleid As Long) As String

        ' Unlike OptionParameterXMLIsland, this function filters on the OptionGrpId argument and
        ' not on the instance's own OptionGroupID.
        Dim CmdOptParam As SqlCommand
        Dim Qstr As String
        Dim DtrOptParam As SqlDataReader
        Dim XDomDoc As DOMDocument
        Dim XmlElementOptParam As IXMLDOMElement
        Try
            CmdOptParam = New SqlCommand

            With CmdOptParam
                .Connection = Me.Connection
                .Transaction = Me.Transaction

                Qstr = "select OptionParameter.* "
                ' PValue is the role's value when one exists, otherwise DefaultValue, otherwise an
                ' empty string; for example a default of "10" with a role value of "20" gives
                ' "20", no role row gives "10", and no role row with a NULL default gives "".
                Qstr += ",(case when Option4Role.ParameterValue is null then isnull(OptionParameter.DefaultValue,'') "
                Qstr += "else Option4Role.ParameterValue end) as PValue,"
                Qstr += "Option4Role.GroupID from OptionParameter "
                ' The Roleid filter sits inside the derived table rather than in WHERE, so
                ' parameters without an Option4Role row for that role still appear, with NULL role
                ' columns.
                Qstr += "LEFT Outer join  (select * from Option4Role where Option4Role.GroupId=" & Roleid & ") Option4Role On OptionParameter.OptionGroupID=Option4Role.OptionGroupID "
                Qstr += " and  OptionParameter.ParameterId = Option4Role.ParameterId"
                Qstr += " where OptionParameter.Optiongroupid = " & OptionGrpId
                ' Rows are kept only when they are role-specific or have Parentid=0, so child
                ' parameters that are not role-specific are excluded.
                Qstr += " and (OptionParameter.IsRoleSpecific=1 or optionParameter.Parentid=0)"

                .CommandText = Qstr
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With

            DtrOptParam = CmdOptParam.ExecuteReader
            If DtrOptParam.HasRows = True Then
                XDomDoc = New DOMDocument
                XDomDoc.loadXML("<OptionXMLIsland></OptionXMLIsland>")
                While (DtrOptParam.Read())

                    XmlElementOptParam = XDomDoc.createElement("OptionParameter")
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Optiongroupid")) = False Then XmlElementOptParam.setAttribute("OptionGroupId", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("OptionGroupId")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Parameterid")) = False Then XmlElementOptParam.setAttribute("Parameterid", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Parameterid")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Parameterdescription")) = False Then XmlElementOptParam.setAttribute("Parameterdescription", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Parameterdescription")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Parameterkey")) = False Then XmlElementOptParam.setAttribute("Parameterkey", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Parameterkey")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Parentid")) = False Then XmlElementOptParam.setAttribute("Parentid", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Parentid")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Parametertype")) = False Then XmlElementOptParam.setAttribute("Parametertype", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Parametertype")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Parametertext")) = False Then XmlElementOptParam.setAttribute("Parametertext", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Parametertext")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Defaultvalue")) = False Then XmlElementOptParam.setAttribute("Defaultvalue", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Defaultvalue")))

                    ' Parametervalue here is the OptionParameter column unchanged, and the
                    ' role-resolved value travels in PValue.
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Parametervalue")) = False Then XmlElementOptParam.setAttribute("Parametervalue", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Parametervalue")))

                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Lastmodifieddate")) = False Then XmlElementOptParam.setAttribute("Lastmodifieddate", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Lastmodifieddate")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("Lastmodifieduser")) = False Then XmlElementOptParam.setAttribute("Lastmodifieduser", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("Lastmodifieduser")))
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("IsRoleSpecific")) = False Then XmlElementOptParam.setAttribute("IsRoleSpecific", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("IsRoleSpecific")))
                    ' PValue is never NULL, by the CASE above, so every element carries a PValue
                    ' attribute.
                    If DtrOptParam.IsDBNull(DtrOptParam.GetOrdinal("PValue")) = False Then XmlElementOptParam.setAttribute("PValue", DtrOptParam.GetValue(DtrOptParam.GetOrdinal("PValue")))

                    XDomDoc.documentElement.appendChild(XmlElementOptParam)
                End While
                OptionParameterIsRoleSpecificXMLIsland = XDomDoc.xml
                XDomDoc = Nothing

            Else
                ' An empty result gives the same "-No Master Fields-" marker as the non-role
                ' function.
                OptionParameterIsRoleSpecificXMLIsland = "-No Master Fields-"
            End If
            DtrOptParam.Close()
            CmdOptParam.Dispose()

        Catch ex As Exception
            Throw ex
        Finally
            ' This Finally block repeats the cleanup for the case where an exception skipped the
            ' explicit Close and Dispose.
            If DtrOptParam IsNot Nothing AndAlso DtrOptParam.IsClosed = False Then DtrOptParam.Close()
            If CmdOptParam IsNot Nothing Then CmdOptParam.Dispose()
        End Try
    End Function
#End Region

End Class
