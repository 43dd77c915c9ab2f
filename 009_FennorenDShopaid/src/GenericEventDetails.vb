' Maps one row of the EventDetails table onto typed members and tracks which members a caller has
' changed. Every property getter and setter first checks the inherited IsAffected flag and throws
' NoCurrentEventDetailsException when it is True. A setter then refuses the field if
' ExpressionParams already holds its @param_ key; otherwise it stores the value, marks the field
' in DirtyFields and queues the value in AssignmentParams. Rows arrive through
' SetFieldValuesToFieldMembers, which writes the members directly and so records nothing as
' changed. The two shared DeleteAll functions need no instance: they run a DELETE on the caller's
' command, connection and optional transaction and return the row count.
Option Strict On

Imports System.Data

''' <summary>
''' MustInherit, so only a derived class can be created. The protected constructors and the
''' overridable reader method are its hooks into GenericWrapper.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericEventDetails
    Inherits GenericWrapper

#Region "Member Variables"

    ''' <summary>
    ''' Backing values for the public properties, filled either by a setter or by
    ''' SetFieldValuesToFieldMembers. Until one of those runs they hold the type defaults: 0 for
    ''' Integer, Nothing for String, and 1 Jan 0001 for Date.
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

#Region "Properties"

#Region "Public Properties"
    Public Property EventID() As Integer
        Get
            ' Reading is guarded as well as writing. While IsAffected is True, even returning the
            ' cached member throws.
            If Not IsAffected Then
                Return m_EventID
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is tested before the expression check, so when both conditions hold the
            ' caller gets NoCurrentEventDetailsException, not ExpressionFoundException.
            If Not IsAffected Then
                Dim FieldName As String = "EventID"
                ' A field already bound to an expression parameter cannot also take a plain value.
                ' The throw comes before any assignment, so the member, DirtyFields and
                ' AssignmentParams keep their previous contents.
                If ExpressionParams.ContainsKey("@param_EventID") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    ' Example: setting EventID to 5 stores 5 here, puts "EventID" under key
                    ' "EventID" in DirtyFields and 5 under "@param_EventID" in AssignmentParams. A
                    ' later set to 7 writes the same keys again, so each collection still holds
                    ' one entry for the field, now 7.
                    m_EventID = Value
                    DirtyFields.Item("EventID") = FieldName
                    AssignmentParams.Item("@param_EventID") = Value
                End If
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Set
    End Property
    Public Property Type() As Integer
        Get
            If Not IsAffected Then
                Return m_Type
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                Dim FieldName As String = "Type"
                If ExpressionParams.ContainsKey("@param_Type") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_Type = Value
                    DirtyFields.Item("Type") = FieldName
                    AssignmentParams.Item("@param_Type") = Value
                End If
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Set
    End Property
    ''' <summary>
    ''' EventDate and EventTime are separate Date members. Neither setter strips the time or the
    ''' date part, so the whole Date passed in is stored and queued.
    ''' </summary>
    Public Property EventDate() As Date
        Get
            If Not IsAffected Then
                Return m_EventDate
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                Dim FieldName As String = "EventDate"
                If ExpressionParams.ContainsKey("@param_EventDate") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_EventDate = Value
                    DirtyFields.Item("EventDate") = FieldName
                    AssignmentParams.Item("@param_EventDate") = Value
                End If
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Set
    End Property
    Public Property EventTime() As Date
        Get
            If Not IsAffected Then
                Return m_EventTime
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                Dim FieldName As String = "EventTime"
                If ExpressionParams.ContainsKey("@param_EventTime") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_EventTime = Value
                    DirtyFields.Item("EventTime") = FieldName
                    AssignmentParams.Item("@param_EventTime") = Value
                End If
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String properties accept Nothing, which is stored and queued like any other value and read
    ''' back as Nothing.
    ''' </summary>
    Public Property Description() As String
        Get
            If Not IsAffected Then
                Return m_Description
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                Dim FieldName As String = "Description"
                If ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_Description = Value
                    DirtyFields.Item("Description") = FieldName
                    AssignmentParams.Item("@param_Description") = Value
                End If
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ProductCode and CustomerCode are Integer, while SupplierCode below is a String, so the three
    ''' code properties do not take the same kind of value.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                Dim FieldName As String = "ProductCode"
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_ProductCode = Value
                    DirtyFields.Item("ProductCode") = FieldName
                    AssignmentParams.Item("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Set
    End Property
    Public Property CustomerCode() As Integer
        Get
            If Not IsAffected Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                Dim FieldName As String = "CustomerCode"
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_CustomerCode = Value
                    DirtyFields.Item("CustomerCode") = FieldName
                    AssignmentParams.Item("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Set
    End Property
    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                Dim FieldName As String = "SupplierCode"
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_SupplierCode = Value
                    DirtyFields.Item("SupplierCode") = FieldName
                    AssignmentParams.Item("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Set
    End Property
    Public Property BillNumber() As String
        Get
            If Not IsAffected Then
                Return m_BillNumber
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                Dim FieldName As String = "BillNumber"
                If ExpressionParams.ContainsKey("@param_BillNumber") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_BillNumber = Value
                    DirtyFields.Item("BillNumber") = FieldName
                    AssignmentParams.Item("@param_BillNumber") = Value
                End If
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Set
    End Property
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                Dim FieldName As String = "UserName"
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_UserName = Value
                    DirtyFields.Item("UserName") = FieldName
                    AssignmentParams.Item("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ProductName, CustomerName and SupplierName are set and tracked independently. Nothing here
    ''' keeps them consistent with ProductCode, CustomerCode or SupplierCode.
    ''' </summary>
    Public Property ProductName() As String
        Get
            If Not IsAffected Then
                Return m_ProductName
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                Dim FieldName As String = "ProductName"
                If ExpressionParams.ContainsKey("@param_ProductName") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_ProductName = Value
                    DirtyFields.Item("ProductName") = FieldName
                    AssignmentParams.Item("@param_ProductName") = Value
                End If
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Set
    End Property
    Public Property CustomerName() As String
        Get
            If Not IsAffected Then
                Return m_CustomerName
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                Dim FieldName As String = "CustomerName"
                If ExpressionParams.ContainsKey("@param_CustomerName") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_CustomerName = Value
                    DirtyFields.Item("CustomerName") = FieldName
                    AssignmentParams.Item("@param_CustomerName") = Value
                End If
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Set
    End Property
    Public Property SupplierName() As String
        Get
            If Not IsAffected Then
                Return m_SupplierName
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                Dim FieldName As String = "SupplierName"
                If ExpressionParams.ContainsKey("@param_SupplierName") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_SupplierName = Value
                    DirtyFields.Item("SupplierName") = FieldName
                    AssignmentParams.Item("@param_SupplierName") = Value
                End If
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Set
    End Property
    Public Property GRNNo() As Integer
        Get
            If Not IsAffected Then
                Return m_GRNNo
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                Dim FieldName As String = "GRNNo"
                If ExpressionParams.ContainsKey("@param_GRNNo") Then
                    Throw New ExpressionFoundException(FieldName)
                Else
                    m_GRNNo = Value
                    DirtyFields.Item("GRNNo") = FieldName
                    AssignmentParams.Item("@param_GRNNo") = Value
                End If
            Else
                Throw New NoCurrentEventDetailsException
            End If
        End Set
    End Property
#End Region

#Region "Protected Properties"
#End Region

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Table is assigned after MyBase.New returns. The name EventDetails is therefore in place for
    ''' every later call, but not while the base constructor itself runs.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "EventDetails"
    End Sub
    ''' <summary>
    ''' Condition, the optional transaction and IsLockRequired are passed unchanged to the
    ''' GenericWrapper constructor, and Table is set only afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                        Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "EventDetails"
    End Sub


#End Region

#Region "Private Methods"
#End Region

#Region "Protected Methods"


    ''' <summary>
    ''' Copies the current row of a reader the caller has already advanced. Each column is looked up
    ''' by name, so column order in the query does not matter, but all 14 names must be present or
    ''' GetOrdinal throws.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column is skipped, leaving the member at its previous value: the default on a
            ' fresh object, or the earlier row's value if this instance loads again.
            If Not Reader.IsDBNull(Reader.GetOrdinal("EventID")) Then
                ' Writing the member instead of the property bypasses the IsAffected and
                ' expression checks and adds nothing to DirtyFields or AssignmentParams.
                m_EventID = CType(Reader.GetValue(Reader.GetOrdinal("EventID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Type")) Then
                ' CType on the boxed value also converts other numeric types. A column returned as
                ' Int64 loads if its value fits in Integer and throws OverflowException otherwise.
                m_Type = CType(Reader.GetValue(Reader.GetOrdinal("Type")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("EventDate")) Then
                m_EventDate = CType(Reader.GetValue(Reader.GetOrdinal("EventDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("EventTime")) Then
                m_EventTime = CType(Reader.GetValue(Reader.GetOrdinal("EventTime")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then
                m_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then
                m_BillNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductName")) Then
                m_ProductName = CType(Reader.GetValue(Reader.GetOrdinal("ProductName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerName")) Then
                m_CustomerName = CType(Reader.GetValue(Reader.GetOrdinal("CustomerName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierName")) Then
                m_SupplierName = CType(Reader.GetValue(Reader.GetOrdinal("SupplierName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GRNNo")) Then
                m_GRNNo = CType(Reader.GetValue(Reader.GetOrdinal("GRNNo")), Integer)
            End If
        Catch E As Exception
            ' Exceptions such as a missing column or a failed conversion go back to the caller.
            ' Members assigned before the failing column keep their new values, so a load can be
            ' partial.
            Throw E
        End Try
    End Sub
#End Region

#Region "Shared Methods"

    ''' <summary>
    ''' Removes every row of EventDetails using the caller's already open connection and returns the
    ''' count ExecuteNonQuery reports, which is 0 for an empty table.
    ''' </summary>
    Public Overloads Shared Function DeleteAll(ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, _
                                     Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            Dim QueryText As String = "DELETE " & _
                                      "FROM EventDetails"


            With Cmd

                ' The caller's command is changed in place and keeps this connection, text and
                ' transaction after the call.
                .Connection = Con
                .CommandText = QueryText
                ' Trans defaults to Nothing, which replaces any transaction already attached to
                ' Cmd. Pass the open transaction to delete inside it.
                .Transaction = Trans

                Dim RecordCount As Integer = .ExecuteNonQuery

                Return RecordCount

            End With
        Catch E As Exception
            Throw E
        End Try
    End Function
    ''' <summary>
    ''' Like the overload above but restricted by Condition, a SQL fragment appended after WHERE
    ''' exactly as given, with no parameters.
    ''' </summary>
    Public Overloads Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, _
                                               Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            ' The trailing space after EventDetails separates it from WHERE. With Condition "Type
            ' = 3" the text becomes "DELETE FROM EventDetails WHERE Type = 3". An empty Condition
            ' leaves a bare WHERE the database rejects, so use the first overload to clear the
            ' table.
            Dim QueryText As String = "DELETE " & _
                                      "FROM EventDetails " & _
                                      "WHERE " & Condition


            With Cmd

                .Connection = Con
                .CommandText = QueryText
                .Transaction = Trans

                ' Returns the number of rows that matched Condition and were deleted, 0 when none
                ' match.
                Dim RecordCount As Integer = .ExecuteNonQuery

                Return RecordCount

            End With
        Catch E As Exception
            Throw E
        End Try
    End Function


#End Region

End Class
