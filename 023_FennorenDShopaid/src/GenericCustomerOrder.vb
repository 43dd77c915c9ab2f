<Serializable()> Public MustInherit Class GenericCustomerOrder
    Inherits GenericWrapper

    Private m_Validity As Boolean
    Public Property Validity() As Boolean
        Get
            ' The getter throws rather than return the held value once IsAffected is True.
            If Not Me.IsAffected Then Return m_Validity Else Throw New NoCurrentCustomerOrderException
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                ' If ExpressionParams already holds "@param_Validity", the plain assignment is
                ' refused before any state changes.
                If Me.ExpressionParams.ContainsKey("@param_Validity") Then Throw _
                               New ExpressionFoundException("Validity")
                ' For example, assigning True stores it here, marks "Validity" dirty and places
                ' True under "@param_Validity". The other setters in this class do the same for
                ' their own columns.
                m_Validity = Value
                DirtyFields("Validity") = "Validity"
                AssignmentParams("@param_Validity") = Value
            Else
                Throw New NoCurrentCustomerOrderException
            End If
        End Set
    End Property

    Private m_Customercode As Integer
    Public Property Customercode() As Integer
        Get
            If Not Me.IsAffected Then Return m_Customercode Else Throw New NoCurrentCustomerOrderException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Customercode") Then Throw _
                               New ExpressionFoundException("Customercode")
                m_Customercode = Value
                DirtyFields("Customercode") = "Customercode"
                AssignmentParams("@param_Customercode") = Value
            Else
                Throw New NoCurrentCustomerOrderException
            End If
        End Set
    End Property

    Private m_Productcode As Integer
    Public Property Productcode() As Integer
        Get
            If Not Me.IsAffected Then Return m_Productcode Else Throw New NoCurrentCustomerOrderException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Productcode") Then Throw _
                               New ExpressionFoundException("Productcode")
                m_Productcode = Value
                DirtyFields("Productcode") = "Productcode"
                AssignmentParams("@param_Productcode") = Value
            Else
                Throw New NoCurrentCustomerOrderException
            End If
        End Set
    End Property

    Private m_Quantity As Double
    Public Property Quantity() As Double
        Get
            If Not Me.IsAffected Then Return m_Quantity Else Throw New NoCurrentCustomerOrderException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Quantity") Then Throw _
                               New ExpressionFoundException("Quantity")
                m_Quantity = Value
                DirtyFields("Quantity") = "Quantity"
                AssignmentParams("@param_Quantity") = Value
            Else
                Throw New NoCurrentCustomerOrderException
            End If
        End Set
    End Property

    Private m_Numberofdays As Integer
    Public Property Numberofdays() As Integer
        Get
            If Not Me.IsAffected Then Return m_Numberofdays Else Throw New NoCurrentCustomerOrderException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Numberofdays") Then Throw _
                               New ExpressionFoundException("Numberofdays")
                m_Numberofdays = Value
                DirtyFields("Numberofdays") = "Numberofdays"
                AssignmentParams("@param_Numberofdays") = Value
            Else
                Throw New NoCurrentCustomerOrderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Both date-range bounds are held as Integer, not Date, so the loader converts their columns
    ''' with CInt.
    ''' </summary>
    Private m_Expecteddaterangefrom As Integer
    Public Property Expecteddaterangefrom() As Integer
        Get
            If Not Me.IsAffected Then Return m_Expecteddaterangefrom Else Throw New NoCurrentCustomerOrderException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Expecteddaterangefrom") Then Throw _
                               New ExpressionFoundException("Expecteddaterangefrom")
                m_Expecteddaterangefrom = Value
                DirtyFields("Expecteddaterangefrom") = "Expecteddaterangefrom"
                AssignmentParams("@param_Expecteddaterangefrom") = Value
            Else
                Throw New NoCurrentCustomerOrderException
            End If
        End Set
    End Property

    Private m_Expecteddaterangeto As Integer
    Public Property Expecteddaterangeto() As Integer
        Get
            If Not Me.IsAffected Then Return m_Expecteddaterangeto Else Throw New NoCurrentCustomerOrderException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Expecteddaterangeto") Then Throw _
                               New ExpressionFoundException("Expecteddaterangeto")
                m_Expecteddaterangeto = Value
                DirtyFields("Expecteddaterangeto") = "Expecteddaterangeto"
                AssignmentParams("@param_Expecteddaterangeto") = Value
            Else
                Throw New NoCurrentCustomerOrderException
            End If
        End Set
    End Property

    Private m_Actualpurchaseqty As Double
    Public Property Actualpurchaseqty() As Double
        Get
            If Not Me.IsAffected Then Return m_Actualpurchaseqty Else Throw New NoCurrentCustomerOrderException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Actualpurchaseqty") Then Throw _
                               New ExpressionFoundException("Actualpurchaseqty")
                m_Actualpurchaseqty = Value
                DirtyFields("Actualpurchaseqty") = "Actualpurchaseqty"
                AssignmentParams("@param_Actualpurchaseqty") = Value
            Else
                Throw New NoCurrentCustomerOrderException
            End If
        End Set
    End Property

    Private m_Dateofpurchase As Date
    Public Property Dateofpurchase() As Date
        Get
            If Not Me.IsAffected Then Return m_Dateofpurchase Else Throw New NoCurrentCustomerOrderException
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Dateofpurchase") Then Throw _
                               New ExpressionFoundException("Dateofpurchase")
                m_Dateofpurchase = Value
                DirtyFields("Dateofpurchase") = "Dateofpurchase"
                AssignmentParams("@param_Dateofpurchase") = Value
            Else
                Throw New NoCurrentCustomerOrderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is set after the base constructor returns, and the loader's missing-column message
    ''' quotes it.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, _
    Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "CustomerOrder"
    End Sub
    ''' <summary>
    ''' This constructor takes no lock flag and always passes False to GenericWrapper, so callers
    ''' cannot request a lock through it.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, _
    ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Condition, Connection, Transaction, False)
        Me.Table = "CustomerOrder"
    End Sub
    ''' <summary>
    ''' Copies the reader's current row into the fields without going through the setters, so
    ''' nothing is marked dirty and neither IsAffected nor ExpressionParams is checked. A DBNull
    ''' column is skipped, so its field keeps its earlier value, for example Quantity stays 0.0 on a
    ''' fresh object.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As _
                   IDataReader)
        Try
            ' CBool maps a numeric 0 to False and any other number to True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Validity")) Then _
           m_Validity = _
           CBool((Reader.GetValue(Reader.GetOrdinal("Validity"))))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Customercode")) Then _
           m_Customercode = _
           CInt((Reader.GetValue(Reader.GetOrdinal("Customercode"))))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then _
           m_Productcode = _
           CInt((Reader.GetValue(Reader.GetOrdinal("Productcode"))))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then _
           m_Quantity = _
           CDbl((Reader.GetValue(Reader.GetOrdinal("Quantity"))))
            ' CInt rounds a half to the nearest even integer, so a Numberofdays of 2.5 becomes 2
            ' and 3.5 becomes 4.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Numberofdays")) Then _
           m_Numberofdays = _
           CInt((Reader.GetValue(Reader.GetOrdinal("Numberofdays"))))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Expecteddaterangefrom")) Then _
           m_Expecteddaterangefrom = _
           CInt((Reader.GetValue(Reader.GetOrdinal("Expecteddaterangefrom"))))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Expecteddaterangeto")) Then _
           m_Expecteddaterangeto = _
           CInt((Reader.GetValue(Reader.GetOrdinal("Expecteddaterangeto"))))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Actualpurchaseqty")) Then _
           m_Actualpurchaseqty = _
           CDbl((Reader.GetValue(Reader.GetOrdinal("Actualpurchaseqty"))))
            ' CDate takes a DateTime column as it is. A string column is parsed using the current
            ' culture.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dateofpurchase")) Then _
           m_Dateofpurchase = _
           CDate((Reader.GetValue(Reader.GetOrdinal("Dateofpurchase"))))
        Catch E As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for a missing column. The reader is
            ' closed before the error is rewrapped, with the exception message in the field-name
            ' position.
            Reader.Close()
            Throw New ApplicationException("The Field " & E.Message & " does " &
      "not exist in table " & Me.Table)
        Catch E As Exception
            ' Any other failure, such as a bad cast, also closes the reader before it propagates.
            Reader.Close()
            Throw E
        End Try
    End Sub

    ''' <summary>
    ''' Records each key of PropertyTable as a dirty column and stores its value, with no check that
    ''' the key names a property. It does not consult ExpressionParams or IsAffected, and it does
    ''' not update the m_ fields, so the getters keep returning the earlier loaded values. An empty
    ''' table changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim ThisProperty As String
        Try
            For Each ThisProperty In PropertyTable.Keys
                ' The dirty key and the parameter name both have any spaces removed. For example,
                ' "Date of purchase" gives DirtyFields("Dateofpurchase") and
                ' "@param_Dateofpurchase".
                Me.DirtyFields(Replace(ThisProperty.ToString(), " ", "")) = "" & Replace(ThisProperty.ToString(), " ", "") & ""
                Me.AssignmentParams("@param_" & Replace(ThisProperty.ToString(), " ", "")) = _
                PropertyTable(ThisProperty)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Replaces each value in the caller's PropertyTable with the current value of the property
    ''' that the key names, looked up on the runtime type so that subclass properties count too.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim ThisProperty As String
        ' The entries are copied first because assigning PropertyTable(key) while enumerating
        ' PropertyTable.Keys would make the enumerator throw InvalidOperationException.
        Dim Properties As New Hashtable
        Dim ThisPropertyInfo As System.Reflection.PropertyInfo
        Dim ThisType As Type
        Try
            ThisType = Me.GetType
            For Each ThisProperty In PropertyTable.Keys
                Properties.Add(ThisProperty, PropertyTable(ThisProperty))
            Next
            For Each ThisProperty In Properties.Keys
                ' The lookup drops spaces but is case-sensitive, so "Date of purchase" finds
                ' Dateofpurchase while "DateOfPurchase" finds nothing.
                ThisPropertyInfo = ThisType.GetProperty _
                  (Replace(ThisProperty, " ", ""))
                ' The value is read through the getter, so when IsAffected is True this raises
                ' NoCurrentCustomerOrderException wrapped in a TargetInvocationException.
                PropertyTable(ThisProperty) = ThisPropertyInfo.GetValue(Me, _
                      Nothing)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
