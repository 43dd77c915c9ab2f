' Maps one row of the TallyLinkDetail table onto five typed fields, tracking changes through
' members inherited from GenericWrapper. Setters store the value, mark the column in DirtyFields
' and queue "@param_" plus the column name in AssignmentParams. Getters and setters throw
' NoCurrentTallyLinkDetailException while IsAffected is true. SetFieldValuesToFieldMembers loads
' the fields from a reader without marking them dirty, and SetProperties and GetProperties move
' several columns at once through a Hashtable keyed by column name.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Exception

''' <summary>
''' Because the class is MustInherit, instances come only from derived classes through the protected
''' constructors.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericTallyLinkDetail
    Inherits GenericWrapper

    ''' <summary>
    ''' These are cached column values. Each one holds Nothing or False until a setter or a reader
    ''' load assigns it.
    ''' </summary>
    Private m_ModuleName As String
    Private m_Title As String
    Private m_DefaultLedgerName As String
    Private m_LedgerName As String
    Private m_LinkThis As Boolean

    Public Property ModuleName() As String
        Get
            If Not IsAffected Then
                Return m_ModuleName
            Else
                Throw New NoCurrentTallyLinkDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' A plain value is refused when ExpressionParams already holds an entry for
                ' ModuleName. Every setter in this class has the same guard.
                If ExpressionParams.ContainsKey("@param_ModuleName") Then Throw New ExpressionFoundException("ModuleName")
                m_ModuleName = Value
                DirtyFields("ModuleName") = "ModuleName"
                AssignmentParams("@param_ModuleName") = Value
            Else
                Throw New NoCurrentTallyLinkDetailException
            End If
        End Set
    End Property

    Public Property Title() As String
        Get
            If Not IsAffected Then
                Return m_Title
            Else
                Throw New NoCurrentTallyLinkDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Title") Then Throw New ExpressionFoundException("Title")
                m_Title = Value
                DirtyFields("Title") = "Title"
                AssignmentParams("@param_Title") = Value
            Else
                Throw New NoCurrentTallyLinkDetailException
            End If
        End Set
    End Property

    Public Property DefaultLedgerName() As String
        Get
            If Not IsAffected Then
                Return m_DefaultLedgerName
            Else
                Throw New NoCurrentTallyLinkDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultLedgerName") Then Throw New ExpressionFoundException("DefaultLedgerName")
                m_DefaultLedgerName = Value
                DirtyFields("DefaultLedgerName") = "DefaultLedgerName"
                AssignmentParams("@param_DefaultLedgerName") = Value
            Else
                Throw New NoCurrentTallyLinkDetailException
            End If
        End Set
    End Property

    Public Property LedgerName() As String
        Get
            If Not IsAffected Then
                Return m_LedgerName
            Else
                Throw New NoCurrentTallyLinkDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LedgerName") Then Throw New ExpressionFoundException("LedgerName")
                m_LedgerName = Value
                DirtyFields("LedgerName") = "LedgerName"
                AssignmentParams("@param_LedgerName") = Value
            Else
                Throw New NoCurrentTallyLinkDetailException
            End If
        End Set
    End Property

    Public Property LinkThis() As Boolean
        Get
            If Not IsAffected Then
                Return m_LinkThis
            Else
                Throw New NoCurrentTallyLinkDetailException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LinkThis") Then Throw New ExpressionFoundException("LinkThis")
                m_LinkThis = Value
                DirtyFields("LinkThis") = "LinkThis"
                AssignmentParams("@param_LinkThis") = Value
            Else
                Throw New NoCurrentTallyLinkDetailException
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor has returned.
        Me.Table = "TallyLinkDetail"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "TallyLinkDetail"
    End Sub

    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column leaves the field unchanged; for example, a NULL LinkThis keeps False
            ' on a fresh object. Fields are written directly, so nothing is queued as a change.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleName")) Then m_ModuleName = CType(Reader.GetValue(Reader.GetOrdinal("ModuleName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Title")) Then m_Title = CType(Reader.GetValue(Reader.GetOrdinal("Title")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultLedgerName")) Then m_DefaultLedgerName = CType(Reader.GetValue(Reader.GetOrdinal("DefaultLedgerName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("LedgerName")) Then m_LedgerName = CType(Reader.GetValue(Reader.GetOrdinal("LedgerName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("LinkThis")) Then m_LinkThis = CType(Reader.GetValue(Reader.GetOrdinal("LinkThis")), Boolean)
        Catch IndexExcp As System.IndexOutOfRangeException
            ' A missing column makes GetOrdinal throw IndexOutOfRangeException. The reader is
            ' closed and the error is reported with the column and table names. Other errors also
            ' close the reader, while a successful load leaves it open.
            Reader.Close()
            Throw New System.ApplicationException("The Field " + IndexExcp.Message + " does not exist in table " + Table)
        Catch ex As System.Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Queues each entry as a pending write without updating the cached fields and without the
    ''' setters' IsAffected and expression checks. For example, after "Ledger Name" is set here,
    ''' LedgerName still returns its old value.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim strProperty As String
        Try
            For Each strProperty In PropertyTable.Keys
                DirtyFields(Replace(strProperty.ToString(), " ", "")) = "" + Replace(strProperty.ToString(), " ", "") + ""
                ' Dirty mark and parameter both drop spaces: "Ledger Name" is marked "LedgerName"
                ' and queued as "@param_LedgerName".
                AssignmentParams("@param_" + Replace(strProperty.ToString(), " ", "")) = PropertyTable(strProperty)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim GetPropertyTable As New Hashtable
        Dim CurrentType As Type
        Dim PropertyInformation As Reflection.PropertyInfo
        Dim strProperty As String
        Try
            CurrentType = Me.GetType()
            ' Copying the keys first lets the second loop write into PropertyTable, which cannot
            ' be done while enumerating that same table's Keys.
            For Each strProperty In PropertyTable.Keys
                GetPropertyTable.Add(strProperty, PropertyTable(strProperty))
            Next
            For Each strProperty In GetPropertyTable.Keys
                ' Spaces are dropped only for the lookup. For example, "Default Ledger Name" is
                ' read through the DefaultLedgerName getter, and the result is stored back under
                ' the original key.
                PropertyInformation = CurrentType.GetProperty(Replace(strProperty, " ", ""))
                If Not PropertyInformation Is Nothing Then
                    PropertyTable(strProperty) = PropertyInformation.GetValue(Me, Nothing)
                Else
                    ' An unmatched key stops the loop, and any entries already filled stay in
                    ' place.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(strProperty, " ", "") + " in type TallyLinkDetail", Replace(strProperty, " ", ""), "TallyLinkDetail")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
