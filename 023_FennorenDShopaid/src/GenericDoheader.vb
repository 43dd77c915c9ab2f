Option Explicit On
Option Strict On

Imports Fennoren
Imports Fennoren.DShopaid.GenericModule
Imports Fennoren.Win.Shopaid
Imports System.Data.Common
Imports System.Data
Imports System.Collections


''' <summary>
''' Row wrapper for the Doheader table, built on GenericWrapper. Values arrive in two ways:
''' SetFieldValuesToFieldMembers copies a reader row straight into the m_ members, while the
''' property setters and SetProperties record pending writes in DirtyFields and AssignmentParams.
''' GetProperties reads values back by name through reflection. Every getter and setter refuses
''' while IsAffected is true, and a column bound in ExpressionParams refuses a plain value.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericDoheader
    Inherits GenericWrapper

#Region " Data "

' Member Properties Declaration

    Private m_DODate As DateTime
    ''' <summary>
    ''' Each member starts at its type's default (Nothing, 0 or DateTime.MinValue) and keeps it
    ''' until a non-NULL column is loaded or a setter runs.
    ''' </summary>
    Private m_DOTime As DateTime
    Private m_DONo As Integer
    Private m_DoSeries As String
    Private m_Suppliercode As String
    Private m_Customercode As Integer
    Private m_PONumber As String
    Private m_PoDate As DateTime
    Private m_PoGroupID As Integer
    Private m_OrgDoNumber As String
    Private m_OrgDoDate As DateTime
    Private m_DoGroupid As Integer
    Private m_Username As String
    Private m_Systemname As String
    Private m_PrintCount As Integer
    Private m_TransNo As String
    Private m_TransactionValidity As Integer
    Private m_LastModifiedOn As DateTime
    Private m_LastModifiedUser As String
    Private m_LastModifiedMachineName As String
    Private m_ModifiedCount As Integer
    Private m_Remarks As String

    ' Member Properties Assignment

    Public Property DODate() As DateTime
    	Get
            ' A read fails here rather than returning a stale value, so callers must test
            ' IsAffected before reading any field.
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		' The getter returns the member as last loaded or set. Values queued through
    		' SetProperties do not show here, because that method does not write the members.
    		Return m_DODate
    	End Get
    	Set(ByVal Value As DateTime)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		' A field cannot carry both an expression and a plain value. The check runs before
    		' anything is changed, so a refused assignment leaves the member, DirtyFields and
    		' AssignmentParams as they were.
    		If Me.ExpressionParams.ContainsKey("@param_DODate") Then Throw New ExpressionFoundException("DODate")
    		' The member changes before the dirty entry is recorded, so the getter sees the new
    		' value at once, whether or not the queued write is ever used.
    		m_DODate = Value
            ' The field name is the DirtyFields key, and setting it twice keeps one entry. Its
            ' value repeats the name.
            DirtyFields.Item("DODate") = "DODate"
    		' The key must match the "@param_<Name>" form checked above. If either spelling
    		' changes, the expression guard stops seeing this field.
    		Me.AssignmentParams.Item("@param_DODate") = Value
    	End Set
    End Property

    ''' <summary>
    ''' DOTime has its own member, parameter and dirty key, so setting it leaves DODate and its
    ''' pending assignment untouched.
    ''' </summary>
    Public Property DOTime() As DateTime
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_DOTime
    	End Get
    	Set(ByVal Value As DateTime)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_DOTime") Then Throw New ExpressionFoundException("DOTime")
    		m_DOTime = Value
            DirtyFields.Item("DOTime") = "DOTime"
    		Me.AssignmentParams.Item("@param_DOTime") = Value
    	End Set
    End Property

    Public Property DONo() As Integer
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_DONo
    	End Get
    	Set(ByVal Value As Integer)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_DONo") Then Throw New ExpressionFoundException("DONo")
    		' After DONo is set to 12, the getter returns 12 at once and AssignmentParams holds 12
    		' under "@param_DONo".
    		m_DONo = Value
            DirtyFields.Item("DONo") = "DONo"
    		Me.AssignmentParams.Item("@param_DONo") = Value
    	End Set
    End Property

    Public Property DoSeries() As String
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_DoSeries
    	End Get
    	Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_DoSeries") Then Throw New ExpressionFoundException("DoSeries")
    		' Nothing and empty strings are accepted as is. No trimming or length check is applied
    		' before the value is queued.
    		m_DoSeries = Value
            DirtyFields.Item("DoSeries") = "DoSeries"
    		Me.AssignmentParams.Item("@param_DoSeries") = Value
    	End Set
    End Property

    Public Property Suppliercode() As String
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_Suppliercode
    	End Get
    	Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_Suppliercode") Then Throw New ExpressionFoundException("Suppliercode")
    		' Suppliercode is a String while Customercode is an Integer, so a supplier code keeps
    		' leading zeros: "007" stays "007".
    		m_Suppliercode = Value
            DirtyFields.Item("Suppliercode") = "Suppliercode"
    		Me.AssignmentParams.Item("@param_Suppliercode") = Value
    	End Set
    End Property

    Public Property Customercode() As Integer
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_Customercode
    	End Get
    	Set(ByVal Value As Integer)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_Customercode") Then Throw New ExpressionFoundException("Customercode")
    		m_Customercode = Value
            DirtyFields.Item("Customercode") = "Customercode"
    		Me.AssignmentParams.Item("@param_Customercode") = Value
    	End Set
    End Property

    Public Property PONumber() As String
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_PONumber
    	End Get
    	Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_PONumber") Then Throw New ExpressionFoundException("PONumber")
    		m_PONumber = Value
            DirtyFields.Item("PONumber") = "PONumber"
    		Me.AssignmentParams.Item("@param_PONumber") = Value
    	End Set
    End Property

    Public Property PoDate() As DateTime
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_PoDate
    	End Get
    	Set(ByVal Value As DateTime)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		' No relation between PoDate and DODate is enforced, and each date is stored as given.
    		If Me.ExpressionParams.ContainsKey("@param_PoDate") Then Throw New ExpressionFoundException("PoDate")
    		m_PoDate = Value
            DirtyFields.Item("PoDate") = "PoDate"
    		Me.AssignmentParams.Item("@param_PoDate") = Value
    	End Set
    End Property

    Public Property PoGroupID() As Integer
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_PoGroupID
    	End Get
    	Set(ByVal Value As Integer)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_PoGroupID") Then Throw New ExpressionFoundException("PoGroupID")
    		m_PoGroupID = Value
            DirtyFields.Item("PoGroupID") = "PoGroupID"
    		Me.AssignmentParams.Item("@param_PoGroupID") = Value
    	End Set
    End Property

    Public Property OrgDoNumber() As String
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_OrgDoNumber
    	End Get
    	Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_OrgDoNumber") Then Throw New ExpressionFoundException("OrgDoNumber")
    		m_OrgDoNumber = Value
            DirtyFields.Item("OrgDoNumber") = "OrgDoNumber"
    		Me.AssignmentParams.Item("@param_OrgDoNumber") = Value
    	End Set
    End Property

    Public Property OrgDoDate() As DateTime
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_OrgDoDate
    	End Get
    	Set(ByVal Value As DateTime)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_OrgDoDate") Then Throw New ExpressionFoundException("OrgDoDate")
    		m_OrgDoDate = Value
            DirtyFields.Item("OrgDoDate") = "OrgDoDate"
    		Me.AssignmentParams.Item("@param_OrgDoDate") = Value
    	End Set
    End Property

    Public Property DoGroupid() As Integer
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_DoGroupid
    	End Get
    	Set(ByVal Value As Integer)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_DoGroupid") Then Throw New ExpressionFoundException("DoGroupid")
    		m_DoGroupid = Value
            DirtyFields.Item("DoGroupid") = "DoGroupid"
    		Me.AssignmentParams.Item("@param_DoGroupid") = Value
    	End Set
    End Property

    Public Property Username() As String
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_Username
    	End Get
    	Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_Username") Then Throw New ExpressionFoundException("Username")
    		m_Username = Value
            DirtyFields.Item("Username") = "Username"
    		Me.AssignmentParams.Item("@param_Username") = Value
    	End Set
    End Property

    Public Property Systemname() As String
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_Systemname
    	End Get
    	Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_Systemname") Then Throw New ExpressionFoundException("Systemname")
    		m_Systemname = Value
            DirtyFields.Item("Systemname") = "Systemname"
    		Me.AssignmentParams.Item("@param_Systemname") = Value
    	End Set
    End Property

    Public Property PrintCount() As Integer
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_PrintCount
    	End Get
    	Set(ByVal Value As Integer)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_PrintCount") Then Throw New ExpressionFoundException("PrintCount")
    		' The setter stores the count it is given and does not add to the previous value. To
    		' raise the count from 3, the caller sets 4.
    		m_PrintCount = Value
            DirtyFields.Item("PrintCount") = "PrintCount"
    		Me.AssignmentParams.Item("@param_PrintCount") = Value
    	End Set
    End Property

    Public Property TransNo() As String
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_TransNo
    	End Get
    	Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
    		m_TransNo = Value
            DirtyFields.Item("TransNo") = "TransNo"
    		Me.AssignmentParams.Item("@param_TransNo") = Value
    	End Set
    End Property

    Public Property TransactionValidity() As Integer
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_TransactionValidity
    	End Get
    	Set(ByVal Value As Integer)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") Then Throw New ExpressionFoundException("TransactionValidity")
    		' TransactionValidity is stored as given, with no range checked here.
    		m_TransactionValidity = Value
            DirtyFields.Item("TransactionValidity") = "TransactionValidity"
    		Me.AssignmentParams.Item("@param_TransactionValidity") = Value
    	End Set
    End Property

    Public Property LastModifiedOn() As DateTime
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_LastModifiedOn
    	End Get
    	Set(ByVal Value As DateTime)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_LastModifiedOn") Then Throw New ExpressionFoundException("LastModifiedOn")
    		' No setter in this class touches LastModifiedOn, LastModifiedUser,
    		' LastModifiedMachineName or ModifiedCount. Changing another column leaves them as
    		' they were unless the caller assigns them too.
    		m_LastModifiedOn = Value
            DirtyFields.Item("LastModifiedOn") = "LastModifiedOn"
    		Me.AssignmentParams.Item("@param_LastModifiedOn") = Value
    	End Set
    End Property

    Public Property LastModifiedUser() As String
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_LastModifiedUser
    	End Get
    	Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_LastModifiedUser") Then Throw New ExpressionFoundException("LastModifiedUser")
    		m_LastModifiedUser = Value
            DirtyFields.Item("LastModifiedUser") = "LastModifiedUser"
    		Me.AssignmentParams.Item("@param_LastModifiedUser") = Value
    	End Set
    End Property

    Public Property LastModifiedMachineName() As String
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_LastModifiedMachineName
    	End Get
    	Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_LastModifiedMachineName") Then Throw New ExpressionFoundException("LastModifiedMachineName")
    		m_LastModifiedMachineName = Value
            DirtyFields.Item("LastModifiedMachineName") = "LastModifiedMachineName"
    		Me.AssignmentParams.Item("@param_LastModifiedMachineName") = Value
    	End Set
    End Property

    Public Property ModifiedCount() As Integer
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		Return m_ModifiedCount
    	End Get
    	Set(ByVal Value As Integer)
            If IsAffected Then Throw New NoCurrentDoHeaderException()
    		If Me.ExpressionParams.ContainsKey("@param_ModifiedCount") Then Throw New ExpressionFoundException("ModifiedCount")
    		' As with PrintCount, the number is stored as passed, not incremented.
    		m_ModifiedCount = Value
            DirtyFields.Item("ModifiedCount") = "ModifiedCount"
    		Me.AssignmentParams.Item("@param_ModifiedCount") = Value
    	End Set
    End Property

    Public Property Remarks() As String
    	Get
            If IsAffected Then Throw New NoCurrentDoHeaderException
    		Return m_Remarks
    	End Get
    	Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentDoHeaderException
    		If Me.ExpressionParams.ContainsKey("@param_Remarks") Then Throw New ExpressionFoundException("Remarks")
    		m_Remarks = Value
            DirtyFields.Item("Remarks") = "Remarks"
    		Me.AssignmentParams.Item("@param_Remarks") = Value
    	End Set
    End Property

#End Region

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so anything the base constructor does runs
    ''' before Table names Doheader.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Both constructors assign the same table name, so a rename must be made in both places.
        Me.Table = "Doheader"
    End Sub
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed straight to the base constructor. Any
    ''' loading or locking they trigger happens there.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "Doheader"
    End Sub

#Region " Populate Field Values to Field Members - SetFieldValuesToFieldMembers Function"

    ''' <summary>
    ''' The reader must be on a row, and its result set must contain all 21 columns named here.
    ''' GetOrdinal throws for a missing column, and the copy stops at that point. A NULL column
    ''' leaves its member unchanged, so a string keeps Nothing, a number keeps 0 and a date keeps
    ''' DateTime.MinValue, unless the member was filled earlier. Values are written to the members
    ''' directly, so nothing loaded here is marked dirty or queued in AssignmentParams.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Unlike a failed read elsewhere that closes its reader, this method leaves the reader
        ' open on failure, and the caller still holds it.
        Try
            ' GetOrdinal is called twice per column, once for the NULL test and once for the read.
            ' Both calls return the same ordinal, so the order of columns in the result set does
            ' not matter.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DODate")) Then
                ' CDate accepts a DateTime column as is. A text column is parsed with the current
                ' culture.
                m_DODate = CDate(Reader.GetValue(Reader.GetOrdinal("DODate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DOTime")) Then
                m_DOTime = CDate(Reader.GetValue(Reader.GetOrdinal("DOTime")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DONo")) Then
                ' CInt rounds a decimal column to the nearest even integer, so 2.5 becomes 2 and
                ' 3.5 becomes 4. A value outside the Integer range throws OverflowException.
                m_DONo = CInt(Reader.GetValue(Reader.GetOrdinal("DONo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DoSeries")) Then
                ' CStr turns a non-text column into text, so a numeric DoSeries of 12 loads as
                ' "12".
                m_DoSeries = CStr(Reader.GetValue(Reader.GetOrdinal("DoSeries")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) Then
                m_Suppliercode = CStr(Reader.GetValue(Reader.GetOrdinal("Suppliercode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customercode")) Then
                ' A text column of digits converts, so "42" loads as 42. Text that is not a number
                ' throws InvalidCastException and stops the copy at this column.
                m_Customercode = CInt(Reader.GetValue(Reader.GetOrdinal("Customercode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then
                m_PONumber = CStr(Reader.GetValue(Reader.GetOrdinal("PONumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PoDate")) Then
                m_PoDate = CDate(Reader.GetValue(Reader.GetOrdinal("PoDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PoGroupID")) Then
                m_PoGroupID = CInt(Reader.GetValue(Reader.GetOrdinal("PoGroupID")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgDoNumber")) Then
                m_OrgDoNumber = CStr(Reader.GetValue(Reader.GetOrdinal("OrgDoNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgDoDate")) Then
                m_OrgDoDate = CDate(Reader.GetValue(Reader.GetOrdinal("OrgDoDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DoGroupid")) Then
                m_DoGroupid = CInt(Reader.GetValue(Reader.GetOrdinal("DoGroupid")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Username")) Then
                m_Username = CStr(Reader.GetValue(Reader.GetOrdinal("Username")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Systemname")) Then
                m_Systemname = CStr(Reader.GetValue(Reader.GetOrdinal("Systemname")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then
                ' A NULL PrintCount leaves the member at 0 on a fresh object, and the getter
                ' cannot tell that apart from a stored 0.
                m_PrintCount = CInt(Reader.GetValue(Reader.GetOrdinal("PrintCount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                m_TransactionValidity = CInt(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedOn")) Then
                m_LastModifiedOn = CDate(Reader.GetValue(Reader.GetOrdinal("LastModifiedOn")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) Then
                m_LastModifiedUser = CStr(Reader.GetValue(Reader.GetOrdinal("LastModifiedUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedMachineName")) Then
                m_LastModifiedMachineName = CStr(Reader.GetValue(Reader.GetOrdinal("LastModifiedMachineName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedCount")) Then
                m_ModifiedCount = CInt(Reader.GetValue(Reader.GetOrdinal("ModifiedCount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                ' Remarks is read last. A failure on any earlier column means every member after
                ' that point keeps its previous value.
                m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
            End If
        Catch ex As Exception
            ' Any failure is passed on to the caller. Members already copied keep their new
            ' values.
            Throw ex
        End Try
    End Sub

#End Region

#Region " Properties "

#Region " Property-Set of Doheader "

    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyKey As String
        Try
            ' Keys are taken as String, so a key of any other type fails with an invalid cast
            ' before anything is recorded for it.
            For Each PropertyKey In PropertyTable.Keys
                ' The expression guard runs for each key before that key is recorded. A refusal
                ' stops the loop, and earlier keys stay recorded.
                If Me.ExpressionParams.ContainsKey("@param_" & Replace(PropertyKey.ToString(), " ", "")) Then Throw New ExpressionFoundException(Replace(PropertyKey.ToString(), " ", ""))
                ' Keys that differ only in spaces, such as "Print Count" and "PrintCount", map to
                ' the same field. Whichever one the Hashtable enumerates later wins, and that
                ' order is not defined.
                DirtyFields.Item(Replace(PropertyKey.ToString(), " ", "")) = "" & Replace(PropertyKey.ToString(), " ", "") & ""
                ' The value is stored without conversion, so a string "5" given for PrintCount is
                ' queued as a string, not as an Integer.
                AssignmentParams.Item("@param_" & Replace(PropertyKey.ToString(), " ", "")) = PropertyTable.Item(PropertyKey)
            Next
        Catch ex As Exception
            ' The caught exception object is rethrown, and nothing recorded before it is undone.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Fills each existing key with the current value of the property whose name is the key with
    ''' spaces removed. For example, "Print Count" is filled from PrintCount. Keys not in the table
    ''' are not added.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' Although PropertyTable is passed ByRef, the method never replaces it. It writes into the
        ' caller's own table.
        Dim PropertyKey As String
        Dim ComboPropertyKey As String
        Dim PropertyInfo As Reflection.PropertyInfo
        ' Me.GetType is the concrete derived type, so public properties declared by a subclass can
        ' be read too.
        Dim ThisType As Type = Me.GetType
        Dim tableMemberTable As New Hashtable
        Try
            ' The keys are copied into a second table first. Writing to PropertyTable.Item while
            ' enumerating PropertyTable.Keys would make the enumerator throw
            ' InvalidOperationException.
            For Each PropertyKey In PropertyTable.Keys
                tableMemberTable.Add(PropertyKey, PropertyTable.Item(PropertyKey))
            Next
            For Each ComboPropertyKey In tableMemberTable.Keys
                ' GetProperty matches names case-sensitively, so "dono" is not found even though
                ' DONo exists.
                PropertyInfo = ThisType.GetProperty(Replace(ComboPropertyKey, " ", ""))
                ' Any public property can be read this way, inherited ones included, not only the
                ' column properties declared in this class.
                If Not PropertyInfo Is Nothing Then
                    ' The getter runs through reflection. If IsAffected is true,
                    ' NoCurrentDoHeaderException arrives wrapped in a TargetInvocationException
                    ' rather than directly.
                    PropertyTable.Item(ComboPropertyKey) = PropertyInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop. Keys handled before it already hold their
                    ' new values, and later keys keep the values the caller supplied.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(ComboPropertyKey, " ", "") & " in type Doheader", Replace(ComboPropertyKey, " ", ""), "Doheader")
                End If
            Next
        Catch ex As Exception
            ' Whether the failure is an unknown name or a getter refusing, the caller receives it
            ' after some keys may already hold fetched values.
            Throw ex
        End Try
    End Sub

#End Region

#End Region

End Class
