' Maps one KitchenProductLink row, two integer code columns, onto guarded properties over the
' GenericWrapper base. Setters check IsAffected and ExpressionParams, then record DirtyFields and
' AssignmentParams entries. SetFieldValuesToFieldMembers loads both codes from a reader by column
' name without touching those collections.
Imports Fennoren.DShopaid.Exceptions
Imports System.Data


<Serializable()> _
Public MustInherit Class GenericKitchenProductLink
Inherits GenericWrapper

    Dim m_Kitchencode As Integer
    ''' <summary>
    ''' Both properties throw NoCurrentKitchenProductLinkException when IsAffected is True. A setter
    ''' also throws ExpressionFoundException if its column already has an expression queued, and it
    ''' does so before changing anything.
    ''' </summary>
    Public Property [Kitchencode]() As Integer
        Get
            If IsAffected = False Then
                Return m_Kitchencode
            Else
                Throw New NoCurrentKitchenProductLinkException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Kitchencode") Then
                    Throw New ExpressionFoundException("Kitchencode")
                Else
                    m_Kitchencode = Value
                    DirtyFields("Kitchencode") = "Kitchencode"
                    AssignmentParams("@param_Kitchencode") = Value
                End If
            Else
                Throw New NoCurrentKitchenProductLinkException
            End If
        End Set
    End Property

    Dim m_ProductCode As Integer
    Public Property [ProductCode]() As Integer
        Get
            If IsAffected = False Then
                Return m_ProductCode
            Else
                Throw New NoCurrentKitchenProductLinkException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    DirtyFields("ProductCode") = "ProductCode"
                    AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentKitchenProductLinkException
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is set after the base constructor returns, so anything MyBase.New does with Table
        ' sees its earlier value.
        Table = "KitchenProductLink"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "KitchenProductLink"
    End Sub

    ''' <summary>
    ''' NULL columns leave the codes at their previous values, which are 0 on a new instance. A
    ''' missing column closes the reader and raises ApplicationException naming the table; any other
    ''' failure closes it and rethrows.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("Kitchencode")) Then
                m_Kitchencode = Reader.GetValue(Reader.GetOrdinal("Kitchencode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            End If
        Catch err As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " + err.Message + " does not exist in table " + Table)
        Catch err As Exception
            Reader.Close()
            Throw err
        End Try
    End Sub

End Class
