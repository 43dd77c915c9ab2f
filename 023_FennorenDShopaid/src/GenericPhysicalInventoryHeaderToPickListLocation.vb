' Defines three abstract, serializable record wrappers on top of GenericWrapper, one each for the
' PhysicalInventoryHeader, PhysicalInventoryRack and PickListLocation tables. Each class keeps one
' private field per column, fills those fields from the current row of an IDataReader in
' SetFieldValuesToFieldMembers, and exposes them through properties. A setter stores the value
' locally, records the column name in DirtyFields and puts the value into AssignmentParams under
' "@param_" plus the column name, state that all three classes share through the base. Every
' getter and setter throws the class's NoCurrent exception while IsAffected is true. A setter also
' throws when ExpressionParams already holds that column's key.
Imports Fennoren
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Security.Permissions

#Region "GenericPhysicalInventory"
''' <summary>
''' Abstract wrapper for one PhysicalInventoryHeader row. Derived classes must supply construction
''' and loading. Each column has one private field, one guarded property and one branch in
''' SetFieldValuesToFieldMembers, so a new column needs all three, spelled the same in each.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPhysicalInventoryHeader
    Inherits GenericWrapper

#Region "Field Members"
    ''' <summary>
    ''' Backing fields are filled only by SetFieldValuesToFieldMembers or by the setters. A column
    ''' that reads as DBNull leaves its field untouched, so on a fresh instance it keeps the type
    ''' default: 0, Nothing or DateTime.MinValue.
    ''' </summary>
    Private m_InventoryNumber As Integer
    Private m_InventorySelectionMode As Integer
    Private m_InventoryCode As String
    Private m_Remarks As String
    Private m_StockCountByType As Integer
    Private m_LocationID As Integer
    Private m_UserName As String
    ''' <summary>
    ''' The four DateTime fields cannot hold a database NULL. A NULL column leaves DateTime.MinValue
    ''' on a new instance, or the previous value on a reused one.
    ''' </summary>
    Private m_OpenedOn As DateTime
    Private m_EntryStartedOn As DateTime
    Private m_EntryFinishedOn As DateTime
    Private m_ConfirmedOn As DateTime
    Private m_ConfirmedBy As String
    ''' <summary>
    ''' Validity, StockCountByType, InventorySelectionMode and InventoryStatus are plain integers
    ''' with no range check anywhere in this class.
    ''' </summary>
    Private m_Validity As Integer
    Private m_DeletedBy As String
    Private m_InventoryStatus As Integer

#End Region

#Region "Properties"
    ''' <summary>
    ''' Same pattern as every property in this document. The getter returns the field only while
    ''' IsAffected is false and otherwise throws. The setter enforces the same IsAffected rule,
    ''' rejects the value if an expression is already registered for this column, and then updates
    ''' three places together: the field, DirtyFields and AssignmentParams.
    ''' </summary>
    Public Property InventoryNumber() As Integer
        Get
            If Not (IsAffected) Then
                Return m_InventoryNumber
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                ' A column may carry either an expression or a literal assignment, not both. The
                ' check runs before any state changes, so a rejected set leaves the field,
                ' DirtyFields and AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("@param_InventoryNumber") Then
                    Throw New ExpressionFoundException("InventoryNumber")
                End If
                m_InventoryNumber = Value
                ' The column name is both key and value. Setting the property again reuses the
                ' same key rather than adding another name.
                DirtyFields("InventoryNumber") = "InventoryNumber"
                ' The parameter key "@param_InventoryNumber" must match the one tested in
                ' ExpressionParams above. Renaming one without the other would let a literal and
                ' an expression coexist for the column.
                AssignmentParams.Item("@param_InventoryNumber") = Value
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Accepts any integer. The value reaches AssignmentParams exactly as given.
    ''' </summary>
    Public Property InventorySelectionMode() As Integer
        Get
            If Not (IsAffected) Then
                Return m_InventorySelectionMode
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_InventorySelectionMode") Then
                    Throw New ExpressionFoundException("InventorySelectionMode")
                End If
                m_InventorySelectionMode = Value
                DirtyFields("InventorySelectionMode") = "InventorySelectionMode"
                AssignmentParams.Item("@param_InventorySelectionMode") = Value
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter does not check for Nothing, so a Nothing string is stored and passed into
    ''' AssignmentParams as is.
    ''' </summary>
    Public Property InventoryCode() As String
        Get
            If Not (IsAffected) Then
                Return m_InventoryCode
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_InventoryCode") Then
                    Throw New ExpressionFoundException("InventoryCode")
                End If
                m_InventoryCode = Value
                DirtyFields("InventoryCode") = "InventoryCode"
                AssignmentParams.Item("@param_InventoryCode") = Value
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Remarks stays Nothing after loading if the column is NULL, so callers reading it should
    ''' allow for Nothing.
    ''' </summary>
    Public Property Remarks() As String
        Get
            If Not (IsAffected) Then
                Return m_Remarks
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                End If
                m_Remarks = Value
                DirtyFields("Remarks") = "Remarks"
                AssignmentParams.Item("@param_Remarks") = Value
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Guarded by the header exception like the other properties. An integer code with no
    ''' validation here.
    ''' </summary>
    Public Property StockCountByType() As Integer
        Get
            If Not (IsAffected) Then
                Return m_StockCountByType
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_StockCountByType") Then
                    Throw New ExpressionFoundException("StockCountByType")
                End If
                m_StockCountByType = Value
                DirtyFields("StockCountByType") = "StockCountByType"
                AssignmentParams.Item("@param_StockCountByType") = Value
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Set
    End Property

    Public Property LocationID() As Integer
        Get
            If Not (IsAffected) Then
                Return m_LocationID
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LocationID") Then
                    Throw New ExpressionFoundException("LocationID")
                End If
                m_LocationID = Value
                DirtyFields("LocationID") = "LocationID"
                AssignmentParams.Item("@param_LocationID") = Value
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same guard pattern. UserName here belongs to the header row and is independent of the rack's
    ''' UserName property.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not (IsAffected) Then
                Return m_UserName
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                End If
                m_UserName = Value
                DirtyFields("UserName") = "UserName"
                AssignmentParams.Item("@param_UserName") = Value
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reading OpenedOn on a row whose column was NULL returns DateTime.MinValue, not an error.
    ''' </summary>
    Public Property OpenedOn() As DateTime
        Get
            If Not (IsAffected) Then
                Return m_OpenedOn
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OpenedOn") Then
                    Throw New ExpressionFoundException("OpenedOn")
                End If
                m_OpenedOn = Value
                DirtyFields("OpenedOn") = "OpenedOn"
                AssignmentParams.Item("@param_OpenedOn") = Value
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same guard pattern as OpenedOn. No ordering between EntryStartedOn and EntryFinishedOn is
    ''' checked here.
    ''' </summary>
    Public Property EntryStartedOn() As DateTime
        Get
            If Not (IsAffected) Then
                Return m_EntryStartedOn
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_EntryStartedOn") Then
                    Throw New ExpressionFoundException("EntryStartedOn")
                End If
                m_EntryStartedOn = Value
                DirtyFields("EntryStartedOn") = "EntryStartedOn"
                AssignmentParams.Item("@param_EntryStartedOn") = Value
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No check keeps this later than EntryStartedOn, so any DateTime is accepted.
    ''' </summary>
    Public Property EntryFinishedOn() As DateTime
        Get
            If Not (IsAffected) Then
                Return m_EntryFinishedOn
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_EntryFinishedOn") Then
                    Throw New ExpressionFoundException("EntryFinishedOn")
                End If
                m_EntryFinishedOn = Value
                DirtyFields("EntryFinishedOn") = "EntryFinishedOn"
                AssignmentParams.Item("@param_EntryFinishedOn") = Value
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ConfirmedOn and ConfirmedBy are set independently. Nothing here requires both to be set
    ''' together.
    ''' </summary>
    Public Property ConfirmedOn() As DateTime
        Get
            If Not (IsAffected) Then
                Return m_ConfirmedOn
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_ConfirmedOn") Then
                    Throw New ExpressionFoundException("ConfirmedOn")
                End If
                m_ConfirmedOn = Value
                DirtyFields("ConfirmedOn") = "ConfirmedOn"
                AssignmentParams.Item("@param_ConfirmedOn") = Value
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Set
    End Property

    Public Property ConfirmedBy() As String
        Get
            If Not (IsAffected) Then
                Return m_ConfirmedBy
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_ConfirmedBy") Then
                    Throw New ExpressionFoundException("ConfirmedBy")
                End If
                m_ConfirmedBy = Value
                DirtyFields("ConfirmedBy") = "ConfirmedBy"
                AssignmentParams.Item("@param_ConfirmedBy") = Value
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any integer is accepted and recorded for assignment.
    ''' </summary>
    Public Property Validity() As Integer
        Get
            If Not (IsAffected) Then
                Return m_Validity
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Validity") Then
                    Throw New ExpressionFoundException("Validity")
                End If
                m_Validity = Value
                DirtyFields("Validity") = "Validity"
                AssignmentParams.Item("@param_Validity") = Value
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only stores the name. Setting it does not itself remove or filter anything in this class.
    ''' </summary>
    Public Property DeletedBy() As String
        Get
            If Not (IsAffected) Then
                Return m_DeletedBy
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DeletedBy") Then
                    Throw New ExpressionFoundException("DeletedBy")
                End If
                m_DeletedBy = Value
                DirtyFields("DeletedBy") = "DeletedBy"
                AssignmentParams.Item("@param_DeletedBy") = Value
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any integer is accepted. No transition rules between status values are enforced here.
    ''' </summary>
    Public Property InventoryStatus() As Integer
        Get
            If Not (IsAffected) Then
                Return m_InventoryStatus
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_InventoryStatus") Then
                    Throw New ExpressionFoundException("InventoryStatus")
                End If
                m_InventoryStatus = Value
                DirtyFields("InventoryStatus") = "InventoryStatus"
                AssignmentParams.Item("@param_InventoryStatus") = Value
            Else
                Throw New NoCurrentPhysicalInventoryHeaderException
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Constructor without a condition. Table is assigned only after the base constructor returns,
    ''' so code running inside the base constructor sees Table before this assignment.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, _
                                Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "PhysicalInventoryHeader"
    End Sub
    ''' <summary>
    ''' Passes the condition string, connection, optional transaction and lock flag to the base
    ''' unchanged. As above, Table is set only once MyBase.New has finished.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, _
                      ByVal Connection As IDbConnection, _
                      Optional ByVal Transaction As IDbTransaction = Nothing, _
                                Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "PhysicalInventoryHeader"
    End Sub


#End Region

#Region "Setting Field Values"
    ''' <summary>
    ''' Copies the reader's current row into the fields by column name. It does not advance the
    ''' reader, so the caller must have positioned it on a row first. Derived classes may override
    ''' it to read further columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column name is looked up with GetOrdinal twice, once for the NULL test and once
            ' for the value. A missing column throws IndexOutOfRangeException at the first lookup.
            If Not Reader.IsDBNull(Reader.GetOrdinal("InventoryNumber")) Then
                ' CType on the boxed value converts to Integer. A value outside the Integer range
                ' throws OverflowException, which the general Catch below handles.
                m_InventoryNumber = CType(Reader.GetValue(Reader.GetOrdinal("InventoryNumber")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InventorySelectionMode")) Then
                m_InventorySelectionMode = CType(Reader.GetValue(Reader.GetOrdinal("InventorySelectionMode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InventoryCode")) Then
                ' A non-NULL string column is copied as is. An empty string stays empty and is not
                ' turned into Nothing.
                m_InventoryCode = CType(Reader.GetValue(Reader.GetOrdinal("InventoryCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockCountByType")) Then
                m_StockCountByType = CType(Reader.GetValue(Reader.GetOrdinal("StockCountByType")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationID")) Then
                m_LocationID = CType(Reader.GetValue(Reader.GetOrdinal("LocationID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OpenedOn")) Then
                ' Example: a row with OpenedOn = NULL skips this branch, so m_OpenedOn keeps
                ' DateTime.MinValue on a new instance.
                m_OpenedOn = CType(Reader.GetValue(Reader.GetOrdinal("OpenedOn")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("EntryStartedOn")) Then
                m_EntryStartedOn = CType(Reader.GetValue(Reader.GetOrdinal("EntryStartedOn")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("EntryFinishedOn")) Then
                m_EntryFinishedOn = CType(Reader.GetValue(Reader.GetOrdinal("EntryFinishedOn")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConfirmedOn")) Then
                m_ConfirmedOn = CType(Reader.GetValue(Reader.GetOrdinal("ConfirmedOn")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConfirmedBy")) Then
                m_ConfirmedBy = CType(Reader.GetValue(Reader.GetOrdinal("ConfirmedBy")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Validity")) Then
                m_Validity = CType(Reader.GetValue(Reader.GetOrdinal("Validity")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeletedBy")) Then
                m_DeletedBy = CType(Reader.GetValue(Reader.GetOrdinal("DeletedBy")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InventoryStatus")) Then
                ' Columns are read in a fixed order. If one fails, the fields before it already
                ' hold the new row's values and those after it keep their old ones.
                m_InventoryStatus = CType(Reader.GetValue(Reader.GetOrdinal("InventoryStatus")), Integer)
            End If
        Catch ex As System.IndexOutOfRangeException
            ' The reader is closed before the exception leaves, so the caller receives a closed
            ' reader on any failure here.
            Reader.Close()
            ' The exception message is embedded as the field name. SqlDataReader.GetOrdinal puts
            ' the missing column's name in that message, and Table supplies the table name.
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            ' Any other failure, such as an invalid cast or an overflow, also closes the reader
            ' before it is rethrown.
            Reader.Close()
            Throw ex
        End Try
    End Sub
#End Region

End Class
#End Region

#Region "PhysicalInventoryRack"
''' <summary>
''' Abstract wrapper for one PhysicalInventoryRack row, built the same way as the header wrapper but
''' with four columns. It throws NoCurrentPhysicalInventoryRackException in place of the header
''' exception.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPhysicalInventoryRack
    Inherits GenericWrapper

#Region "Field Members"
    ''' <summary>
    ''' Defaults apply on NULL as in the header: 0 for the integers and Nothing for the strings.
    ''' </summary>
    Private m_ID As Integer
    Private m_InventoryNumber As Integer
    Private m_RackNumber As String
    Private m_UserName As String

#End Region

#Region "Properties"
    Public Property ID() As Integer
        Get
            If Not (IsAffected) Then
                Return m_ID
            Else
                Throw New NoCurrentPhysicalInventoryRackException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                End If
                m_ID = Value
                DirtyFields("ID") = "ID"
                AssignmentParams.Item("@param_ID") = Value
            Else
                Throw New NoCurrentPhysicalInventoryRackException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same property and parameter name as the header's InventoryNumber. Both keys are
    ''' held in each instance's own base state.
    ''' </summary>
    Public Property InventoryNumber() As Integer
        Get
            If Not (IsAffected) Then
                Return m_InventoryNumber
            Else
                Throw New NoCurrentPhysicalInventoryRackException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_InventoryNumber") Then
                    Throw New ExpressionFoundException("InventoryNumber")
                End If
                m_InventoryNumber = Value
                DirtyFields("InventoryNumber") = "InventoryNumber"
                AssignmentParams.Item("@param_InventoryNumber") = Value
            Else
                Throw New NoCurrentPhysicalInventoryRackException
            End If
        End Set
    End Property

    ''' <summary>
    ''' RackNumber is a String here, while GenericPickListLocation stores RackCode as an Integer.
    ''' </summary>
    Public Property RackNumber() As String
        Get
            If Not (IsAffected) Then
                Return m_RackNumber
            Else
                Throw New NoCurrentPhysicalInventoryRackException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_RackNumber") Then
                    Throw New ExpressionFoundException("RackNumber")
                End If
                m_RackNumber = Value
                DirtyFields("RackNumber") = "RackNumber"
                AssignmentParams.Item("@param_RackNumber") = Value
            Else
                Throw New NoCurrentPhysicalInventoryRackException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same guard and recording pattern. A Nothing value is accepted.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not (IsAffected) Then
                Return m_UserName
            Else
                Throw New NoCurrentPhysicalInventoryRackException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                End If
                m_UserName = Value
                DirtyFields("UserName") = "UserName"
                AssignmentParams.Item("@param_UserName") = Value
            Else
                Throw New NoCurrentPhysicalInventoryRackException
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Sets Table to "PhysicalInventoryRack" after the base constructor, which is also the name
    ''' shown in the missing-column error.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, _
                                Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "PhysicalInventoryRack"
    End Sub
    ''' <summary>
    ''' Forwards the condition and lock flag to the base unchanged, then names the table.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, _
                      ByVal Connection As IDbConnection, _
                      Optional ByVal Transaction As IDbTransaction = Nothing, _
                                Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "PhysicalInventoryRack"
    End Sub


#End Region

#Region "Setting Field Values"
    ''' <summary>
    ''' Reads the four rack columns by name from the current reader row and leaves fields unchanged
    ''' for NULL columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A result set without an "ID" column fails here, on the first column, before any
            ' field is touched.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InventoryNumber")) Then
                m_InventoryNumber = CType(Reader.GetValue(Reader.GetOrdinal("InventoryNumber")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackNumber")) Then
                ' A non-NULL string is copied as is.
                m_RackNumber = CType(Reader.GetValue(Reader.GetOrdinal("RackNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If
        Catch ex As System.IndexOutOfRangeException
            ' The reader is closed and the missing column is reported with this class's table
            ' name.
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            ' Cast and other failures close the reader before rethrowing, the same as in the
            ' header class.
            Reader.Close()
            Throw ex
        End Try
    End Sub
#End Region

End Class
#End Region


#Region "PickListLocation"
''' <summary>
''' Abstract wrapper for one PickListLocation row. It has five integer or string columns and throws
''' NoCurrentPickListLocationException when IsAffected is true.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPickListLocation
    Inherits GenericWrapper

#Region "Field Members"
    Private m_MasterMode As Integer
    Private m_Code As String
    ''' <summary>
    ''' The field, property, parameter key and column are all spelled "LocationId" here. They must
    ''' stay consistent with one another, not with the header's "LocationID".
    ''' </summary>
    Private m_LocationId As Integer
    ''' <summary>
    ''' An integer column, so a NULL RackCode reads back as 0 on a new instance and cannot be told
    ''' apart from a stored 0.
    ''' </summary>
    Private m_RackCode As Integer
    Private m_AutoOrder As Integer

#End Region

#Region "Properties"
    ''' <summary>
    ''' Same guarded getter and setter pattern. Any integer is accepted.
    ''' </summary>
    Public Property MasterMode() As Integer
        Get
            If Not (IsAffected) Then
                Return m_MasterMode
            Else
                Throw New NoCurrentPickListLocationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_MasterMode") Then
                    Throw New ExpressionFoundException("MasterMode")
                End If
                m_MasterMode = Value
                DirtyFields("MasterMode") = "MasterMode"
                AssignmentParams.Item("@param_MasterMode") = Value
            Else
                Throw New NoCurrentPickListLocationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter stores Nothing or an empty string without checking.
    ''' </summary>
    Public Property Code() As String
        Get
            If Not (IsAffected) Then
                Return m_Code
            Else
                Throw New NoCurrentPickListLocationException
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Code") Then
                    Throw New ExpressionFoundException("Code")
                End If
                m_Code = Value
                DirtyFields("Code") = "Code"
                AssignmentParams.Item("@param_Code") = Value
            Else
                Throw New NoCurrentPickListLocationException
            End If
        End Set
    End Property

    Public Property LocationId() As Integer
        Get
            If Not (IsAffected) Then
                Return m_LocationId
            Else
                Throw New NoCurrentPickListLocationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LocationId") Then
                    Throw New ExpressionFoundException("LocationId")
                End If
                m_LocationId = Value
                DirtyFields("LocationId") = "LocationId"
                AssignmentParams.Item("@param_LocationId") = Value
            Else
                Throw New NoCurrentPickListLocationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value is an Integer, so CType in the loader converts the column value to Integer and
    ''' fails for values that cannot be converted.
    ''' </summary>
    Public Property RackCode() As Integer
        Get
            If Not (IsAffected) Then
                Return m_RackCode
            Else
                Throw New NoCurrentPickListLocationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_RackCode") Then
                    Throw New ExpressionFoundException("RackCode")
                End If
                m_RackCode = Value
                DirtyFields("RackCode") = "RackCode"
                AssignmentParams.Item("@param_RackCode") = Value
            Else
                Throw New NoCurrentPickListLocationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any integer is accepted. Nothing in this class derives or checks its value.
    ''' </summary>
    Public Property AutoOrder() As Integer
        Get
            If Not (IsAffected) Then
                Return m_AutoOrder
            Else
                Throw New NoCurrentPickListLocationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_AutoOrder") Then
                    Throw New ExpressionFoundException("AutoOrder")
                End If
                m_AutoOrder = Value
                DirtyFields("AutoOrder") = "AutoOrder"
                AssignmentParams.Item("@param_AutoOrder") = Value
            Else
                Throw New NoCurrentPickListLocationException
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Names the table "PickListLocation" once the base constructor has run.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, _
                                Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "PickListLocation"
    End Sub
    ''' <summary>
    ''' Forwards the condition, connection, transaction and lock flag, then names the table.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, _
                      ByVal Connection As IDbConnection, _
                      Optional ByVal Transaction As IDbTransaction = Nothing, _
                                Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "PickListLocation"
    End Sub


#End Region

#Region "Setting Field Values"
    ''' <summary>
    ''' Loads the five PickListLocation columns from the current reader row. Each non-NULL value
    ''' overwrites its field, and each NULL leaves the field as it was.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal matches column names case-insensitively if no exact match is found in
            ' SqlDataReader, but the names here match the table's spelling directly.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterMode")) Then
                m_MasterMode = CType(Reader.GetValue(Reader.GetOrdinal("MasterMode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Code")) Then
                m_Code = CType(Reader.GetValue(Reader.GetOrdinal("Code")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then
                m_LocationId = CType(Reader.GetValue(Reader.GetOrdinal("LocationId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then
                m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoOrder")) Then
                ' AutoOrder is the last column read. Any earlier failure leaves it at its previous
                ' value.
                m_AutoOrder = CType(Reader.GetValue(Reader.GetOrdinal("AutoOrder")), Integer)
            End If
        Catch ex As System.IndexOutOfRangeException
            ' Reports a missing column with Table as "PickListLocation" after closing the reader.
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            ' Every other exception closes the reader first and is then rethrown to the caller.
            Reader.Close()
            Throw ex
        End Try
    End Sub
#End Region

End Class
#End Region
