' Maps one row of the EventDetails table onto fourteen typed properties for derived classes, and
' adds two shared helpers that delete rows. SetFieldValuesToFieldMembers fills the private members
' from an IDataReader and skips columns that are DBNull. Each setter records its column in
' DirtyFields and its value in AssignmentParams, keyed "@param_" plus the column name. A setter
' refuses to run when ExpressionParams already holds that key. Every property throws
' NoCurrentEventDetailsException while IsAffected is true. The DeleteAll overloads need no
' instance: they configure a caller-supplied command and return the number of rows affected.
Option Explicit On
Imports Fennoren
''' <summary>
''' This class provides fields and methods to access and work on columns and records of table EventDetails. For easier, safer and less errorprone oopsdata layer access use classes derived from this class instead of direct access. 
''' </summary>
<System.Serializable()> Public MustInherit Class GenericEventDetails
    Inherits GenericWrapper

#Region "BackingMembers"
    ''' <summary>
    ''' These members are written by the reader loader and by the setters. A DBNull column leaves
    ''' its member at its previous or default value: 0 for Integer, Nothing for String, and Date's
    ''' default for the two Date members.
    ''' </summary>
    Private m_EventID As Integer
    Private m_Type As Integer
    Private m_EventDate As Date
    Private m_EventTime As Date
    Private m_Description As String
    Private m_ProductCode As Integer
    Private m_CustomerCode As Integer
    Private m_SupplierCode As String
    Private m_BillNumber As String
    Private m_UserName As String
    Private m_ProductName As String
    Private m_CustomerName As String
    Private m_SupplierName As String
    Private m_GRNNo As Integer
#End Region

#Region "PublicProperties"

    ''' <summary>
    ''' The same guard applies to the getter and the setter of all fourteen properties. While
    ''' IsAffected is true, reading or writing EventID throws NoCurrentEventDetailsException, and
    ''' the getter never reaches m_EventID.
    ''' </summary>
    Public Property EventID() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_EventID
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' This runs before any state changes. An expression already registered under
                ' "@param_EventID" makes the assignment throw, and the member, DirtyFields and
                ' AssignmentParams are left as they were.
                If Me.ExpressionParams.ContainsKey("@param_EventID") Then
                    Throw New Fennoren.ExpressionFoundException("EventID")
                End If
                m_EventID = Value
                ' The key and the value are both the column name, so repeated assignments rewrite
                ' a single entry. The "@param_" key on the next line matches the one tested in
                ' ExpressionParams above.
                Me.DirtyFields.Item("EventID") = "EventID"
                Me.AssignmentParams("@param_EventID") = Value
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Set
    End Property

    Public Property Type() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Type
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Type") Then
                    Throw New Fennoren.ExpressionFoundException("Type")
                End If
                m_Type = Value
                Me.DirtyFields.Item("Type") = "Type"
                Me.AssignmentParams("@param_Type") = Value
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' EventDate and EventTime are separate Date members that are loaded and assigned
    ''' independently. Nothing in this class combines them or strips the time or date part from
    ''' either one.
    ''' </summary>
    Public Property EventDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_EventDate
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Get

        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_EventDate") Then
                    Throw New Fennoren.ExpressionFoundException("EventDate")
                End If
                m_EventDate = Value
                Me.DirtyFields.Item("EventDate") = "EventDate"
                Me.AssignmentParams("@param_EventDate") = Value
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Set
    End Property

    Public Property EventTime() As Date
        Get
            If Not Me.IsAffected Then
                Return m_EventTime
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Get

        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_EventTime") Then
                    Throw New Fennoren.ExpressionFoundException("EventTime")
                End If
                m_EventTime = Value
                Me.DirtyFields.Item("EventTime") = "EventTime"
                Me.AssignmentParams("@param_EventTime") = Value
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Set
    End Property

    Public Property Description() As String
        Get
            If Not Me.IsAffected Then
                Return m_Description
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New Fennoren.ExpressionFoundException("Description")
                End If
                m_Description = Value
                Me.DirtyFields.Item("Description") = "Description"
                Me.AssignmentParams("@param_Description") = Value
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Set
    End Property

    Public Property ProductCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New Fennoren.ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = Value
                Me.DirtyFields.Item("ProductCode") = "ProductCode"
                Me.AssignmentParams("@param_ProductCode") = Value
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Set
    End Property

    Public Property CustomerCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    Throw New Fennoren.ExpressionFoundException("CustomerCode")
                End If
                m_CustomerCode = Value
                Me.DirtyFields.Item("CustomerCode") = "CustomerCode"
                Me.AssignmentParams("@param_CustomerCode") = Value
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SupplierCode is typed String, whereas ProductCode and CustomerCode are Integer. Its value
    ''' therefore goes into AssignmentParams as a String.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not Me.IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New Fennoren.ExpressionFoundException("SupplierCode")
                End If
                m_SupplierCode = Value
                Me.DirtyFields.Item("SupplierCode") = "SupplierCode"
                Me.AssignmentParams("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Set
    End Property

    Public Property BillNumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_BillNumber
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BillNumber") Then
                    Throw New Fennoren.ExpressionFoundException("BillNumber")
                End If
                m_BillNumber = Value
                Me.DirtyFields.Item("BillNumber") = "BillNumber"
                Me.AssignmentParams("@param_BillNumber") = Value
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Set
    End Property

    Public Property UserName() As String
        Get
            If Not Me.IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New Fennoren.ExpressionFoundException("UserName")
                End If
                m_UserName = Value
                Me.DirtyFields.Item("UserName") = "UserName"
                Me.AssignmentParams("@param_UserName") = Value
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Set
    End Property

    Public Property ProductName() As String
        Get
            If Not Me.IsAffected Then
                Return m_ProductName
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ProductName") Then
                    Throw New Fennoren.ExpressionFoundException("ProductName")
                End If
                m_ProductName = Value
                Me.DirtyFields.Item("ProductName") = "ProductName"
                Me.AssignmentParams("@param_ProductName") = Value
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Set
    End Property

    Public Property CustomerName() As String
        Get
            If Not Me.IsAffected Then
                Return m_CustomerName
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CustomerName") Then
                    Throw New Fennoren.ExpressionFoundException("CustomerName")
                End If
                m_CustomerName = Value
                Me.DirtyFields.Item("CustomerName") = "CustomerName"
                Me.AssignmentParams("@param_CustomerName") = Value
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Set
    End Property

    Public Property SupplierName() As String
        Get
            If Not Me.IsAffected Then
                Return m_SupplierName
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SupplierName") Then
                    Throw New Fennoren.ExpressionFoundException("SupplierName")
                End If
                m_SupplierName = Value
                Me.DirtyFields.Item("SupplierName") = "SupplierName"
                Me.AssignmentParams("@param_SupplierName") = Value
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Set
    End Property

    Public Property GRNNo() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_GRNNo
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GRNNo") Then
                    Throw New Fennoren.ExpressionFoundException("GRNNo")
                End If
                ' Worked example: setting GRNNo = 17 stores 17 in m_GRNNo, sets
                ' DirtyFields("GRNNo") to "GRNNo" and sets AssignmentParams("@param_GRNNo") to 17.
                ' A later assignment of 18 replaces both entries.
                m_GRNNo = Value
                Me.DirtyFields.Item("GRNNo") = "GRNNo"
                Me.AssignmentParams("@param_GRNNo") = Value
            Else
                Throw New NoCurrentEventDetailsException()
            End If
        End Set
    End Property

#End Region

#Region "CommonMethods"

    ''' <summary>
    ''' Table is set after the base constructor has returned, so during MyBase.New it does not yet
    ''' hold "EventDetails".
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "EventDetails"
    End Sub
    ''' <summary>
    ''' Condition, Connection, Transaction and IsLockRequired go to the base constructor as given.
    ''' Table is then set as in the other overload.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "EventDetails"
    End Sub
#End Region

    ''' <summary>
    ''' The loader writes the backing members directly rather than through the setters, so loading a
    ''' row marks nothing dirty and adds no AssignmentParams entries. Columns are read in a fixed
    ''' order. If one column fails, the members before it already hold the new row's values and
    ''' those after it keep their old ones.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not (Reader.IsDBNull(Reader.GetOrdinal("EventID"))) Then
                m_EventID = CInt(Reader.GetValue(Reader.GetOrdinal("EventID")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Type"))) Then
                m_Type = CInt(Reader.GetValue(Reader.GetOrdinal("Type")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("EventDate"))) Then
                ' CDate returns a Date value unchanged. A string value would be parsed using the
                ' current culture's date format.
                m_EventDate = CDate(Reader.GetValue(Reader.GetOrdinal("EventDate")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("EventTime"))) Then
                m_EventTime = CDate(Reader.GetValue(Reader.GetOrdinal("EventTime")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Description"))) Then
                m_Description = CStr(Reader.GetValue(Reader.GetOrdinal("Description")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ProductCode"))) Then
                m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("CustomerCode"))) Then
                m_CustomerCode = CInt(Reader.GetValue(Reader.GetOrdinal("CustomerCode")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SupplierCode"))) Then
                m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("BillNumber"))) Then
                m_BillNumber = CStr(Reader.GetValue(Reader.GetOrdinal("BillNumber")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("UserName"))) Then
                m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ProductName"))) Then
                m_ProductName = CStr(Reader.GetValue(Reader.GetOrdinal("ProductName")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("CustomerName"))) Then
                m_CustomerName = CStr(Reader.GetValue(Reader.GetOrdinal("CustomerName")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SupplierName"))) Then
                m_SupplierName = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierName")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("GRNNo"))) Then
                ' CInt rounds non-integral values half to even, so 2.5 becomes 2. A value out of
                ' Integer range throws and is handled by the general Catch.
                m_GRNNo = CInt(Reader.GetValue(Reader.GetOrdinal("GRNNo")))
            End If
        Catch ie As System.IndexOutOfRangeException
            ' The reader is closed before the rethrow so that it is not left open on failure. On
            ' success this method leaves the reader open for the caller. The exception's message
            ' text is placed where the field name goes.
            Reader.Close()
            Throw New System.ApplicationException("The Field " & ie.Message & " does not exist in table " & Me.Table)
        Catch t As System.Exception
            ' Other failures, such as conversion errors from CInt, CStr or CDate, close the reader
            ' and rethrow the same exception object.
            Reader.Close()
            Throw t
        End Try
    End Sub

    ''' <summary>
    ''' The command's Connection, CommandText and Transaction are all overwritten, so any earlier
    ''' settings on Cmd are lost. The statement has no WHERE clause and removes every row in
    ''' EventDetails. The method does not open Con, and passing Nothing for Trans runs the command
    ''' outside any explicit transaction.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Cmd As System.Data.IDbCommand, ByVal Con As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing) As Integer
        Try
            Dim myCmdString As String = "DELETE FROM EventDetails"
            With Cmd
                .Connection = Con
                .CommandText = myCmdString
                .Transaction = Trans
                ' ExecuteNonQuery returns the number of rows deleted. An empty table gives 0.
                Return .ExecuteNonQuery()
            End With
        Catch t As System.Exception
            ' Failures are rethrown unchanged, and Cmd keeps the settings assigned above.
            Throw t
        End Try
    End Function

    ''' <summary>
    ''' Condition is appended verbatim after WHERE, so it must be a complete SQL boolean expression
    ''' in the syntax of the connected provider. An empty Condition leaves a bare WHERE at the end
    ''' of the statement.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As System.Data.IDbCommand, ByVal Con As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing) As Integer
        Try
            ' Worked example: a Condition of "Type = 3" produces "DELETE FROM EventDetails WHERE
            ' Type = 3", which removes only the rows whose Type column equals 3.
            Dim myCmdString As String = "DELETE FROM EventDetails WHERE " & Condition
            With Cmd
                .Connection = Con
                .CommandText = myCmdString
                .Transaction = Trans
                Return .ExecuteNonQuery()
            End With
        Catch t As System.Exception
            ' Errors pass through to the caller unchanged, and the returned count is the
            ' provider's affected-row count.
            Throw t
        End Try
    End Function
End Class
