<Serializable()> _
Public MustInherit Class GenericPriceLevelDetail
    Inherits GenericWrapper

#Region " Field Members "

    ''' <summary>
    ''' Backing fields, one per column; the Integer and Double ones stay 0 until read or assigned.
    ''' </summary>
    Private m_ID As Integer
    Private m_PriceLevelCode As Integer
    Private m_ProductCode As Integer
    Private m_LinkedMasterCode As Integer
    ''' <summary>
    ''' ItemCost through Price are Double, so a decimal column value becomes floating point when
    ''' read and may lose exact decimal digits.
    ''' </summary>
    Private m_ItemCost As Double
    Private m_MRP As Double
    Private m_MarginPercentage As Double
    Private m_DiscountPercentage As Double
    Private m_Price As Double

#End Region

#Region " Properties "

    Public Property ID() As Integer
        Get
            If IsAffected = False Then
                Return m_ID
            Else
                Throw New NoCurrentPriceLevelDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' A parameter already registered as an expression for this column blocks the plain
                ' assignment and leaves the field unchanged.
                If ExpressionParams.ContainsKey("@param_ID") = True Then
                    Throw New ExpressionFoundException("ID")
                Else
                    m_ID = value
                    DirtyFields.Item("ID") = "ID"
                    ' Assigning twice keeps one DirtyFields entry, and AssignmentParams keeps only
                    ' the last value.
                    AssignmentParams("@param_ID") = value
                End If
            Else
                Throw New NoCurrentPriceLevelDetailException
            End If
        End Set
    End Property

    Public Property PriceLevelCode() As Integer
        Get
            If IsAffected = False Then
                Return m_PriceLevelCode
            Else
                Throw New NoCurrentPriceLevelDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PriceLevelCode") = True Then
                    Throw New ExpressionFoundException("PriceLevelCode")
                Else
                    m_PriceLevelCode = value
                    DirtyFields.Item("PriceLevelCode") = "PriceLevelCode"
                    AssignmentParams("@param_PriceLevelCode") = value
                End If
            Else
                Throw New NoCurrentPriceLevelDetailException
            End If
        End Set
    End Property

    Public Property ProductCode() As Integer
        Get
            If IsAffected = False Then
                Return m_ProductCode
            Else
                Throw New NoCurrentPriceLevelDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ProductCode") = True Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = value
                    DirtyFields.Item("ProductCode") = "ProductCode"
                    AssignmentParams("@param_ProductCode") = value
                End If
            Else
                Throw New NoCurrentPriceLevelDetailException
            End If
        End Set
    End Property

    Public Property LinkedMasterCode() As Integer
        Get
            If IsAffected = False Then
                Return m_LinkedMasterCode
            Else
                Throw New NoCurrentPriceLevelDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LinkedMasterCode") = True Then
                    Throw New ExpressionFoundException("LinkedMasterCode")
                Else
                    m_LinkedMasterCode = value
                    DirtyFields.Item("LinkedMasterCode") = "LinkedMasterCode"
                    AssignmentParams("@param_LinkedMasterCode") = value
                End If
            Else
                Throw New NoCurrentPriceLevelDetailException
            End If
        End Set
    End Property

    Public Property ItemCost() As Double
        Get
            If IsAffected = False Then
                Return m_ItemCost
            Else
                Throw New NoCurrentPriceLevelDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ItemCost") = True Then
                    Throw New ExpressionFoundException("ItemCost")
                Else
                    m_ItemCost = value
                    DirtyFields.Item("ItemCost") = "ItemCost"
                    AssignmentParams("@param_ItemCost") = value
                End If
            Else
                Throw New NoCurrentPriceLevelDetailException
            End If
        End Set
    End Property

    Public Property MRP() As Double
        Get
            If IsAffected = False Then
                Return m_MRP
            Else
                Throw New NoCurrentPriceLevelDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_MRP") = True Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    m_MRP = value
                    DirtyFields.Item("MRP") = "MRP"
                    AssignmentParams("@param_MRP") = value
                End If
            Else
                Throw New NoCurrentPriceLevelDetailException
            End If
        End Set
    End Property

    Public Property MarginPercentage() As Double
        Get
            If IsAffected = False Then
                Return m_MarginPercentage
            Else
                Throw New NoCurrentPriceLevelDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_MarginPercentage") = True Then
                    Throw New ExpressionFoundException("MarginPercentage")
                Else
                    m_MarginPercentage = value
                    DirtyFields.Item("MarginPercentage") = "MarginPercentage"
                    AssignmentParams("@param_MarginPercentage") = value
                End If
            Else
                Throw New NoCurrentPriceLevelDetailException
            End If
        End Set
    End Property

    Public Property DiscountPercentage() As Double
        Get
            If IsAffected = False Then
                Return m_DiscountPercentage
            Else
                Throw New NoCurrentPriceLevelDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DiscountPercentage") = True Then
                    Throw New ExpressionFoundException("DiscountPercentage")
                Else
                    m_DiscountPercentage = value
                    DirtyFields.Item("DiscountPercentage") = "DiscountPercentage"
                    AssignmentParams("@param_DiscountPercentage") = value
                End If
            Else
                Throw New NoCurrentPriceLevelDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Price is stored as given; nothing here derives it from or checks it against ItemCost, MRP,
    ''' MarginPercentage or DiscountPercentage.
    ''' </summary>
    Public Property Price() As Double
        Get
            If IsAffected = False Then
                Return m_Price
            Else
                Throw New NoCurrentPriceLevelDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Price") = True Then
                    Throw New ExpressionFoundException("Price")
                Else
                    m_Price = value
                    DirtyFields.Item("Price") = "Price"
                    AssignmentParams("@param_Price") = value
                End If
            Else
                Throw New NoCurrentPriceLevelDetailException
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Table is set only after MyBase.New returns, and the error message in
    ''' SetFieldValuesToFieldMembers reads it back as "PriceLevelDetail".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Table = "PriceLevelDetail"

    End Sub

    'Comment the Lock Add who ever uses it.
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        ' Condition, connection, transaction and lock flag pass unchanged to the base constructor;
        ' only the table name is added here.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "PriceLevelDetail"

    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Copies the reader's current row into the fields by column name without using the setters, so
    ''' DirtyFields and AssignmentParams stay untouched and IsAffected is not checked. A NULL column
    ''' leaves its field at its previous value, and each value is converted implicitly from Object.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal throws when a column is missing, so all nine names must be present in the
            ' reader's result.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PriceLevelCode")) Then
                m_PriceLevelCode = Reader.GetValue(Reader.GetOrdinal("PriceLevelCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LinkedMasterCode")) Then
                m_LinkedMasterCode = Reader.GetValue(Reader.GetOrdinal("LinkedMasterCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then
                m_ItemCost = Reader.GetValue(Reader.GetOrdinal("ItemCost"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginPercentage")) Then
                m_MarginPercentage = Reader.GetValue(Reader.GetOrdinal("MarginPercentage"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPercentage")) Then
                m_DiscountPercentage = Reader.GetValue(Reader.GetOrdinal("DiscountPercentage"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Price")) Then
                m_Price = Reader.GetValue(Reader.GetOrdinal("Price"))
            End If
        Catch idex As IndexOutOfRangeException
            ' The reader is closed on both failure paths before the exception leaves, so the
            ' caller cannot read further rows from it afterwards.
            Reader.Close()
            Throw New ApplicationException("The Field " & idex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a value that will not convert to the field type, also
            ' closes the reader and then passes the same exception on.
            Reader.Close()
            Throw ex
        End Try

    End Sub

#End Region

End Class
