' Maps one row of the TableMaster table onto typed fields and tracks pending writes through
' members inherited from GenericWrapper. Each property getter returns its cached field. Each
' setter stores the value, records the column in DirtyFields and queues it in AssignmentParams
' under "@param_" plus the column name. Getters and setters both throw while IsAffected is true.
' SetFieldValuesToFieldMembers fills the fields from a data reader without marking anything dirty,
' while SetProperties and GetProperties let a caller write or read several columns at once through
' a Hashtable keyed by column name.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Exception

''' <summary>
''' Because the class is MustInherit, only a derived class can be created, through one of the
''' protected constructors below.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericTableMaster
    Inherits GenericWrapper

    ''' <summary>
    ''' These are cached column values. Each one holds its type's default (0, Nothing, False or
    ''' Date.MinValue) until a setter or a reader load assigns it.
    ''' </summary>
    Private m_TableCode As Integer
    Private m_TableName As String
    Private m_TotalSeats As Integer
    Private m_SalesRep As Integer
    Private m_DeliveryType As Integer
    Private m_CreationDate As Date
    Private m_ModifiedDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean
    Private m_HallCode As Integer

    ''' <summary>
    ''' Every property in this class follows this pattern. A read or write throws
    ''' NoCurrentTableMasterException while IsAffected is true. A write also throws
    ''' ExpressionFoundException if ExpressionParams already holds an entry for the same column, so
    ''' a column with an expression queued cannot also be given a plain value here.
    ''' </summary>
    Public Property TableCode() As Integer
        Get
            If Not IsAffected Then
                Return m_TableCode
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TableCode") Then Throw New ExpressionFoundException("TableCode")
                m_TableCode = Value
                ' The same column name is used as the key in DirtyFields and, with the "@param_"
                ' prefix, in AssignmentParams, so the dirty mark and the queued value refer to one
                ' column.
                DirtyFields("TableCode") = "TableCode"
                AssignmentParams("@param_TableCode") = Value
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Set
    End Property

    Public Property TableName() As String
        Get
            If Not IsAffected Then
                Return m_TableName
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TableName") Then Throw New ExpressionFoundException("TableName")
                m_TableName = Value
                DirtyFields("TableName") = "TableName"
                AssignmentParams("@param_TableName") = Value
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Set
    End Property

    Public Property TotalSeats() As Integer
        Get
            If Not IsAffected Then
                Return m_TotalSeats
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalSeats") Then Throw New ExpressionFoundException("TotalSeats")
                m_TotalSeats = Value
                DirtyFields("TotalSeats") = "TotalSeats"
                AssignmentParams("@param_TotalSeats") = Value
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Set
    End Property

    Public Property SalesRep() As Integer
        Get
            If Not IsAffected Then
                Return m_SalesRep
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesRep") Then Throw New ExpressionFoundException("SalesRep")
                m_SalesRep = Value
                DirtyFields("SalesRep") = "SalesRep"
                AssignmentParams("@param_SalesRep") = Value
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Set
    End Property

    Public Property DeliveryType() As Integer
        Get
            If Not IsAffected Then
                Return m_DeliveryType
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DeliveryType") Then Throw New ExpressionFoundException("DeliveryType")
                m_DeliveryType = Value
                DirtyFields("DeliveryType") = "DeliveryType"
                AssignmentParams("@param_DeliveryType") = Value
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Set
    End Property

    Public Property CreationDate() As Date
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then Throw New ExpressionFoundException("CreationDate")
                m_CreationDate = Value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = Value
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw New ExpressionFoundException("ModifiedDate")
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then Throw New ExpressionFoundException("CreatedbyUser")
                m_CreatedbyUser = Value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then Throw New ExpressionFoundException("ModifiedbyUser")
                m_ModifiedbyUser = Value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Set
    End Property

    Public Property isActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then Throw New ExpressionFoundException("isActive")
                m_isActive = Value
                DirtyFields("isActive") = "isActive"
                AssignmentParams("@param_isActive") = Value
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Set
    End Property

    Public Property HallCode() As Integer
        Get
            If Not IsAffected Then
                Return m_HallCode
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HallCode") Then Throw New ExpressionFoundException("HallCode")
                m_HallCode = Value
                DirtyFields("HallCode") = "HallCode"
                AssignmentParams("@param_HallCode") = Value
            Else
                Throw New NoCurrentTableMasterException
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New has returned, so the base constructor runs
        ' before Table holds "TableMaster".
        Me.Table = "TableMaster"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired pass to the base unchanged. As in the other
        ' constructor, Table is set only afterwards.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "TableMaster"
    End Sub

    ''' <summary>
    ''' Copies the current row of Reader into the cached fields by looking each column up by name.
    ''' Derived classes may override this method.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column is skipped and leaves the field at the value it already held; for
            ' example, a NULL TotalSeats keeps 0 on a fresh object. Values go straight into the
            ' fields, bypassing the setters, so nothing is marked dirty or queued and IsAffected
            ' is not checked.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TableCode")) Then m_TableCode = CType(Reader.GetValue(Reader.GetOrdinal("TableCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TableName")) Then m_TableName = CType(Reader.GetValue(Reader.GetOrdinal("TableName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalSeats")) Then m_TotalSeats = CType(Reader.GetValue(Reader.GetOrdinal("TotalSeats")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesRep")) Then m_SalesRep = CType(Reader.GetValue(Reader.GetOrdinal("SalesRep")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DeliveryType")) Then m_DeliveryType = CType(Reader.GetValue(Reader.GetOrdinal("DeliveryType")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("HallCode")) Then m_HallCode = CType(Reader.GetValue(Reader.GetOrdinal("HallCode")), Integer)
        Catch IndexExcp As System.IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for an unknown column name. The reader is
            ' closed and the error is reported again with the exception message and the Table
            ' name.
            Reader.Close()
            Throw New System.ApplicationException("The Field " + IndexExcp.Message + " does not exist in table " + Table)
        Catch ex As System.Exception
            ' Any other failure also closes the reader before rethrowing. A successful load leaves
            ' the reader open for the caller.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Queues each Hashtable entry as a pending column write but leaves the cached fields alone, so
    ''' a getter still returns the old value afterwards. It skips the IsAffected and
    ''' ExpressionParams checks that the setters make. Each key is read into a String variable, so
    ''' keys must be strings.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim strProperty As String
        Try
            For Each strProperty In PropertyTable.Keys
                ' The dirty mark and the parameter name both drop the key's spaces. For example,
                ' "Total Seats" is marked dirty as "TotalSeats" and queued as "@param_TotalSeats".
                DirtyFields(Replace(strProperty.ToString(), " ", "")) = "" + Replace(strProperty.ToString(), " ", "") + ""
                AssignmentParams("@param_" + Replace(strProperty.ToString(), " ", "")) = PropertyTable(strProperty)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills each key's value in place by reading the property of that name, with spaces removed,
    ''' through reflection. Because the read goes through the getter, the IsAffected check applies.
    ''' Lookup uses Me.GetType(), so properties declared on a derived class are found as well.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim GetPropertyTable As New Hashtable
        Dim CurrentType As Type
        Dim PropertyInformation As Reflection.PropertyInfo
        Dim strProperty As String
        Try
            CurrentType = Me.GetType()
            ' The keys are copied into a second table first because assigning into PropertyTable
            ' while enumerating its own Keys would throw InvalidOperationException.
            For Each strProperty In PropertyTable.Keys
                GetPropertyTable.Add(strProperty, PropertyTable(strProperty))
            Next
            For Each strProperty In GetPropertyTable.Keys
                ' For example, the key "Total Seats" looks up TotalSeats, and the result is stored
                ' back under "Total Seats". GetProperty matches names case-sensitively, so
                ' "totalseats" is not found.
                PropertyInformation = CurrentType.GetProperty(Replace(strProperty, " ", ""))
                If Not PropertyInformation Is Nothing Then
                    PropertyTable(strProperty) = PropertyInformation.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the loop. Entries already filled for earlier keys keep
                    ' their new values, and Hashtable enumeration order decides which entries
                    ' those are.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(strProperty, " ", "") + " in type TableMaster", Replace(strProperty, " ", ""), "TableMaster")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
