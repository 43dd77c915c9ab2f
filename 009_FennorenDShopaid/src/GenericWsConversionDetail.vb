''' <summary>
''' Represents one WsConversionDetail row with a file type, a conversion date and a user name. It
''' uses the same guarded properties and change log as the classes above, and the same reader-based
''' load.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericWsConversionDetail
    Inherits GenericWrapper

#Region "Members"

    ''' <summary>
    ''' All three members start at their defaults: Nothing for the strings and Date.MinValue for the
    ''' date.
    ''' </summary>
    Private m_Filetype As String

    Private m_ConversionDate As Date

    Private m_UserName As String

#End Region

#Region "Accessors"

    ''' <summary>
    ''' Any string, including Nothing, is accepted; no set of file types is enforced here.
    ''' </summary>
    Public Property Filetype() As String
        Get
            If IsAffected Then
                Throw New NoCurrentWsConversionDetailException
            End If

            Return m_Filetype
        End Get
        Set(ByVal value As String)
            If IsAffected Then
                Throw New NoCurrentWsConversionDetailException
            End If

            If ExpressionParams.ContainsKey("@param_Filetype") Then
                Throw New ExpressionFoundException("Filetype")
            End If

            ' Reached only if IsAffected is false and ExpressionParams has no "@param_Filetype"
            ' entry.
            m_Filetype = value
            DirtyFields("Filetype") = "Filetype"
            AssignmentParams("@param_Filetype") = value
        End Set
    End Property

    ''' <summary>
    ''' The full Date value, including its time part, is stored and logged as given.
    ''' </summary>
    Public Property ConversionDate() As Date
        Get
            If IsAffected Then
                Throw New NoCurrentWsConversionDetailException
            End If

            Return m_ConversionDate
        End Get
        Set(ByVal value As Date)
            If IsAffected Then
                Throw New NoCurrentWsConversionDetailException
            End If

            If ExpressionParams.ContainsKey("@param_ConversionDate") Then
                Throw New ExpressionFoundException("ConversionDate")
            End If

            m_ConversionDate = value
            DirtyFields("ConversionDate") = "ConversionDate"
            AssignmentParams("@param_ConversionDate") = value
        End Set
    End Property

    ''' <summary>
    ''' The setter only stores the name; it does not look it up or validate it.
    ''' </summary>
    Public Property UserName() As String
        Get
            If IsAffected Then
                Throw New NoCurrentWsConversionDetailException
            End If

            Return m_UserName
        End Get
        Set(ByVal value As String)
            If IsAffected Then
                Throw New NoCurrentWsConversionDetailException
            End If

            If ExpressionParams.ContainsKey("@param_UserName") Then
                Throw New ExpressionFoundException("UserName")
            End If

            m_UserName = value
            DirtyFields("UserName") = "UserName"
            AssignmentParams("@param_UserName") = value
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Protected constructor that sets Table to "WsConversionDetail" after the base has been built
    ''' with the connection and optional transaction.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "WsConversionDetail"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired are forwarded untouched to the base.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "WsConversionDetail"
    End Sub

#End Region

    ''' <summary>
    ''' Fills the three members straight from the reader's current row, so no dirty marks or
    ''' assignment parameters are produced. Null columns are skipped.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("Filetype")) Then
                m_Filetype = CStr(Reader.GetValue(Reader.GetOrdinal("Filetype")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ConversionDate")) Then
                ' CDate keeps the stored date and time together.
                m_ConversionDate = CDate(Reader.GetValue(Reader.GetOrdinal("ConversionDate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                ' A missing UserName column makes GetOrdinal throw after Filetype and
                ' ConversionDate have already been loaded.
                m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
