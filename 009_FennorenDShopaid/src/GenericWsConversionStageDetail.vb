''' <summary>
''' Abstract base for a row of the WsConversionStageDetail table, built on GenericWrapper. Each
''' constructor calls the base constructor and then names the table. Rows read through an
''' IDataReader reach the private fields through SetFieldValuesToFieldMembers, which bypasses the
''' property setters. All public properties follow one pattern: while IsAffected is true, both get
''' and set throw NoCurrentWsConversionStageDetailException. A successful set updates the field,
''' DirtyFields and AssignmentParams together, and a set is refused when ExpressionParams already
''' holds that field's parameter, so a setter never adds a plain value beside an expression.
''' </summary>
<System.Serializable()> _
Public MustInherit Class GenericWsConversionStageDetail
    Inherits GenericWrapper
#Region "Member Variables"
    ''' <summary>
    ''' These are backing fields. A column read as DBNull leaves its field unchanged, so a fresh
    ''' object keeps 0, Nothing or the default Date.
    ''' </summary>
    Private m_Stage As Integer
    Private m_FileType As String
    Private m_TransactionDate As Date
    Private m_MissingFileName As String
    Private m_Status As String
    Private m_Id As Integer
#End Region
#Region "Data Members Public Interface"
    ' Every number and text properties have to be validated
    ' for SQL Injections!!!
    Public Property Stage() As Integer
        Get
            ' Reads are blocked as well as writes while IsAffected is true.
            If Not IsAffected Then
                Return m_Stage
            Else
                Throw New NoCurrentWsConversionStageDetailException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                ' The check comes before any change, so a refused set leaves the field,
                ' DirtyFields and AssignmentParams as they were.
                If ExpressionParams.ContainsKey("@param_Stage") Then
                    Throw New ExpressionFoundException("Stage")
                Else
                    m_Stage = (value)
                    ' DirtyFields is keyed by the column name, with the name itself as the value.
                    ' The parameter key on the next line is that name with the prefix '@param_',
                    ' the same key tested in ExpressionParams.
                    DirtyFields.Item("Stage") = "Stage"
                    AssignmentParams("@param_Stage") = value
                End If
            Else
                Throw New NoCurrentWsConversionStageDetailException
            End If
        End Set
    End Property

    Public Property FileType() As String
        Get
            If Not IsAffected Then
                Return m_FileType
            Else
                Throw New NoCurrentWsConversionStageDetailException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FileType") Then
                    Throw New ExpressionFoundException("FileType")
                Else
                    ' String setters store the value as given, Nothing included. Nothing here
                    ' trims, length-checks or escapes it.
                    m_FileType = (value)
                    DirtyFields.Item("FileType") = "FileType"
                    AssignmentParams("@param_FileType") = value
                End If
            Else
                Throw New NoCurrentWsConversionStageDetailException
            End If
        End Set
    End Property

    Public Property TransactionDate() As Date
        Get
            If Not IsAffected Then
                Return m_TransactionDate
            Else
                Throw New NoCurrentWsConversionStageDetailException
            End If
        End Get
        Set(ByVal value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionDate") Then
                    Throw New ExpressionFoundException("TransactionDate")
                Else
                    ' TransactionDate follows the same steps. The column, the DirtyFields key and
                    ' the parameter all use the spelling 'TransactionDate'.
                    m_TransactionDate = (value)
                    DirtyFields.Item("TransactionDate") = "TransactionDate"
                    AssignmentParams("@param_TransactionDate") = value
                End If
            Else
                Throw New NoCurrentWsConversionStageDetailException
            End If
        End Set
    End Property

    Public Property MissingFileName() As String
        Get
            If Not IsAffected Then
                Return m_MissingFileName
            Else
                Throw New NoCurrentWsConversionStageDetailException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MissingFileName") Then
                    Throw New ExpressionFoundException("MissingFileName")
                Else
                    m_MissingFileName = (value)
                    DirtyFields.Item("MissingFileName") = "MissingFileName"
                    AssignmentParams("@param_MissingFileName") = value
                End If
            Else
                Throw New NoCurrentWsConversionStageDetailException
            End If
        End Set
    End Property

    Public Property Status() As String
        Get
            If Not IsAffected Then
                Return m_Status
            Else
                Throw New NoCurrentWsConversionStageDetailException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Status") Then
                    Throw New ExpressionFoundException("Status")
                Else
                    m_Status = (value)
                    DirtyFields.Item("Status") = "Status"
                    AssignmentParams("@param_Status") = value
                End If
            Else
                Throw New NoCurrentWsConversionStageDetailException
            End If
        End Set
    End Property

    Public Property Id() As Integer
        Get
            If Not IsAffected Then
                Return m_Id
            Else
                Throw New NoCurrentWsConversionStageDetailException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New ExpressionFoundException("Id")
                Else
                    ' Id can be written like every other column. The setter does not treat it as a
                    ' key or block changes to it.
                    m_Id = (value)
                    DirtyFields.Item("Id") = "Id"
                    AssignmentParams("@param_Id") = value
                End If
            Else
                Throw New NoCurrentWsConversionStageDetailException
            End If
        End Set
    End Property
#End Region

#Region "Constructors"
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Table is assigned only after MyBase.New returns, so the base constructor runs before
        ' this type's table name is set.
        MyBase.New(Connection, Transaction)
        Table = "WsConversionStageDetail"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Passes the condition text and the lock flag unchanged to GenericWrapper. IsLockRequired
        ' defaults to False.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "WsConversionStageDetail"
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Copies one reader row into the fields, looking up each column by name with GetOrdinal.
    ''' Column order in the query therefore does not matter, but a missing column makes GetOrdinal
    ''' throw. Values go through Visual Basic's conversion from Object: a Decimal 3.0 in Stage
    ''' becomes Integer 3, while a value that cannot convert throws InvalidCastException. Writing
    ''' the fields directly marks nothing dirty and records no parameters.
    ''' </summary>
    Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("Stage")) Then m_Stage = Reader.GetValue(Reader.GetOrdinal("Stage"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("FileType")) Then m_FileType = Reader.GetValue(Reader.GetOrdinal("FileType"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) Then m_TransactionDate = Reader.GetValue(Reader.GetOrdinal("TransactionDate"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("MissingFileName")) Then m_MissingFileName = Reader.GetValue(Reader.GetOrdinal("MissingFileName"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then m_Status = Reader.GetValue(Reader.GetOrdinal("Status"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then m_Id = Reader.GetValue(Reader.GetOrdinal("Id"))
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region
End Class 'GenericWsConversionStageDetail
