''' <summary>
''' Holds one WsConversionAbstract row: a month-year text value and five Boolean flags. It follows
''' the same load-and-track scheme as the classes above. Properties refuse access while IsAffected
''' is true. Setters also refuse a field already keyed in ExpressionParams; otherwise they log the
''' value in DirtyFields and AssignmentParams. SetFieldValuesToFieldMembers copies the row's
''' non-null columns into the members directly, without logging anything.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericWsConversionAbstract
    Inherits GenericWrapper

#Region "Members"

    ''' <summary>
    ''' Free-form string; neither the setter nor the load checks its format.
    ''' </summary>
    Private m_MonthYear As String

    ''' <summary>
    ''' The five flags default to False until they are loaded or set.
    ''' </summary>
    Private m_Sales As Boolean

    Private m_Purchase As Boolean

    Private m_CustomerAccount As Boolean

    Private m_SupplierAccount As Boolean

    Private m_ExpairyDamage As Boolean

#End Region

#Region "Accessors"

    Public Property MonthYear() As String
        Get
            If IsAffected Then
                Throw New NoCurrentWsConversionAbstractException
            End If

            Return m_MonthYear
        End Get
        Set(ByVal value As String)
            If IsAffected Then
                Throw New NoCurrentWsConversionAbstractException
            End If

            If ExpressionParams.ContainsKey("@param_MonthYear") Then
                Throw New ExpressionFoundException("MonthYear")
            End If

            m_MonthYear = value
            DirtyFields("MonthYear") = "MonthYear"
            AssignmentParams("@param_MonthYear") = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning False still marks the field dirty and records False in AssignmentParams. An
    ''' explicit False is therefore tracked differently from never setting the flag.
    ''' </summary>
    Public Property Sales() As Boolean
        Get
            If IsAffected Then
                Throw New NoCurrentWsConversionAbstractException
            End If

            Return m_Sales
        End Get
        Set(ByVal value As Boolean)
            If IsAffected Then
                Throw New NoCurrentWsConversionAbstractException
            End If

            If ExpressionParams.ContainsKey("@param_Sales") Then
                Throw New ExpressionFoundException("Sales")
            End If

            ' The member is written only after both guards pass, so a refused set keeps the old
            ' flag.
            m_Sales = value
            DirtyFields("Sales") = "Sales"
            AssignmentParams("@param_Sales") = value
        End Set
    End Property

    Public Property Purchase() As Boolean
        Get
            If IsAffected Then
                Throw New NoCurrentWsConversionAbstractException
            End If

            Return m_Purchase
        End Get
        Set(ByVal value As Boolean)
            If IsAffected Then
                Throw New NoCurrentWsConversionAbstractException
            End If

            If ExpressionParams.ContainsKey("@param_Purchase") Then
                Throw New ExpressionFoundException("Purchase")
            End If

            m_Purchase = value
            DirtyFields("Purchase") = "Purchase"
            AssignmentParams("@param_Purchase") = value
        End Set
    End Property

    Public Property CustomerAccount() As Boolean
        Get
            If IsAffected Then
                Throw New NoCurrentWsConversionAbstractException
            End If

            Return m_CustomerAccount
        End Get
        Set(ByVal value As Boolean)
            If IsAffected Then
                Throw New NoCurrentWsConversionAbstractException
            End If

            If ExpressionParams.ContainsKey("@param_CustomerAccount") Then
                Throw New ExpressionFoundException("CustomerAccount")
            End If

            m_CustomerAccount = value
            DirtyFields("CustomerAccount") = "CustomerAccount"
            AssignmentParams("@param_CustomerAccount") = value
        End Set
    End Property

    Public Property SupplierAccount() As Boolean
        Get
            If IsAffected Then
                Throw New NoCurrentWsConversionAbstractException
            End If

            Return m_SupplierAccount
        End Get
        Set(ByVal value As Boolean)
            If IsAffected Then
                Throw New NoCurrentWsConversionAbstractException
            End If

            If ExpressionParams.ContainsKey("@param_SupplierAccount") Then
                Throw New ExpressionFoundException("SupplierAccount")
            End If

            m_SupplierAccount = value
            DirtyFields("SupplierAccount") = "SupplierAccount"
            AssignmentParams("@param_SupplierAccount") = value
        End Set
    End Property

    Public Property ExpairyDamage() As Boolean
        Get
            If IsAffected Then
                Throw New NoCurrentWsConversionAbstractException
            End If

            Return m_ExpairyDamage
        End Get
        Set(ByVal value As Boolean)
            If IsAffected Then
                Throw New NoCurrentWsConversionAbstractException
            End If

            If ExpressionParams.ContainsKey("@param_ExpairyDamage") Then
                Throw New ExpressionFoundException("ExpairyDamage")
            End If

            m_ExpairyDamage = value
            DirtyFields("ExpairyDamage") = "ExpairyDamage"
            AssignmentParams("@param_ExpairyDamage") = value
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Only subclasses can construct instances. Table is set to "WsConversionAbstract" after the
    ''' base constructor finishes.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "WsConversionAbstract"
    End Sub

    ''' <summary>
    ''' The Condition text and lock flag pass straight through to the base constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "WsConversionAbstract"
    End Sub

#End Region

    ''' <summary>
    ''' Reads six columns by name; a DBNull column leaves its member at its prior value.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthYear")) Then
                m_MonthYear = CStr(Reader.GetValue(Reader.GetOrdinal("MonthYear")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Sales")) Then
                ' CBool turns a numeric column into True for any nonzero value, such as 1 or -1,
                ' and False for 0. A string value such as "True" or "False" is parsed.
                m_Sales = CBool(Reader.GetValue(Reader.GetOrdinal("Sales")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchase")) Then
                m_Purchase = CBool(Reader.GetValue(Reader.GetOrdinal("Purchase")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerAccount")) Then
                m_CustomerAccount = CBool(Reader.GetValue(Reader.GetOrdinal("CustomerAccount")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierAccount")) Then
                m_SupplierAccount = CBool(Reader.GetValue(Reader.GetOrdinal("SupplierAccount")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpairyDamage")) Then
                m_ExpairyDamage = CBool(Reader.GetValue(Reader.GetOrdinal("ExpairyDamage")))
            End If

        Catch ex As Exception
            ' A failure in any conversion above surfaces here after some members may already have
            ' been overwritten by earlier columns.
            Throw ex
        End Try
    End Sub

End Class
