' Maps one row of the AutoOrderInformation table onto typed properties of an abstract wrapper
' built on GenericWrapper. Two paths write the private fields: the property setters, which also
' record the change in the base class's DirtyFields and AssignmentParams collections, and
' SetFieldValuesToFieldMembers, which copies a reader row into the fields without touching those
' collections. Because of that split, only values assigned through setters appear as pending
' changes. Every getter and setter throws NoCurrentAutoOrderInfoException while IsAffected is
' true, so callers must check that state before reading or assigning.
Imports System
Imports System.Data
Imports Fennoren

''' <summary>
''' MustInherit with only Protected constructors, so it is used only through a derived class that
''' supplies the concrete type.
''' </summary>
<Serializable()> Public MustInherit Class GenericAutoOrderInfo
    Inherits GenericWrapper
  Const S_Serialnumber As String = "Serialnumber"
  Const S_Suppliercode As String = "Suppliercode"
  Const S_Suppliername As String = "Suppliername"
  Const S_Productcodes As String = "Productcodes"
  Const S_Numberofitemsordered As String = "Numberofitemsordered"
  Const S_Orderquantity As String = "Orderquantity"
  Const S_Ordervalue As String = "Ordervalue"
  Const S_Orderprocessed As String = "Orderprocessed"

  ''' <summary>
  ''' Until a setter runs or a non-null column is read, these keep their type defaults: 0 for
  ''' Integer and Double, Nothing for String, and False for Boolean.
  ''' </summary>
  Private m_Serialnumber As Integer
  Private m_Suppliercode As String
  Private m_Suppliername As String
  Private m_Productcodes As String
  Private m_Numberofitemsordered As Integer
  Private m_Orderquantity As String
  Private m_Ordervalue As Double
  Private m_Orderprocessed As Boolean


  ''' <summary>
  ''' All eight properties follow this pattern. The getter returns the cached field. The setter
  ''' first rejects the call if ExpressionParams already holds an expression for this column, then
  ''' stores the value and records it as a pending assignment.
  ''' </summary>
  Public Property Serialnumber() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_Serialnumber
      Else
        Throw New NoCurrentAutoOrderInfoException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        ' An entry in ExpressionParams under the same key blocks a plain value for that column.
        ' The check runs before any state changes, so a rejected assignment leaves the field,
        ' DirtyFields and AssignmentParams as they were.
        If Me.ExpressionParams.ContainsKey("@param_" & S_Serialnumber) Then
          Throw New Fennoren.ExpressionFoundException(S_Serialnumber)
        End If

        m_Serialnumber = Value
        ' DirtyFields holds only the column name, while AssignmentParams holds the value itself.
        ' Both are keyed by column, so the two entries for one column stay paired.
        Me.DirtyFields.Item(S_Serialnumber) = S_Serialnumber
        Me.AssignmentParams.Item("@param_" & S_Serialnumber) = Value
      Else
        Throw New NoCurrentAutoOrderInfoException
      End If
    End Set
  End Property

  Public Property Suppliercode() As String
    Get
      If Not Me.IsAffected Then
        Return m_Suppliercode
      Else
        Throw New NoCurrentAutoOrderInfoException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_Suppliercode) Then
          Throw New Fennoren.ExpressionFoundException(S_Suppliercode)
        End If

        m_Suppliercode = Value
        Me.DirtyFields.Item(S_Suppliercode) = S_Suppliercode
        Me.AssignmentParams.Item("@param_" & S_Suppliercode) = Value
      Else
        Throw New NoCurrentAutoOrderInfoException
      End If
    End Set
  End Property

  Public Property Suppliername() As String
    Get
      If Not Me.IsAffected Then
        Return m_Suppliername
      Else
        Throw New NoCurrentAutoOrderInfoException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_Suppliername) Then
          Throw New Fennoren.ExpressionFoundException(S_Suppliername)
        End If

        m_Suppliername = Value
        Me.DirtyFields.Item(S_Suppliername) = S_Suppliername
        Me.AssignmentParams.Item("@param_" & S_Suppliername) = Value
      Else
        Throw New NoCurrentAutoOrderInfoException
      End If
    End Set
  End Property

  Public Property Productcodes() As String
    Get
      If Not Me.IsAffected Then
        Return m_Productcodes
      Else
        Throw New NoCurrentAutoOrderInfoException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_Productcodes) Then
          Throw New Fennoren.ExpressionFoundException(S_Productcodes)
        End If

        m_Productcodes = Value
        Me.DirtyFields.Item(S_Productcodes) = S_Productcodes
        Me.AssignmentParams.Item("@param_" & S_Productcodes) = Value
      Else
        Throw New NoCurrentAutoOrderInfoException
      End If
    End Set
  End Property

  Public Property Numberofitemsordered() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_Numberofitemsordered
      Else
        Throw New NoCurrentAutoOrderInfoException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_Numberofitemsordered) Then
          Throw New Fennoren.ExpressionFoundException(S_Numberofitemsordered)
        End If

        m_Numberofitemsordered = Value
        Me.DirtyFields.Item(S_Numberofitemsordered) = S_Numberofitemsordered
        Me.AssignmentParams.Item("@param_" & S_Numberofitemsordered) = Value
      Else
        Throw New NoCurrentAutoOrderInfoException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Unlike Numberofitemsordered, this column is carried as text and read with CStr, so no numeric
  ''' conversion or check applies to it.
  ''' </summary>
  Public Property Orderquantity() As String
    Get
      If Not Me.IsAffected Then
        Return m_Orderquantity
      Else
        Throw New NoCurrentAutoOrderInfoException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_Orderquantity) Then
          Throw New Fennoren.ExpressionFoundException(S_Orderquantity)
        End If

        m_Orderquantity = Value
        Me.DirtyFields.Item(S_Orderquantity) = S_Orderquantity
        Me.AssignmentParams.Item("@param_" & S_Orderquantity) = Value
      Else
        Throw New NoCurrentAutoOrderInfoException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Read with CDbl, so an exact decimal column value may come back with binary floating-point
  ''' rounding.
  ''' </summary>
  Public Property Ordervalue() As Double
    Get
      If Not Me.IsAffected Then
        Return m_Ordervalue
      Else
        Throw New NoCurrentAutoOrderInfoException
      End If
    End Get
    Set(ByVal Value As Double)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_Ordervalue) Then
          Throw New Fennoren.ExpressionFoundException(S_Ordervalue)
        End If

        m_Ordervalue = Value
        Me.DirtyFields.Item(S_Ordervalue) = S_Ordervalue
        Me.AssignmentParams.Item("@param_" & S_Ordervalue) = Value
      Else
        Throw New NoCurrentAutoOrderInfoException
      End If
    End Set
  End Property

  Public Property Orderprocessed() As Boolean
    Get
      If Not Me.IsAffected Then
        Return m_Orderprocessed
      Else
        Throw New NoCurrentAutoOrderInfoException
      End If
    End Get
    Set(ByVal Value As Boolean)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_Orderprocessed) Then
          Throw New Fennoren.ExpressionFoundException(S_Orderprocessed)
        End If

        m_Orderprocessed = Value
        Me.DirtyFields.Item(S_Orderprocessed) = S_Orderprocessed
        Me.AssignmentParams.Item("@param_" & S_Orderprocessed) = Value
      Else
        Throw New NoCurrentAutoOrderInfoException
      End If
    End Set
  End Property


  ''' <summary>
  ''' Table is assigned only after MyBase.New returns, so anything the base constructor does runs
  ''' before Table holds "AutoOrderInformation".
  ''' </summary>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    Me.Table = "AutoOrderInformation"
  End Sub

  ''' <summary>
  ''' Passes Condition to the base constructor along with the connection and optional transaction.
  ''' Unlike the sibling wrappers, no lock flag is passed here.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Condition, Connection, Transaction)
    Me.Table = "AutoOrderInformation"
  End Sub

  ''' <summary>
  ''' Copies one row from an already positioned reader into the private fields, one column at a
  ''' time. A derived class can override it. It sets neither DirtyFields nor AssignmentParams, so a
  ''' freshly loaded row has no pending changes.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    Try
      ' A DBNull column is skipped rather than cleared, so the field keeps whatever it held
      ' before. On a new object that is its type default.
      If Not Reader.IsDBNull(Reader.GetOrdinal(S_Serialnumber)) Then
        Me.m_Serialnumber = CInt(Reader.GetValue(Reader.GetOrdinal(S_Serialnumber)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_Suppliercode)) Then
        Me.m_Suppliercode = CStr(Reader.GetValue(Reader.GetOrdinal(S_Suppliercode)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_Suppliername)) Then
        Me.m_Suppliername = CStr(Reader.GetValue(Reader.GetOrdinal(S_Suppliername)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_Productcodes)) Then
        Me.m_Productcodes = CStr(Reader.GetValue(Reader.GetOrdinal(S_Productcodes)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_Numberofitemsordered)) Then
        ' CInt rounds a fractional value to the nearest even integer, e.g. 7.5 becomes 8 and 6.5
        ' becomes 6. Values outside the Integer range raise OverflowException, which reaches the
        ' general catch.
        Me.m_Numberofitemsordered = CInt(Reader.GetValue(Reader.GetOrdinal(S_Numberofitemsordered)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_Orderquantity)) Then
        Me.m_Orderquantity = CStr(Reader.GetValue(Reader.GetOrdinal(S_Orderquantity)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_Ordervalue)) Then
        Me.m_Ordervalue = CDbl(Reader.GetValue(Reader.GetOrdinal(S_Ordervalue)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_Orderprocessed)) Then
        ' CBool maps a numeric 0 to False and any other number to True.
        Me.m_Orderprocessed = CBool(Reader.GetValue(Reader.GetOrdinal(S_Orderprocessed)))
      End If
    Catch e As System.IndexOutOfRangeException
      Reader.Close()
      Throw New ApplicationException("The Field " & e.Message & " does not exist in table " & Me.Table)
    Catch e As Exception
      Reader.Close()
      Throw e
    End Try
  End Sub

End Class
