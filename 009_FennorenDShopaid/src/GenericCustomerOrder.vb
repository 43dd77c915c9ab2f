''' <summary> 
''' The auto generated class for table "CustomerOrder" 
''' </summary> 
<Serializable()> _
    Public MustInherit Class GenericCustomerOrder
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing values for the nine columns, written by the reader load and the setters and returned
    ''' by the getters.
    ''' </summary>
    Private m_Validity As Boolean
    Private m_Customercode As Integer
    Private m_Productcode As Integer
    Private m_Quantity As Double
    Private m_Numberofdays As Integer
    Private m_Expecteddaterangefrom As Integer
    Private m_Expecteddaterangeto As Integer
    Private m_Actualpurchaseqty As Double
    Private m_Dateofpurchase As Date

    ''' <summary>
    ''' This function will set values to the properties of the CustomerOrder named in the Hashtable
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)

        Try

            Dim key As String
            ' Every key is taken as a column name; nothing checks it against the properties,
            ' IsAffected or ExpressionParams.
            For Each key In PropertyTable.Keys
                ' The DirtyFields key keeps any spaces while the parameter name loses them:
                ' "Actual purchase qty" gives DirtyFields("Actual purchase qty") and
                ' "@param_Actualpurchaseqty".
                DirtyFields(key) = "" & key & ""
                ' Only the parameter is queued; the m_ members keep their old values, so the
                ' getters do not reflect what was passed in.
                AssignmentParams("@param_" & Replace(key.ToString(), " ", "")) = PropertyTable(key)
            Next
        Catch ex As Exception
            ' Keys recorded before a failure stay recorded when the exception reaches the caller.
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' This function will populate the properties of the CustomerOrder  as specified in the Hashtable
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)

        Try

            ' Keys are copied first because assigning into PropertyTable while enumerating its own
            ' Keys collection would throw.
            Dim MyHash As New Hashtable
            Dim MyType As System.Type = Me.GetType()
            Dim key As String

            For Each key In PropertyTable.Keys
                MyHash.Add(key, PropertyTable(key))
            Next

            For Each key In MyHash.Keys
                Dim MyProperty As System.Reflection.PropertyInfo
                ' The key with spaces removed must name a public property of the runtime type,
                ' matched case-sensitively: "Customer code" finds Customercode, but "CustomerCode"
                ' does not, because of the lower-case c.
                MyProperty = MyType.GetProperty(Replace(key, " ", ""))

                ' The value is written back under the original key. If a getter throws
                ' NoCurrentCustomerOrderException, the loop stops with the earlier keys already
                ' updated.
                PropertyTable(key) = MyProperty.GetValue(Me, Nothing)

            Next

        Catch ex As Exception

            ' The exception leaves with its original type, and the caller's table may already hold
            ' some of the new values.
            Throw ex

        End Try
    End Sub

    ' Properties representing the database columns for the table "CustomerOrder"

    ''' <summary>
    ''' Column Name: Validity
    ''' </summary>
    Public Property Validity() As Boolean
        Get
            ' The getter returns the member only while IsAffected is False; otherwise it throws
            ' NoCurrentCustomerOrderException.
            If IsAffected = False Then
                Return m_Validity
            Else
                Throw New NoCurrentCustomerOrderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' The IsAffected check comes first, then the ExpressionParams check, and only after
            ' both pass is anything written.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Validity") Then
                    Throw New ExpressionFoundException("Validity")
                Else

                    ' False is stored and queued like True, so clearing Validity still marks the
                    ' column dirty.
                    m_Validity = Value
                    DirtyFields("Validity") = "Validity"
                    AssignmentParams("@param_Validity") = Value

                End If
            Else
                Throw New NoCurrentCustomerOrderException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: Customercode
    ''' </summary>
    Public Property Customercode() As Integer
        Get
            If IsAffected = False Then
                Return m_Customercode
            Else
                Throw New NoCurrentCustomerOrderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Customercode") Then
                    Throw New ExpressionFoundException("Customercode")
                Else

                    ' The member, DirtyFields entry and parameter are set together, so a read
                    ' after this returns the value that is queued for the column.
                    m_Customercode = Value
                    DirtyFields("Customercode") = "Customercode"
                    AssignmentParams("@param_Customercode") = Value

                End If
            Else
                Throw New NoCurrentCustomerOrderException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: Productcode
    ''' </summary>
    Public Property Productcode() As Integer
        Get
            If IsAffected = False Then
                Return m_Productcode
            Else
                Throw New NoCurrentCustomerOrderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Productcode") Then
                    Throw New ExpressionFoundException("Productcode")
                Else

                    m_Productcode = Value
                    DirtyFields("Productcode") = "Productcode"
                    AssignmentParams("@param_Productcode") = Value

                End If
            Else
                Throw New NoCurrentCustomerOrderException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: Quantity
    ''' </summary>
    Public Property Quantity() As Double
        Get
            If IsAffected = False Then
                Return m_Quantity
            Else
                Throw New NoCurrentCustomerOrderException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Quantity") Then
                    Throw New ExpressionFoundException("Quantity")
                Else

                    ' Quantity is a Double with no sign check, so a negative or fractional amount
                    ' is stored as given.
                    m_Quantity = Value
                    DirtyFields("Quantity") = "Quantity"
                    AssignmentParams("@param_Quantity") = Value

                End If
            Else
                Throw New NoCurrentCustomerOrderException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: Numberofdays
    ''' </summary>
    Public Property Numberofdays() As Integer
        Get
            If IsAffected = False Then
                Return m_Numberofdays
            Else
                Throw New NoCurrentCustomerOrderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Numberofdays") Then
                    Throw New ExpressionFoundException("Numberofdays")
                Else

                    ' Numberofdays is stored without any range check, so zero and negative values
                    ' are kept.
                    m_Numberofdays = Value
                    DirtyFields("Numberofdays") = "Numberofdays"
                    AssignmentParams("@param_Numberofdays") = Value

                End If
            Else
                Throw New NoCurrentCustomerOrderException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: Expecteddaterangefrom
    ''' </summary>
    Public Property Expecteddaterangefrom() As Integer
        Get
            If IsAffected = False Then
                Return m_Expecteddaterangefrom
            Else
                Throw New NoCurrentCustomerOrderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Expecteddaterangefrom") Then
                    Throw New ExpressionFoundException("Expecteddaterangefrom")
                Else

                    ' Both expected-range properties are Integers rather than Dates, and nothing
                    ' here compares them, so the from value may exceed the to value.
                    m_Expecteddaterangefrom = Value
                    DirtyFields("Expecteddaterangefrom") = "Expecteddaterangefrom"
                    AssignmentParams("@param_Expecteddaterangefrom") = Value

                End If
            Else
                Throw New NoCurrentCustomerOrderException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: Expecteddaterangeto
    ''' </summary>
    Public Property Expecteddaterangeto() As Integer
        Get
            If IsAffected = False Then
                Return m_Expecteddaterangeto
            Else
                Throw New NoCurrentCustomerOrderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Expecteddaterangeto") Then
                    Throw New ExpressionFoundException("Expecteddaterangeto")
                Else

                    m_Expecteddaterangeto = Value
                    DirtyFields("Expecteddaterangeto") = "Expecteddaterangeto"
                    AssignmentParams("@param_Expecteddaterangeto") = Value

                End If
            Else
                Throw New NoCurrentCustomerOrderException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: Actualpurchaseqty
    ''' </summary>
    Public Property Actualpurchaseqty() As Double
        Get
            If IsAffected = False Then
                Return m_Actualpurchaseqty
            Else
                Throw New NoCurrentCustomerOrderException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Actualpurchaseqty") Then
                    Throw New ExpressionFoundException("Actualpurchaseqty")
                Else

                    ' Actualpurchaseqty is independent of Quantity; a purchase larger than the
                    ' ordered amount is accepted.
                    m_Actualpurchaseqty = Value
                    DirtyFields("Actualpurchaseqty") = "Actualpurchaseqty"
                    AssignmentParams("@param_Actualpurchaseqty") = Value

                End If
            Else
                Throw New NoCurrentCustomerOrderException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Column Name: Dateofpurchase
    ''' </summary>
    Public Property Dateofpurchase() As Date
        Get
            If IsAffected = False Then
                Return m_Dateofpurchase
            Else
                Throw New NoCurrentCustomerOrderException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Dateofpurchase") Then
                    Throw New ExpressionFoundException("Dateofpurchase")
                Else

                    ' No range check is made, so the default Date value is stored and queued like
                    ' any other.
                    m_Dateofpurchase = Value
                    DirtyFields("Dateofpurchase") = "Dateofpurchase"
                    AssignmentParams("@param_Dateofpurchase") = Value

                End If
            Else
                Throw New NoCurrentCustomerOrderException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Passes the connection and optional transaction to the base first, then sets Table to
    ''' CustomerOrder.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "CustomerOrder"
    End Sub

    ''' <summary>
    ''' This form takes no lock option and always passes False to the base, then sets the table
    ''' name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Condition, Connection, Transaction, False)
        Table = "CustomerOrder"

    End Sub

    ''' <summary>
    ''' Fills the members from the reader's current row directly, skipping the setters, so
    ''' DirtyFields and AssignmentParams stay as they were.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            ' Each column must be present in the result for GetOrdinal to succeed, and a NULL
            ' column keeps the member's previous value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Validity")) Then
                ' Non-zero numeric values convert to True and zero converts to False.
                m_Validity = Reader.GetValue(Reader.GetOrdinal("Validity"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customercode")) Then
                ' Implicit conversion rounds to the nearest even integer, so a decimal 4.5 becomes
                ' 4 and 5.5 becomes 6.
                m_Customercode = Reader.GetValue(Reader.GetOrdinal("Customercode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then
                m_Productcode = Reader.GetValue(Reader.GetOrdinal("Productcode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
                m_Quantity = Reader.GetValue(Reader.GetOrdinal("Quantity"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Numberofdays")) Then
                m_Numberofdays = Reader.GetValue(Reader.GetOrdinal("Numberofdays"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Expecteddaterangefrom")) Then
                m_Expecteddaterangefrom = Reader.GetValue(Reader.GetOrdinal("Expecteddaterangefrom"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Expecteddaterangeto")) Then
                m_Expecteddaterangeto = Reader.GetValue(Reader.GetOrdinal("Expecteddaterangeto"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Actualpurchaseqty")) Then
                m_Actualpurchaseqty = Reader.GetValue(Reader.GetOrdinal("Actualpurchaseqty"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dateofpurchase")) Then
                ' The column must hold a value that converts to Date; otherwise the conversion
                ' throws and the members after it are not loaded.
                m_Dateofpurchase = Reader.GetValue(Reader.GetOrdinal("Dateofpurchase"))
            End If

        Catch ex As Exception
            ' Members assigned before the failing column keep their new values when the exception
            ' is passed on.
            Throw ex
        End Try
    End Sub

End Class
