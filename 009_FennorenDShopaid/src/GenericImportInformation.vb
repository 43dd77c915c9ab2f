<Serializable()> _
Public MustInherit Class GenericImportInformation
    Inherits GenericWrapper

#Region "Class Members"

    ''' <summary>
    ''' Backing fields, one per column; until a row is loaded or a setter runs, the numbers are 0,
    ''' the strings Nothing and the dates DateTime.MinValue.
    ''' </summary>
    Private m_Id As Int32
    Private m_UserName As String
    ''' <summary>
    ''' Import date and time are kept as two separate DateTime columns; each setter and the reader
    ''' handle them independently, and nothing here combines them.
    ''' </summary>
    Private m_DateofImport As DateTime
    Private m_TimeofImport As DateTime
    Private m_Master As String
    ''' <summary>
    ''' Row counters are plain Int32 values; nothing in this class checks their range, so a negative
    ''' count is accepted and queued like any other value.
    ''' </summary>
    Private m_NoOfRowsInserted As Int32
    Private m_NoOfRowsModified As Int32
    Private m_SystemName As String

#End Region

#Region "Class Properties"

    ''' <summary>
    ''' Every property follows the same guard, store, mark and queue sequence, so a new column needs
    ''' a field, a property and a reader line kept in step.
    ''' </summary>
    Public Property Id() As Int32
        Get
            If Not IsAffected Then Return m_Id Else Throw New NoCurrentImportInformationException()
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                ' Assigning a literal to a column that already has an expression parameter is
                ' rejected before the field changes, keeping the two parameter sets from both
                ' naming the same column.
                If ExpressionParams.ContainsKey("@param_Id") Then Throw New ExpressionFoundException("Id")
                m_Id = Value
                ' The DirtyFields entry uses the exact column name, and the AssignmentParams key
                ' adds the "@param_" prefix to it; the two must match the names used for this
                ' column elsewhere.
                DirtyFields("Id") = "Id"
                AssignmentParams("@param_Id") = Value
            Else
                Throw New NoCurrentImportInformationException()
            End If
        End Set
    End Property
    Public Property UserName() As String
        Get
            If Not IsAffected Then Return m_UserName Else Throw New NoCurrentImportInformationException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then Throw New ExpressionFoundException("UserName")
                m_UserName = Value
                DirtyFields("UserName") = "UserName"
                AssignmentParams("@param_UserName") = Value
            Else
                Throw New NoCurrentImportInformationException()
            End If
        End Set
    End Property
    Public Property DateofImport() As DateTime
        Get
            ' Getters throw rather than return stale data while IsAffected is true, so even a read
            ' needs a current record.
            If Not IsAffected Then Return m_DateofImport Else Throw New NoCurrentImportInformationException()
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                ' The key keeps the column's lowercase "of" ("@param_DateofImport"), so a key
                ' spelled with a different case would not match the ExpressionParams lookup if
                ' that collection compares keys exactly.
                If ExpressionParams.ContainsKey("@param_DateofImport") Then Throw New ExpressionFoundException("DateofImport")
                m_DateofImport = Value
                DirtyFields("DateofImport") = "DateofImport"
                AssignmentParams("@param_DateofImport") = Value
            Else
                Throw New NoCurrentImportInformationException()
            End If
        End Set
    End Property
    Public Property TimeofImport() As DateTime
        Get
            If Not IsAffected Then Return m_TimeofImport Else Throw New NoCurrentImportInformationException()
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TimeofImport") Then Throw New ExpressionFoundException("TimeofImport")
                m_TimeofImport = Value
                DirtyFields("TimeofImport") = "TimeofImport"
                AssignmentParams("@param_TimeofImport") = Value
            Else
                Throw New NoCurrentImportInformationException()
            End If
        End Set
    End Property
    Public Property Master() As String
        Get
            If Not IsAffected Then Return m_Master Else Throw New NoCurrentImportInformationException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Master") Then Throw New ExpressionFoundException("Master")
                m_Master = Value
                DirtyFields("Master") = "Master"
                AssignmentParams("@param_Master") = Value
            Else
                Throw New NoCurrentImportInformationException()
            End If
        End Set
    End Property
    Public Property NoOfRowsInserted() As Int32
        Get
            If Not IsAffected Then Return m_NoOfRowsInserted Else Throw New NoCurrentImportInformationException()
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoOfRowsInserted") Then Throw New ExpressionFoundException("NoOfRowsInserted")
                m_NoOfRowsInserted = Value
                DirtyFields("NoOfRowsInserted") = "NoOfRowsInserted"
                AssignmentParams("@param_NoOfRowsInserted") = Value
            Else
                Throw New NoCurrentImportInformationException()
            End If
        End Set
    End Property
    Public Property NoOfRowsModified() As Int32
        Get
            If Not IsAffected Then Return m_NoOfRowsModified Else Throw New NoCurrentImportInformationException()
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoOfRowsModified") Then Throw New ExpressionFoundException("NoOfRowsModified")
                m_NoOfRowsModified = Value
                DirtyFields("NoOfRowsModified") = "NoOfRowsModified"
                AssignmentParams("@param_NoOfRowsModified") = Value
            Else
                Throw New NoCurrentImportInformationException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' SystemName and the other string columns accept Nothing, which is stored and queued without
    ''' conversion.
    ''' </summary>
    Public Property SystemName() As String
        Get
            If Not IsAffected Then Return m_SystemName Else Throw New NoCurrentImportInformationException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SystemName") Then Throw New ExpressionFoundException("SystemName")
                m_SystemName = Value
                DirtyFields("SystemName") = "SystemName"
                AssignmentParams("@param_SystemName") = Value
            Else
                Throw New NoCurrentImportInformationException()
            End If
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Create new instance
    ''' </summary>
    ''' <param name="Connection">Database connection</param>
    ''' <param name="Transaction">Database transaction</param>
    ''' <remarks>
    ''' In case of failure to initialize, record state will be read only.
    ''' </remarks>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned after MyBase.New because VB requires the base constructor call to be
        ' the first statement.
        Table = "ImportInformation"
    End Sub
    ''' <summary>
    ''' Initialize current instance
    ''' </summary>
    ''' <param name="Condition">Where clause condition</param>
    ''' <param name="Connection">Database connection</param>
    ''' <param name="Transaction">Database transaction</param>
    ''' <param name="IsLockRequired">Lock record so nobody can access the record or just wants to read it</param>
    ''' <remarks>
    ''' In case of failure to initialize, record state will be read only.
    ''' </remarks>
    Protected Sub New( _
        ByVal Condition As String, _
        ByVal Connection As IDbConnection, _
        Optional ByVal Transaction As IDbTransaction = Nothing, _
        Optional ByVal IsLockRequired As Boolean = False)

        ' Condition, transaction and lock flag go straight to the base constructor; this class
        ' adds only the table name afterwards.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Must stay identical to the table name in the other constructor.
        Table = "ImportInformation"

    End Sub
    ''' <summary>
    ''' Assign field values to their corresponding local field
    ''' </summary>
    ''' <param name="Reader">Access to field values</param>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Reads each column by name, so the select list may be in any order, but every one of the
        ' eight columns must be present or GetOrdinal fails and the exception propagates.
        Try
            ' A DBNull column is skipped, leaving the member's previous value: loading a row with
            ' a null Master into a fresh instance leaves m_Master as Nothing.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            ' CType converts the boxed reader value; a column whose stored value cannot convert to
            ' DateTime makes the load fail here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DateofImport")) Then m_DateofImport = CType(Reader.GetValue(Reader.GetOrdinal("DateofImport")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TimeofImport")) Then m_TimeofImport = CType(Reader.GetValue(Reader.GetOrdinal("TimeofImport")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Master")) Then m_Master = CType(Reader.GetValue(Reader.GetOrdinal("Master")), String)
            ' Fields are assigned directly, bypassing the setters, so a loaded row produces no
            ' DirtyFields or AssignmentParams entries and the IsAffected check is not applied.
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfRowsInserted")) Then m_NoOfRowsInserted = CType(Reader.GetValue(Reader.GetOrdinal("NoOfRowsInserted")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfRowsModified")) Then m_NoOfRowsModified = CType(Reader.GetValue(Reader.GetOrdinal("NoOfRowsModified")), Int32)
            ' Conversion happens column by column, so a failure on a later column leaves the
            ' earlier members already updated.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then m_SystemName = CType(Reader.GetValue(Reader.GetOrdinal("SystemName")), String)
        Catch oException As Exception
            Throw oException
        End Try
    End Sub

#End Region

End Class
