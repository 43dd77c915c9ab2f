Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Xml
Imports Fennoren
Imports MSXML2


Namespace Data4Sql
    ''' <summary>
    ''' Reads option groups and their option parameters through SqlClient, using the connection and
    ''' optional transaction held by the base class. The instance methods read MyBase.OptionGroupID,
    ''' so they need a loaded instance.
    ''' </summary>
    <Serializable()> _
    Public Class OptionGroup
        Inherits GenericOptionGroup
        ''' <summary>
        ''' Creates an instance without reading the database. The base gets a new, empty SqlCommand
        ''' as its ActionCommand.
        ''' </summary>
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            MyBase.ActionCommand = New SqlCommand()
        End Sub

        ''' <summary>
        ''' Loads one row at once. Condition is pasted unchanged after WHERE in
        ''' SetFieldValuesToFieldMembers, so it must be valid SQL text such as "Optiongroupid=5".
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Condition, Connection, Transaction)
            MyBase.ActionCommand = New SqlCommand()
            Try
                ' Nothing is passed because the override ignores its Reader argument and opens its
                ' own reader. Zero matches raise OptionGroupNotFoundException and more than one
                ' match raises OptionGroupOverflowException.
                SetFieldValuesToFieldMembers(Nothing)
            Catch oNFEx As OptionGroupNotFoundException
                ' Each catch rethrows the exception it caught, so callers still see the not-found
                ' and overflow types and can tell the two cases apart.
                Throw oNFEx
            Catch oOFEx As OptionGroupOverflowException
                Throw oOFEx
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Runs the Condition query and passes the first row to the base class to copy into the
        ''' field members. The row count decides the outcome: 0 rows throws not-found, 1 row
        ''' succeeds, 2 or more rows throw overflow.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Dim myCmd As SqlCommand = Nothing
            Dim myRdr As SqlDataReader = Nothing
            Try
                ' With Condition "Optiongroupid=3", the text becomes "SELECT * FROM " plus
                ' MyBase.Table plus " WHERE Optiongroupid=3".
                Dim query As String = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
                myCmd = New SqlCommand(query, MyBase.Connection)
                ' SqlCommand must carry the connection's pending local transaction, if there is
                ' one, or ExecuteReader throws. Passing the base's transaction lets this read run
                ' inside the caller's unit of work.
                myCmd.Transaction = MyBase.Transaction
                myRdr = myCmd.ExecuteReader
                If myRdr.HasRows Then
                    ' The reader has to be on the first row before the base reads column values
                    ' from it.
                    myRdr.Read()
                    MyBase.SetFieldValuesToFieldMembers(myRdr)
                    ' A second successful Read means the condition matched several rows. By this
                    ' point the first row's values have already been copied into the members.
                    If myRdr.Read() Then
                        ' make sure only one object is returned
                        myRdr.Close()
                        myCmd.Dispose()
                        Throw New OptionGroupOverflowException(MyBase.Condition)
                    Else
                        myRdr.Close()
                        myCmd.Dispose()
                    End If
                Else
                    myRdr.Close()
                    myCmd.Dispose()
                    ' No row matched the condition, so nothing was copied into the members.
                    Throw New OptionGroupNotFoundException(MyBase.Condition)
                End If
            Catch oNFEx As OptionGroupNotFoundException
                Throw oNFEx
            Catch oOFEx As OptionGroupOverflowException
                Throw oOFEx
            Catch ex As Exception
                Throw ex
            Finally
                ' Finally runs on every path, including the throws and a failure inside the base
                ' mapping, so the reader and command are always released.
                If Not myRdr Is Nothing Then myRdr.Close()
                If Not myCmd Is Nothing Then myCmd.Dispose()
            End Try
        End Sub


        '*******************************************************************************
        ' GetAllOptionGroups
        '
        '*
        ' Inputs
        '
        '*
        ' Returns:    DataTable
        '*******************************************************************************
        Public Shared Function GetAllOptionGroups(ByVal TempCon As IDbConnection) As DataTable

            ' Returns the Optiongroup rows with ModuleId 0 as a new DataTable that has only the
            ' Optiongroupid and Optiongroupdescription columns. If no row matches, the table is
            ' empty, not Nothing.
            Dim DAMyOptionGroups As System.Data.SqlClient.SqlDataAdapter
            Dim DTMyOPtionGroups As DataTable

            Dim CMDGetAllOptionGroups As SqlCommand = New SqlCommand
            Try
                ' Prepare the Option Groups Command
                With CMDGetAllOptionGroups
                    ' No transaction is set, so call this on a connection with no pending local
                    ' transaction.
                    .Connection = TempCon
                    .CommandText = "SELECT Optiongroupid AS Optiongroupid, Optiongroupdescription AS Optiongroupdescription" & _
                    " FROM Optiongroup where ModuleId=0"
                    .CommandType = CommandType.Text
                    ' A CommandTimeout of 0 lets the query run with no time limit.
                    .CommandTimeout = 0
                End With

                DTMyOPtionGroups = New DataTable
                DAMyOptionGroups = New SqlDataAdapter(CMDGetAllOptionGroups)
                ' Fill opens TempCon if it is closed and closes it again afterwards. A connection
                ' that was already open stays open.
                DAMyOptionGroups.Fill(DTMyOPtionGroups)
                Return DTMyOPtionGroups
            Catch ex As Exception
                Throw ex
            Finally
                ' Finally disposes the command and adapter whether Fill succeeds or throws. The
                ' returned DataTable keeps its rows after disposal.
                CMDGetAllOptionGroups.Dispose()
                DAMyOptionGroups.Dispose()
            End Try
        End Function


        '**************************************************************************************
        'Function:      GetLastGroupid
        '
        '
        'Input:         None
        'Output:         None
        'Function Returns:      Integer
        '
        'Calls:         Functions:
        '               Subs:
        'Description: Function to get the Max option group id
        '**************************************************************************************
        Public Shared Function GetLastGroupid(ByVal TempCon As IDbConnection, _
                Optional ByVal TempTrans As IDbTransaction = Nothing) As Integer
            ' Returns the highest Optiongroupid in the table. For ids 1, 4 and 7 the result is 7.
            ' On an empty table MAX returns NULL, the IsDBNull check skips the assignment, and the
            ' result is 0.
            Dim CMDGetGroupid As SqlCommand
            Dim IntGroupid As Integer
            Dim RdrGroupid As SqlDataReader
            Try
                CMDGetGroupid = New SqlCommand
                With CMDGetGroupid
                    .Connection = TempCon
                    ' With TempTrans given, the query runs inside that transaction. Rows the
                    ' caller has inserted but not yet committed then count toward the maximum.
                    .Transaction = TempTrans
                    .CommandText = "Select Max(Optiongroupid) from Optiongroup"
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                ' Unlike Fill, ExecuteReader does not open the connection, so TempCon must already
                ' be open.
                RdrGroupid = CMDGetGroupid.ExecuteReader()
                If RdrGroupid.Read AndAlso Not RdrGroupid.IsDBNull(0) Then
                    ' IntGroupid keeps its default of 0 unless a non-null maximum was read.
                    IntGroupid = CInt(RdrGroupid.Item(0))
                End If
                ' The reader is closed before returning, because the connection cannot run another
                ' command while a reader is open on it.
                RdrGroupid.Close()
                Return IntGroupid
            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Builds an XML string: an OptionXMLIsland root with one OptionParameter element per
        ''' Optionparameter row of this group, ordered by Optiongroupid and then Parameterid. Each
        ''' column that is not null becomes an attribute.
        ''' </summary>
        Public Function OptionParameterXMLIsland(Optional ByVal IsRole As Short = 0) As String
            Dim xmlDOMDoc As DOMDocument
            Dim xmlDOMElem As IXMLDOMElement
            Dim CMDGetOptionsparam As SqlCommand
            Dim Reader As SqlDataReader

            Try
                CMDGetOptionsparam = New SqlCommand
                With CMDGetOptionsparam
                    .Connection = MyBase.Connection
                    .Transaction = MyBase.Transaction
                    ' IsRole 0 or 1 filters on IsRoleSpecific. Any other value, such as 2, takes
                    ' the Else branch and returns every parameter of the group.
                    If (IsRole = 0) Or (IsRole = 1) Then
                        ' The group id comes from the loaded instance, so this must be called
                        ' after the instance is loaded or its OptionGroupID is set.
                        .CommandText = "Select * from Optionparameter where [Optiongroupid]=" & MyBase.OptionGroupID & _
                        " and IsRoleSpecific=" & CStr(IsRole) & "order by Optiongroupid,Parameterid"
                    Else
                        .CommandText = "Select * from Optionparameter where [Optiongroupid]=" & MyBase.OptionGroupID & _
                        "order by Optiongroupid,Parameterid"
                    End If
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                Reader = CMDGetOptionsparam.ExecuteReader
                ' HasRows decides whether the result is an XML document or the "-No Master
                ' Fields-" marker.
                If Reader.HasRows Then
                    xmlDOMDoc = New DOMDocument
                    ' The root element is created first so that each row element can be appended
                    ' to documentElement.
                    xmlDOMDoc.loadXML("<OptionXMLIsland></OptionXMLIsland>")
                    Do While Reader.Read()
                        xmlDOMElem = xmlDOMDoc.createElement("OptionParameter")
                        ' Populate the element
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Optiongroupid")) Then
                            ' SqlDataReader.GetOrdinal matches names without regard to case if no
                            ' exact match exists, so "OptionGroupId" finds the same column as the
                            ' "Optiongroupid" checked above.
                            xmlDOMElem.setAttribute("OptionGroupId", Reader.GetValue(Reader.GetOrdinal("OptionGroupId")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Parameterid")) Then
                            xmlDOMElem.setAttribute("Parameterid", Reader.GetValue(Reader.GetOrdinal("Parameterid")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Parameterdescription")) Then
                            xmlDOMElem.setAttribute("Parameterdescription", Reader.GetValue(Reader.GetOrdinal("Parameterdescription")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Parameterkey")) Then
                            xmlDOMElem.setAttribute("Parameterkey", Reader.GetValue(Reader.GetOrdinal("Parameterkey")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Parentid")) Then
                            xmlDOMElem.setAttribute("Parentid", Reader.GetValue(Reader.GetOrdinal("Parentid")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Parametertype")) Then
                            xmlDOMElem.setAttribute("Parametertype", Reader.GetValue(Reader.GetOrdinal("Parametertype")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Parametertext")) Then
                            xmlDOMElem.setAttribute("Parametertext", Reader.GetValue(Reader.GetOrdinal("Parametertext")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Defaultvalue")) Then
                            xmlDOMElem.setAttribute("Defaultvalue", Reader.GetValue(Reader.GetOrdinal("Defaultvalue")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Parametervalue")) Then
                            xmlDOMElem.setAttribute("Parametervalue", Reader.GetValue(Reader.GetOrdinal("Parametervalue")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifieddate")) Then
                            xmlDOMElem.setAttribute("Lastmodifieddate", Reader.GetValue(Reader.GetOrdinal("Lastmodifieddate")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifieduser")) Then
                            xmlDOMElem.setAttribute("Lastmodifieduser", Reader.GetValue(Reader.GetOrdinal("Lastmodifieduser")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("IsRoleSpecific")) Then
                            xmlDOMElem.setAttribute("IsRoleSpecific", Reader.GetValue(Reader.GetOrdinal("IsRoleSpecific")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then
                            xmlDOMElem.setAttribute("ModuleId", Reader.GetValue(Reader.GetOrdinal("ModuleId")))
                        End If
                        ' Attach the element
                        xmlDOMDoc.documentElement.appendChild(xmlDOMElem)
                    Loop

                    ' The xml property returns the whole document as one string, including all
                    ' appended rows.
                    OptionParameterXMLIsland = xmlDOMDoc.xml
                    xmlDOMDoc = Nothing
                Else
                    ' Callers must compare the result with this literal string to detect an empty
                    ' group. Checking for an empty string will not work.
                    OptionParameterXMLIsland = "-No Master Fields-"
                End If
                ' The reader is closed before the command is disposed. Finally closes the reader
                ' again if an exception was thrown before this point.
                Reader.Close()
                CMDGetOptionsparam.Dispose()
            Catch ex As Exception
                Throw ex
            Finally
                If Not Reader Is Nothing Then Reader.Close()
            End Try
        End Function


        ''' <summary>
        ''' Builds the same XML shape for group OptionGrpId as seen by role Roleid. It uses the
        ''' OptionGrpId argument, not the instance's own id, and adds a PValue attribute holding the
        ''' value that applies to that role.
        ''' </summary>
        Public Function OptionParameterIsRoleSpecificXMLIsland(ByVal OptionGrpId As Long, ByVal Roleid As Long) As String
            Dim xmlDOMDoc As DOMDocument
            Dim xmlDOMElem As IXMLDOMElement
            Dim CMDGetOptionsparam As SqlCommand
            Dim Reader As SqlDataReader
            Dim query As String

            Try
                CMDGetOptionsparam = New SqlCommand
                With CMDGetOptionsparam
                    .Connection = MyBase.Connection
                    .Transaction = MyBase.Transaction
                    query = "select OptionParameter.* "
                    ' PValue is the role's Option4Role.ParameterValue when a row exists and is not
                    ' null, and otherwise the parameter's DefaultValue. For DefaultValue "N" and a
                    ' role value "Y", PValue is "Y". With no role row, PValue is "N".
                    query = query & ",(case when Option4Role.ParameterValue is null then OptionParameter.DefaultValue "
                    query = query & "else Option4Role.ParameterValue end) as PValue,"
                    query = query & "Option4Role.GroupID from OptionParameter "
                    ' Option4Role is filtered to the role inside the subquery, before the LEFT
                    ' join. Every matching parameter is therefore kept even when the role has no
                    ' override. The same filter in the outer WHERE would drop those rows.
                    query = query & "LEFT Outer join  (select * from Option4Role where Option4Role.GroupId=" & Roleid & _
                    ") Option4Role On OptionParameter.OptionGroupID=Option4Role.OptionGroupID "
                    ' The join matches on both group id and parameter id, so each parameter pairs
                    ' with its own role row only.
                    query = query & " and  OptionParameter.ParameterId = Option4Role.ParameterId"
                    query = query & " where OptionParameter.Optiongroupid = " & OptionGrpId
                    ' Rows with Parentid 0 are returned even when they are not role-specific.
                    query = query & " and (OptionParameter.IsRoleSpecific=1 or optionParameter.Parentid=0)"
                    .CommandText = query
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                Reader = CMDGetOptionsparam.ExecuteReader
                If Reader.HasRows Then
                    xmlDOMDoc = New DOMDocument
                    xmlDOMDoc.loadXML("<OptionXMLIsland></OptionXMLIsland>")
                    Do While Reader.Read()
                        xmlDOMElem = xmlDOMDoc.createElement("OptionParameter")
                        ' Populate the element
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Optiongroupid")) Then
                            xmlDOMElem.setAttribute("OptionGroupId", Reader.GetValue(Reader.GetOrdinal("OptionGroupId")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Parameterid")) Then
                            xmlDOMElem.setAttribute("Parameterid", Reader.GetValue(Reader.GetOrdinal("Parameterid")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Parameterdescription")) Then
                            xmlDOMElem.setAttribute("Parameterdescription", Reader.GetValue(Reader.GetOrdinal("Parameterdescription")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Parameterkey")) Then
                            xmlDOMElem.setAttribute("Parameterkey", Reader.GetValue(Reader.GetOrdinal("Parameterkey")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Parentid")) Then
                            xmlDOMElem.setAttribute("Parentid", Reader.GetValue(Reader.GetOrdinal("Parentid")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Parametertype")) Then
                            xmlDOMElem.setAttribute("Parametertype", Reader.GetValue(Reader.GetOrdinal("Parametertype")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Parametertext")) Then
                            xmlDOMElem.setAttribute("Parametertext", Reader.GetValue(Reader.GetOrdinal("Parametertext")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Defaultvalue")) Then
                            xmlDOMElem.setAttribute("Defaultvalue", Reader.GetValue(Reader.GetOrdinal("Defaultvalue")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Parametervalue")) Then
                            ' Only OptionParameter.* supplies a Parametervalue column, because
                            ' Option4Role.ParameterValue is used only inside PValue. This
                            ' attribute is therefore the parameter's own value, not the role's.
                            xmlDOMElem.setAttribute("Parametervalue", Reader.GetValue(Reader.GetOrdinal("Parametervalue")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifieddate")) Then
                            xmlDOMElem.setAttribute("Lastmodifieddate", Reader.GetValue(Reader.GetOrdinal("Lastmodifieddate")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifieduser")) Then
                            xmlDOMElem.setAttribute("Lastmodifieduser", Reader.GetValue(Reader.GetOrdinal("Lastmodifieduser")))
                        End If
                        If Not Reader.IsDBNull(Reader.GetOrdinal("IsRoleSpecific")) Then
                            xmlDOMElem.setAttribute("IsRoleSpecific", Reader.GetValue(Reader.GetOrdinal("IsRoleSpecific")))
                        End If
                        ' PValue is written only when both the role value and DefaultValue are
                        ' null-free enough to give a result; when both are null, the attribute is
                        ' left out. Unlike OptionParameterXMLIsland, this method writes no
                        ' ModuleId attribute.
                        If Not Reader.IsDBNull(Reader.GetOrdinal("PValue")) Then
                            xmlDOMElem.setAttribute("PValue", Reader.GetValue(Reader.GetOrdinal("PValue")))
                        End If

                        ' Attach the element
                        xmlDOMDoc.documentElement.appendChild(xmlDOMElem)
                    Loop

                    OptionParameterIsRoleSpecificXMLIsland = xmlDOMDoc.xml
                    xmlDOMDoc = Nothing
                Else
                    ' Returns the same marker literal as OptionParameterXMLIsland when nothing
                    ' matches.
                    OptionParameterIsRoleSpecificXMLIsland = "-No Master Fields-"
                End If
                Reader.Close()
                CMDGetOptionsparam.Dispose()
            Catch ex As Exception
                Throw ex
            Finally
                If Not Reader Is Nothing Then Reader.Close()
            End Try
        End Function
    End Class
End Namespace
