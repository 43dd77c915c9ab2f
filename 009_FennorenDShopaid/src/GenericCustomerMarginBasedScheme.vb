''' <summary> 
''' The auto generated class for table "CustomerMarginBasedSchemes" 
''' </summary> 
<Serializable()> _
    Public MustInherit Class GenericCustomerMarginBasedScheme
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing values for the five columns, filled from a reader row or by the setters and returned
    ''' by the getters.
    ''' </summary>
    Private m_CustomerCode As Integer
    Private m_FromValue As Double
    Private m_ToValue As Double
    Private m_Discount As Double
    Private m_DivisionCode As String

    ' Properties representing the database columns for the table "CustomerMarginBasedSchemes"

    ''' <summary>
    ''' Column Name: CustomerCode
    ''' </summary>
    Public Property CustomerCode() As Integer
        Get
            ' The getter returns the member only while IsAffected is False and throws
            ' NoCurrentCustomerMarginBasedSchemeException otherwise.
            If IsAffected = False Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentCustomerMarginBasedSchemeException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The setter order is the IsAffected check, then a refusal if an expression parameter
            ' for the column exists, then the writes.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CustomerCode") Then
                    Throw New ExpressionFoundException("CustomerCode")
                Else

                    ' The member, DirtyFields entry and "@param_" entry are updated together, so a
                    ' later read returns exactly what was queued for the column.
                    m_CustomerCode = Value
                    DirtyFields("CustomerCode") = "CustomerCode"
                    AssignmentParams("@param_CustomerCode") = Value

                End If
            Else
                Throw New NoCurrentCustomerMarginBasedSchemeException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: FromValue
    ''' </summary>
    Public Property FromValue() As Double
        Get
            If IsAffected = False Then
                Return m_FromValue
            Else
                Throw New NoCurrentCustomerMarginBasedSchemeException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FromValue") Then
                    Throw New ExpressionFoundException("FromValue")
                Else

                    ' Nothing here checks that FromValue stays below ToValue; each bound is stored
                    ' on its own, so a range from 500 to 100 is accepted.
                    m_FromValue = Value
                    DirtyFields("FromValue") = "FromValue"
                    AssignmentParams("@param_FromValue") = Value

                End If
            Else
                Throw New NoCurrentCustomerMarginBasedSchemeException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: ToValue
    ''' </summary>
    Public Property ToValue() As Double
        Get
            If IsAffected = False Then
                Return m_ToValue
            Else
                Throw New NoCurrentCustomerMarginBasedSchemeException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ToValue") Then
                    Throw New ExpressionFoundException("ToValue")
                Else

                    ' ToValue is accepted without comparing it to FromValue or to Discount.
                    m_ToValue = Value
                    DirtyFields("ToValue") = "ToValue"
                    AssignmentParams("@param_ToValue") = Value

                End If
            Else
                Throw New NoCurrentCustomerMarginBasedSchemeException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: Discount
    ''' </summary>
    Public Property Discount() As Double
        Get
            If IsAffected = False Then
                Return m_Discount
            Else
                Throw New NoCurrentCustomerMarginBasedSchemeException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Discount") Then
                    Throw New ExpressionFoundException("Discount")
                Else

                    ' Discount is stored as given with no range check, so a negative value or one
                    ' above 100 passes straight through.
                    m_Discount = Value
                    DirtyFields("Discount") = "Discount"
                    AssignmentParams("@param_Discount") = Value

                End If
            Else
                Throw New NoCurrentCustomerMarginBasedSchemeException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: DivisionCode
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If IsAffected = False Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentCustomerMarginBasedSchemeException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else

                    ' DivisionCode is held as a String although CustomerCode is an Integer, and
                    ' Nothing is accepted.
                    m_DivisionCode = Value
                    DirtyFields("DivisionCode") = "DivisionCode"
                    AssignmentParams("@param_DivisionCode") = Value

                End If
            Else
                Throw New NoCurrentCustomerMarginBasedSchemeException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Hands the connection and optional transaction to the base, then names the table
    ''' CustomerMarginBasedSchemes.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "CustomerMarginBasedSchemes"
    End Sub

    ''' <summary>
    ''' Forwards the condition, transaction and lock request to the base before setting the table
    ''' name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "CustomerMarginBasedSchemes"

    End Sub

    ''' <summary>
    ''' Loads the current reader row into the members without going through the setters, so nothing
    ''' is marked dirty or queued as a parameter.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            ' A NULL column leaves its member unchanged. A missing column name makes GetOrdinal
            ' fail and the whole load stop.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
                ' The implicit conversion from Object rounds to the nearest even integer, so 7.5
                ' becomes 8 and 6.5 becomes 6.
                m_CustomerCode = Reader.GetValue(Reader.GetOrdinal("CustomerCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FromValue")) Then
                ' Integer or Decimal columns widen to Double here, and a fraction such as 0.1 may
                ' not be held exactly.
                m_FromValue = Reader.GetValue(Reader.GetOrdinal("FromValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ToValue")) Then
                m_ToValue = Reader.GetValue(Reader.GetOrdinal("ToValue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discount")) Then
                m_Discount = Reader.GetValue(Reader.GetOrdinal("Discount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
