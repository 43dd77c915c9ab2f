''' <summary>
''' Maps one row of the ProductAttributeValue table onto four typed fields and reports edits to
''' GenericWrapper. SetFieldValuesToFieldMembers loads the fields from a reader without marking
''' anything as changed. Each property setter stores the value, adds the column to DirtyFields and
''' puts its value in AssignmentParams. Every getter and setter throws
''' NoCurrentProductAttributeValueException while the base IsAffected flag is set, and a setter
''' refuses a column already present in ExpressionParams. The class is MustInherit, so only a
''' derived type can be constructed.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericProductAttributeValue
    Inherits GenericWrapper

    Private m_ID As Integer
    Public Property ID As Integer
        Get
            ' Once IsAffected is set, reading throws instead of returning the last stored ID.
            If Not MyBase.IsAffected Then
                Return m_ID
            Else
                Throw New NoCurrentProductAttributeValueException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not MyBase.IsAffected Then
                ' The expression check runs before any write, so when it throws, the field,
                ' DirtyFields and AssignmentParams keep their previous contents.
                If MyBase.ExpressionParams.ContainsKey("@param_ID") = True Then
                    Throw New ExpressionFoundException("ID")
                End If
                m_ID = Value
                ' The name is both key and value, so setting ID twice keeps one dirty entry, while
                ' the parameter takes the latest value.
                MyBase.DirtyFields("ID") = "ID"
                MyBase.AssignmentParams("@param_ID") = CObj(Value)
            Else
                Throw New NoCurrentProductAttributeValueException
            End If
        End Set
    End Property
    Private m_ProductCode As Integer
    Public Property ProductCode As Integer
        Get
            If Not MyBase.IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentProductAttributeValueException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_ProductCode") = True Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = Value
                MyBase.DirtyFields("ProductCode") = "ProductCode"
                MyBase.AssignmentParams("@param_ProductCode") = CObj(Value)
            Else
                Throw New NoCurrentProductAttributeValueException
            End If
        End Set
    End Property
    Private m_AttributeID As Integer
    Public Property AttributeID As Integer
        Get
            If Not MyBase.IsAffected Then
                Return m_AttributeID
            Else
                Throw New NoCurrentProductAttributeValueException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_AttributeID") = True Then
                    Throw New ExpressionFoundException("AttributeID")
                End If
                m_AttributeID = Value
                MyBase.DirtyFields("AttributeID") = "AttributeID"
                MyBase.AssignmentParams("@param_AttributeID") = CObj(Value)
            Else
                Throw New NoCurrentProductAttributeValueException
            End If
        End Set
    End Property
    Private m_Attributevalue As String
    Public Property Attributevalue As String
        Get
            If Not MyBase.IsAffected Then
                Return m_Attributevalue
            Else
                Throw New NoCurrentProductAttributeValueException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_Attributevalue") = True Then
                    Throw New ExpressionFoundException("Attributevalue")
                End If
                m_Attributevalue = Value
                MyBase.DirtyFields("Attributevalue") = "Attributevalue"
                MyBase.AssignmentParams("@param_Attributevalue") = CObj(Value)
            Else
                Throw New NoCurrentProductAttributeValueException
            End If
        End Set
    End Property


#Region "Constructors"
    ''' <summary>
    ''' Table is assigned after the base constructor returns, so anything GenericWrapper does during
    ''' construction runs before Table holds this name.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "ProductAttributeValue"
    End Sub
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "ProductAttributeValue"
    End Sub
#End Region

#Region "Functions"
    ''' <summary>
    ''' Writes the fields directly, so loaded values are neither marked dirty nor queued as
    ''' parameters, and IsAffected is not checked. A column name absent from the result set makes
    ''' GetOrdinal throw.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            ' A DBNull column leaves the field unchanged: 0 on a new object, or the prior row's
            ' value if the object is reloaded.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeID")) Then
                m_AttributeID = CType(Reader.GetValue(Reader.GetOrdinal("AttributeID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Attributevalue")) Then
                ' A null Attributevalue leaves the string as it was, which is Nothing on a new
                ' object.
                m_Attributevalue = CType(Reader.GetValue(Reader.GetOrdinal("Attributevalue")), [String])
            End If


        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

End Class
