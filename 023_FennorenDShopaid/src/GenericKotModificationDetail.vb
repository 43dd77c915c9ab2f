' Carries one KotModificationDetails row of eight columns, including an Id, a status integer, two
' dates and several strings, as guarded properties over the GenericWrapper base. Setters record
' each change as a DirtyFields entry plus an "@param_" value in AssignmentParams, and they refuse
' any column that already has an entry in ExpressionParams. SetFieldValuesToFieldMembers fills the
' backing fields from a reader without touching those collections. All property access throws
' NoCurrentKotModificationDetailException once IsAffected is True. The only way shown to queue a
' change is through the setters.
Imports Fennoren.DShopaid.Exceptions
Imports System.Data


<Serializable()> _
Public MustInherit Class GenericKotModificationDetail
Inherits GenericWrapper

    Dim m_Id As Integer
    Public Property [Id]() As Integer
        Get
            If IsAffected = False Then
                Return m_Id
            Else
                Throw New NoCurrentKotModificationDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New ExpressionFoundException("Id")
                Else
                    m_Id = Value
                    DirtyFields("Id") = "Id"
                    AssignmentParams("@param_Id") = Value
                End If
            Else
                Throw New NoCurrentKotModificationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' KOTChangeStatus is stored as a bare Integer and nothing here checks its values.
    ''' </summary>
    Dim m_KOTChangeStatus As Integer
    Public Property [KOTChangeStatus]() As Integer
        Get
            If IsAffected = False Then
                Return m_KOTChangeStatus
            Else
                Throw New NoCurrentKotModificationDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_KOTChangeStatus") Then
                    Throw New ExpressionFoundException("KOTChangeStatus")
                Else
                    m_KOTChangeStatus = Value
                    DirtyFields("KOTChangeStatus") = "KOTChangeStatus"
                    AssignmentParams("@param_KOTChangeStatus") = Value
                End If
            Else
                Throw New NoCurrentKotModificationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Transactiontime and KOTDate stay Date.MinValue on a new instance when their columns are
    ''' NULL.
    ''' </summary>
    Dim m_Transactiontime As Date
    Public Property [Transactiontime]() As Date
        Get
            If IsAffected = False Then
                Return m_Transactiontime
            Else
                Throw New NoCurrentKotModificationDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Transactiontime") Then
                    Throw New ExpressionFoundException("Transactiontime")
                Else
                    m_Transactiontime = Value
                    DirtyFields("Transactiontime") = "Transactiontime"
                    AssignmentParams("@param_Transactiontime") = Value
                End If
            Else
                Throw New NoCurrentKotModificationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String fields stay Nothing on a new instance when their column is NULL, so readers of
    ''' KOTNumber, Remarks, UserName or SystemName must allow for Nothing.
    ''' </summary>
    Dim m_KOTNumber As String
    Public Property [KOTNumber]() As String
        Get
            If IsAffected = False Then
                Return m_KOTNumber
            Else
                Throw New NoCurrentKotModificationDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' The expression check comes first, so a rejected assignment changes neither
                ' m_KOTNumber nor either collection.
                If ExpressionParams.ContainsKey("@param_KOTNumber") Then
                    Throw New ExpressionFoundException("KOTNumber")
                Else
                    m_KOTNumber = Value
                    DirtyFields("KOTNumber") = "KOTNumber"
                    AssignmentParams("@param_KOTNumber") = Value
                End If
            Else
                Throw New NoCurrentKotModificationDetailException
            End If
        End Set
    End Property

    Dim m_KOTDate As Date
    Public Property [KOTDate]() As Date
        Get
            If IsAffected = False Then
                Return m_KOTDate
            Else
                Throw New NoCurrentKotModificationDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_KOTDate") Then
                    Throw New ExpressionFoundException("KOTDate")
                Else
                    m_KOTDate = Value
                    DirtyFields("KOTDate") = "KOTDate"
                    AssignmentParams("@param_KOTDate") = Value
                End If
            Else
                Throw New NoCurrentKotModificationDetailException
            End If
        End Set
    End Property

    Dim m_Remarks As String
    Public Property [Remarks]() As String
        Get
            If IsAffected = False Then
                Return m_Remarks
            Else
                Throw New NoCurrentKotModificationDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentKotModificationDetailException
            End If
        End Set
    End Property

    Dim m_UserName As String
    Public Property [UserName]() As String
        Get
            If IsAffected = False Then
                Return m_UserName
            Else
                Throw New NoCurrentKotModificationDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = Value
                    DirtyFields("UserName") = "UserName"
                    AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentKotModificationDetailException
            End If
        End Set
    End Property

    Dim m_SystemName As String
    Public Property [SystemName]() As String
        Get
            If IsAffected = False Then
                Return m_SystemName
            Else
                Throw New NoCurrentKotModificationDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SystemName") Then
                    Throw New ExpressionFoundException("SystemName")
                Else
                    m_SystemName = Value
                    DirtyFields("SystemName") = "SystemName"
                    AssignmentParams("@param_SystemName") = Value
                End If
            Else
                Throw New NoCurrentKotModificationDetailException
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table gets the plural "KotModificationDetails", unlike the singular class name, and only
        ' after MyBase.New returns.
        Table = "KotModificationDetails"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base unchanged; this constructor adds
    ''' only the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "KotModificationDetails"
    End Sub

    ''' <summary>
    ''' Loads all eight columns by name from the reader's current row. It writes the fields
    ''' directly, so no column is marked dirty and IsAffected is not consulted. NULL columns are
    ''' skipped.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                ' The Object from GetValue is converted implicitly to Integer; a value that cannot
                ' convert falls to the second Catch.
                m_Id = Reader.GetValue(Reader.GetOrdinal("Id"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("KOTChangeStatus")) Then
                m_KOTChangeStatus = Reader.GetValue(Reader.GetOrdinal("KOTChangeStatus"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) Then
                m_Transactiontime = Reader.GetValue(Reader.GetOrdinal("Transactiontime"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("KOTNumber")) Then
                m_KOTNumber = Reader.GetValue(Reader.GetOrdinal("KOTNumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("KOTDate")) Then
                m_KOTDate = Reader.GetValue(Reader.GetOrdinal("KOTDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then
                m_SystemName = Reader.GetValue(Reader.GetOrdinal("SystemName"))
            End If
        Catch err As IndexOutOfRangeException
            ' A column absent from the result set makes GetOrdinal raise IndexOutOfRangeException;
            ' the reader is closed and the message is rebuilt to include the table name.
            Reader.Close()
            Throw New ApplicationException("The Field " + err.Message + " does not exist in table " + Table)
        Catch err As Exception
            ' Other errors also close the reader before rethrowing, so a failed load ends that
            ' reader's use; a successful load leaves it open for the caller.
            Reader.Close()
            Throw err
        End Try
    End Sub

End Class
