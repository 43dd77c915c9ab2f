
<Serializable()> _
  Public MustInherit Class GenericProductOrderAttributeLink
    Inherits GenericWrapper


#Region " Properties "

    Private m_ID As Int32
    Private m_ProductCode As Int32
    Private m_ProductOrderAttributeID As Int32
    Private m_ProductOrderAttributeValue As String


    ''' <summary>
    ''' Getter and setter both check IsAffected first, so a read after the object is flagged fails
    ''' just as a write does.
    ''' </summary>
    Public Property ID() As Int32
        Get
            If Me.IsAffected = False Then
                Return m_ID
            Else
                Throw New NoCurrentProductOrderAttributeLinkException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Me.IsAffected = False Then
                ' Rejects the assignment when ExpressionParams already holds "@param_ID", which
                ' keeps a column from carrying both an expression and a literal value.
                If Me.ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                End If
                Me.m_ID = Value
                Me.DirtyFields("ID") = "ID"
                ' The parameter name is "@param_" plus the column name, e.g. setting ID to 7
                ' stores 7 under "@param_ID" and marks "ID" in DirtyFields.
                Me.AssignmentParams("@param_ID") = Value
            Else
                Throw New NoCurrentProductOrderAttributeLinkException
            End If
        End Set
    End Property

    Public Property ProductCode() As Int32
        Get
            If Me.IsAffected = False Then
                Return m_ProductCode
            Else
                Throw New NoCurrentProductOrderAttributeLinkException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                Me.m_ProductCode = Value
                Me.DirtyFields("ProductCode") = "ProductCode"
                Me.AssignmentParams("@param_ProductCode") = Value
            Else
                Throw New NoCurrentProductOrderAttributeLinkException
            End If
        End Set
    End Property

    Public Property ProductOrderAttributeID() As Int32
        Get
            If Me.IsAffected = False Then
                Return m_ProductOrderAttributeID
            Else
                Throw New NoCurrentProductOrderAttributeLinkException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ProductOrderAttributeID") Then
                    Throw New ExpressionFoundException("ProductOrderAttributeID")
                End If
                Me.m_ProductOrderAttributeID = Value
                Me.DirtyFields("ProductOrderAttributeID") = "ProductOrderAttributeID"
                Me.AssignmentParams("@param_ProductOrderAttributeID") = Value
            Else
                Throw New NoCurrentProductOrderAttributeLinkException
            End If
        End Set
    End Property

    Public Property ProductOrderAttributeValue() As String
        Get
            If Me.IsAffected = False Then
                Return m_ProductOrderAttributeValue
            Else
                Throw New NoCurrentProductOrderAttributeLinkException
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ProductOrderAttributeValue") Then
                    Throw New ExpressionFoundException("ProductOrderAttributeValue")
                End If
                Me.m_ProductOrderAttributeValue = Value
                Me.DirtyFields("ProductOrderAttributeValue") = "ProductOrderAttributeValue"
                Me.AssignmentParams("@param_ProductOrderAttributeValue") = Value
            Else
                Throw New NoCurrentProductOrderAttributeLinkException
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ' The base constructor runs first; Table is set only afterwards, to the name of the table
        ' this class maps.
        Me.Table = "ProductOrderAttributeLink"

    End Sub

    ''' <summary>
    ''' The extra arguments are handed to the base constructor as they are; IsLockRequired defaults
    ''' to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ProductOrderAttributeLink"

    End Sub

#End Region

#Region " SetFieldValuesToFieldMembers "

    ''' <summary>
    ''' Reads four columns by name from the reader's current row; each lookup goes through
    ''' GetOrdinal, so column order in the result set does not matter.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' NULL columns are left out, so a NULL ID leaves m_ID at 0 on a new object rather than
            ' raising a cast error.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductOrderAttributeID")) Then
                m_ProductOrderAttributeID = CType(Reader.GetValue(Reader.GetOrdinal("ProductOrderAttributeID")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductOrderAttributeValue")) Then
                ' CType to String on a non-string column value uses Visual Basic conversion rules
                ' rather than failing outright.
                m_ProductOrderAttributeValue = CType(Reader.GetValue(Reader.GetOrdinal("ProductOrderAttributeValue")), String)
            End If
        Catch e As System.IndexOutOfRangeException
            ' The reader is closed before the error is rethrown, so it is not left open after a
            ' column is missing.
            Reader.Close()
            Throw New ApplicationException("The Field " + e.Message + " does not exist in table " + Table)
        Catch e As Exception
            ' Any other failure, such as an invalid cast, also closes the reader and then passes
            ' the same exception object on.
            Reader.Close()
            Throw e
        End Try

    End Sub
#End Region

End Class
