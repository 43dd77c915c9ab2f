<System.Serializable()> _
Public MustInherit Class GenericWsConversionStatus
    Inherits GenericWrapper
#Region "Member Variables"
    ''' <summary>
    ''' Backing fields for the seven columns. They change only through the setters or
    ''' SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_TransMode As String
    Private m_FileName As String
    Private m_TotalRecords As Integer
    Private m_Updated As Integer
    Private m_NotUpdated As Integer
    Private m_Transactiondate As Date
    Private m_User As String
#End Region
#Region "Data Members Public Interface"
    ' Every number and text properties have to be validated
    ' for SQL Injections!!!
    Public Property TransMode() As String
        Get
            ' No value, not even a stale one, is returned while IsAffected is true.
            If Not IsAffected Then
                Return m_TransMode
            Else
                Throw New NoCurrentWsConversionStatusException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                ' A field bound to an expression cannot also take a literal value. With
                ' '@param_TransMode' in ExpressionParams, this throws ExpressionFoundException
                ' before anything changes.
                If ExpressionParams.ContainsKey("@param_TransMode") Then
                    Throw New ExpressionFoundException("TransMode")
                Else
                    m_TransMode = (value)
                    ' The DirtyFields key, the AssignmentParams key and the ExpressionParams key
                    ' all come from the same column name, so renaming one without the others would
                    ' split them apart.
                    DirtyFields.Item("TransMode") = "TransMode"
                    AssignmentParams("@param_TransMode") = value
                End If
            Else
                Throw New NoCurrentWsConversionStatusException
            End If
        End Set
    End Property

    Public Property FileName() As String
        Get
            If Not IsAffected Then
                Return m_FileName
            Else
                Throw New NoCurrentWsConversionStatusException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FileName") Then
                    Throw New ExpressionFoundException("FileName")
                Else
                    ' FileName is stored exactly as passed. The setter checks neither its length
                    ' nor its content.
                    m_FileName = (value)
                    DirtyFields.Item("FileName") = "FileName"
                    AssignmentParams("@param_FileName") = value
                End If
            Else
                Throw New NoCurrentWsConversionStatusException
            End If
        End Set
    End Property

    Public Property TotalRecords() As Integer
        Get
            If Not IsAffected Then
                Return m_TotalRecords
            Else
                Throw New NoCurrentWsConversionStatusException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalRecords") Then
                    Throw New ExpressionFoundException("TotalRecords")
                Else
                    ' TotalRecords, Updated and NotUpdated are set independently, and no setter
                    ' checks them against each other. For example, Updated 8 and NotUpdated 5 with
                    ' TotalRecords 10 is accepted.
                    m_TotalRecords = (value)
                    DirtyFields.Item("TotalRecords") = "TotalRecords"
                    AssignmentParams("@param_TotalRecords") = value
                End If
            Else
                Throw New NoCurrentWsConversionStatusException
            End If
        End Set
    End Property

    Public Property Updated() As Integer
        Get
            If Not IsAffected Then
                Return m_Updated
            Else
                Throw New NoCurrentWsConversionStatusException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Updated") Then
                    Throw New ExpressionFoundException("Updated")
                Else
                    m_Updated = (value)
                    DirtyFields.Item("Updated") = "Updated"
                    AssignmentParams("@param_Updated") = value
                End If
            Else
                Throw New NoCurrentWsConversionStatusException
            End If
        End Set
    End Property

    Public Property NotUpdated() As Integer
        Get
            If Not IsAffected Then
                Return m_NotUpdated
            Else
                Throw New NoCurrentWsConversionStatusException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_NotUpdated") Then
                    Throw New ExpressionFoundException("NotUpdated")
                Else
                    m_NotUpdated = (value)
                    DirtyFields.Item("NotUpdated") = "NotUpdated"
                    AssignmentParams("@param_NotUpdated") = value
                End If
            Else
                Throw New NoCurrentWsConversionStatusException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The column, the DirtyFields key and the parameter all spell this 'Transactiondate' with a
    ''' lower-case d, unlike 'TransactionDate' in the stage detail class. The reader lookup uses the
    ''' same spelling.
    ''' </summary>
    Public Property Transactiondate() As Date
        Get
            If Not IsAffected Then
                Return m_Transactiondate
            Else
                Throw New NoCurrentWsConversionStatusException
            End If
        End Get
        Set(ByVal value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Transactiondate") Then
                    Throw New ExpressionFoundException("Transactiondate")
                Else
                    m_Transactiondate = (value)
                    DirtyFields.Item("Transactiondate") = "Transactiondate"
                    AssignmentParams("@param_Transactiondate") = value
                End If
            Else
                Throw New NoCurrentWsConversionStatusException
            End If
        End Set
    End Property

    ''' <summary>
    ''' User is only a column value here. Nothing in this class fills it from the current session.
    ''' </summary>
    Public Property User() As String
        Get
            If Not IsAffected Then
                Return m_User
            Else
                Throw New NoCurrentWsConversionStatusException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_User") Then
                    Throw New ExpressionFoundException("User")
                Else
                    m_User = (value)
                    DirtyFields.Item("User") = "User"
                    AssignmentParams("@param_User") = value
                End If
            Else
                Throw New NoCurrentWsConversionStatusException
            End If
        End Set
    End Property
#End Region

#Region "Constructors"
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' This constructor passes no condition to the base. Table is named only once MyBase.New
        ' returns, so the base constructor runs before it is set.
        MyBase.New(Connection, Transaction)
        Table = "WsConversionStatus"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The condition, transaction and IsLockRequired reach GenericWrapper unchanged.
        ' Transaction defaults to Nothing and IsLockRequired to False.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "WsConversionStatus"
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Fills the fields from the reader's current row by column name. A DBNull column keeps the
    ''' field's previous value, so reloading onto a used object can leave old data in that field.
    ''' The reader must already be positioned on a row, because this method never calls Read.
    ''' Assigning to the fields directly leaves DirtyFields and AssignmentParams untouched.
    ''' </summary>
    Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransMode")) Then m_TransMode = Reader.GetValue(Reader.GetOrdinal("TransMode"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("FileName")) Then m_FileName = Reader.GetValue(Reader.GetOrdinal("FileName"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalRecords")) Then m_TotalRecords = Reader.GetValue(Reader.GetOrdinal("TotalRecords"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("Updated")) Then m_Updated = Reader.GetValue(Reader.GetOrdinal("Updated"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("NotUpdated")) Then m_NotUpdated = Reader.GetValue(Reader.GetOrdinal("NotUpdated"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiondate")) Then m_Transactiondate = Reader.GetValue(Reader.GetOrdinal("Transactiondate"))

            ' A column that GetOrdinal cannot find, or a value that will not convert to the field
            ' type, throws and is passed on to the caller.
            If Not Reader.IsDBNull(Reader.GetOrdinal("User")) Then m_User = Reader.GetValue(Reader.GetOrdinal("User"))
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region
End Class 'GenericWsConversionStatus
