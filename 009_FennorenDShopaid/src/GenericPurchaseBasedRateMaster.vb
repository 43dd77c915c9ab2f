' Maps the PurchaseBasedRateMaster table onto an abstract GenericWrapper subclass with five typed
' properties. SetFieldValuesToFieldMembers fills the fields from a reader row, skipping NULL
' columns. Setters cache the value, mark the column in DirtyFields and put the value in
' AssignmentParams, but only while IsAffected is False and no ExpressionParams entry exists for
' that column. While IsAffected is True, every getter and setter throws
' NoCurrentPurchaseBasedRateMasterException.
Imports Fennoren.DShopaid.General
<Serializable()> _
Public MustInherit Class GenericPurchaseBasedRateMaster
    Inherits GenericWrapper

    ''' <summary>
    ''' Fields start at their language defaults, so an unloaded Rate reads 0 and an unloaded Transno
    ''' reads Nothing.
    ''' </summary>
    Private m_RateCode As Integer
    Private m_ProductCode As Integer
    Private m_Rate As Double
    Private m_GrnDate As Date
    Private m_Transno As String

#Region " Constructor "
    ''' <summary>
    ''' Table is set to "PurchaseBasedRateMaster" only after the base constructor has run.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "PurchaseBasedRateMaster"
    End Sub

    ''' <summary>
    ''' The condition and lock flag go to the base constructor unchanged; the table name follows
    ''' once it returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                      Optional ByVal Transaction As IDbTransaction = Nothing, _
                      Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "PurchaseBasedRateMaster"
    End Sub
#End Region

    Public Property RateCode() As Integer
        Get
            ' While IsAffected is True, reading throws rather than returning the cached field.
            If Me.IsAffected = False Then
                Return m_RateCode
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                ' An expression already registered for this column takes precedence, so assigning
                ' a plain value throws before anything changes.
                If ExpressionParams.ContainsKey("@param_RateCode") Then
                    Throw New ExpressionFoundException("RateCode")
                End If
                m_RateCode = Value
                ' The column name serves as both key and value, so a second assignment overwrites
                ' the same entry instead of adding one.
                DirtyFields("RateCode") = "RateCode"
                AssignmentParams("@param_RateCode") = Value
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Set
    End Property

    Public Property ProductCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_ProductCode
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = Value
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams("@param_ProductCode") = Value
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double storage means a rate such as 0.1 is kept only approximately.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Rate
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Rate") Then
                    Throw New ExpressionFoundException("Rate")
                End If
                m_Rate = Value
                DirtyFields("Rate") = "Rate"
                AssignmentParams("@param_Rate") = Value
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Set
    End Property

    Public Property GrnDate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_GrnDate
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Get
        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_GrnDate") Then
                    Throw New ExpressionFoundException("GrnDate")
                End If
                m_GrnDate = Value
                DirtyFields("GrnDate") = "GrnDate"
                AssignmentParams("@param_GrnDate") = Value
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Spelled Transno here, and the same spelling is used for the DirtyFields key and the reader
    ''' column.
    ''' </summary>
    Public Property Transno() As String
        Get
            If Me.IsAffected = False Then
                Return m_Transno
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Transno") Then
                    Throw New ExpressionFoundException("Transno")
                End If
                m_Transno = Value
                DirtyFields("Transno") = "Transno"
                AssignmentParams("@param_Transno") = Value
            Else
                Throw New NoCurrentPurchaseBasedRateMasterException
            End If
        End Set
    End Property

#Region "Methods"

    ''' <summary>
    ''' Writes only the m_ fields, so loading a row never creates pending assignments.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column is skipped and leaves its field at whatever it held before, not reset
            ' to a default.
            If Reader.IsDBNull(Reader.GetOrdinal("RateCode")) = False Then
                ' CInt rounds halves to even, so 7.5 becomes 8 and 6.5 becomes 6.
                m_RateCode = CInt(Reader.GetValue(Reader.GetOrdinal("RateCode")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) = False Then
                m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Rate")) = False Then
                m_Rate = CDbl(Reader.GetValue(Reader.GetOrdinal("Rate")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) = False Then
                ' CDate accepts a Date value or a string it can parse as a date, and throws on
                ' anything else.
                m_GrnDate = CDate(Reader.GetValue(Reader.GetOrdinal("GrnDate")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Transno")) = False Then
                m_Transno = CStr(Reader.GetValue(Reader.GetOrdinal("Transno")))
            End If

        Catch Ex As Exception
            ' A failed lookup or conversion reaches the caller after the earlier columns have
            ' already been copied.
            Throw Ex
        End Try
    End Sub

#End Region
End Class
