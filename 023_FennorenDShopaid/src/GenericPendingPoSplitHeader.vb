' Abstract base for one record of the PendingPoSplitHeader table, holding thirteen column values
' in private fields. Construction hands the connection, optional transaction and, for
' single-record use, a condition and lock flag to fennoren.GenericWrapper, then sets Table.
' SetFieldValuesToFieldMembers copies the reader's current row into the fields, skipping nulls.
' The properties then read those fields or overwrite them. Every accessor throws
' NoCurrentPendingPoSplitHeaderException while IsAffected is True. Each successful set records the
' column name in DirtyFields and the value in AssignmentParams, keyed "@param_" plus the column
' name.
Imports Fennoren.ShopaidExceptions

''' <summary>
''' The Serializable attribute is not inherited. A subclass that must be serialized needs its own
''' attribute; the private m_ fields below are then included.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPendingPoSplitHeader
    Inherits fennoren.GenericWrapper

    ' Generic data member declarations follow
    Private m_PONumber as String
    Private m_PODate as DateTime
    ''' <summary>
    ''' In this class the column is spelled "levels" in lower case, and the field, property,
    ''' DirtyFields key, parameter key and reader lookup all use that spelling.
    ''' </summary>
    Private m_levels as Integer
    Private m_ratio as Double
    Private m_DispatchDate as DateTime
    Private m_ChequeNo as String
    Private m_ModeOfTransport as String
    Private m_TotalItems as Double
    Private m_TotalQty as Double
    Private m_TotalGross as Double
    Private m_TotalVat as Double
    Private m_TotalNet as Double
    ''' <summary>
    ''' m_TransactionValidity starts False. A DBNull column on a fresh object therefore reads back
    ''' the same as a stored False.
    ''' </summary>
    Private m_TransactionValidity as boolean


    ''' <summary>
    ''' Each property pairs a guarded getter with a setter that updates the field and records the
    ''' change. A field that was never loaded or set returns its type default: Nothing for String,
    ''' zero for Integer and Double, False for Boolean.
    ''' </summary>
    Public Property PONumber As String
        Get
            If Not me.IsAffected Then
                return m_PONumber
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Get

        Set(Value As String)
            ' The IsAffected check runs before anything else, so an affected record is neither
            ' changed nor recorded.
            If Not Me.IsAffected Then
                ' An expression already registered under "@param_PONumber" blocks a plain value
                ' for the same column. The exception is thrown before any state changes.
                IF ExpressionParams.containskey("@param_PONumber") Then
                  Throw New fennoren.ExpressionFoundException("PONumber")
                End If
                m_PONumber = Value
                ' The DirtyFields entry maps the column name to itself, and AssignmentParams holds
                ' the value under the prefixed key. Both keys must match the column spelling.
                Me.DirtyFields("PONumber") = "PONumber"
                Me.AssignmentParams("@param_PONumber") = Value
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Set

    End Property
    Public Property PODate As DateTime
        Get
            If Not me.IsAffected Then
                return m_PODate
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Get

        Set(Value As DateTime)
            If Not Me.IsAffected Then
                IF ExpressionParams.containskey("@param_PODate") Then
                  Throw New fennoren.ExpressionFoundException("PODate")
                End If
                m_PODate = Value
                Me.DirtyFields("PODate") = "PODate"
                Me.AssignmentParams("@param_PODate") = Value
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Set

    End Property
    Public Property levels As Integer
        Get
            If Not me.IsAffected Then
                return m_levels
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Get

        Set(Value As Integer)
            If Not Me.IsAffected Then
                ' The lower-case "@param_levels" key must be used by any code that registers an
                ' expression for this column, or this check will not see it.
                IF ExpressionParams.containskey("@param_levels") Then
                  Throw New fennoren.ExpressionFoundException("levels")
                End If
                m_levels = Value
                Me.DirtyFields("levels") = "levels"
                Me.AssignmentParams("@param_levels") = Value
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Set

    End Property
    Public Property ratio As Double
        Get
            If Not me.IsAffected Then
                return m_ratio
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                IF ExpressionParams.containskey("@param_ratio") Then
                  Throw New fennoren.ExpressionFoundException("ratio")
                End If
                m_ratio = Value
                Me.DirtyFields("ratio") = "ratio"
                Me.AssignmentParams("@param_ratio") = Value
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Set

    End Property
    Public Property DispatchDate As DateTime
        Get
            If Not me.IsAffected Then
                return m_DispatchDate
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Get

        Set(Value As DateTime)
            If Not Me.IsAffected Then
                IF ExpressionParams.containskey("@param_DispatchDate") Then
                  ' The same blocking rule applies to DispatchDate. Once an expression is
                  ' registered for it, only that expression can supply the column.
                  Throw New fennoren.ExpressionFoundException("DispatchDate")
                End If
                m_DispatchDate = Value
                Me.DirtyFields("DispatchDate") = "DispatchDate"
                Me.AssignmentParams("@param_DispatchDate") = Value
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Set

    End Property
    Public Property ChequeNo As String
        Get
            If Not me.IsAffected Then
                return m_ChequeNo
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Get

        Set(Value As String)
            If Not Me.IsAffected Then
                IF ExpressionParams.containskey("@param_ChequeNo") Then
                  Throw New fennoren.ExpressionFoundException("ChequeNo")
                End If
                m_ChequeNo = Value
                Me.DirtyFields("ChequeNo") = "ChequeNo"
                Me.AssignmentParams("@param_ChequeNo") = Value
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Set

    End Property
    Public Property ModeOfTransport As String
        Get
            If Not me.IsAffected Then
                return m_ModeOfTransport
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Get

        Set(Value As String)
            If Not Me.IsAffected Then
                IF ExpressionParams.containskey("@param_ModeOfTransport") Then
                  Throw New fennoren.ExpressionFoundException("ModeOfTransport")
                End If
                m_ModeOfTransport = Value
                Me.DirtyFields("ModeOfTransport") = "ModeOfTransport"
                Me.AssignmentParams("@param_ModeOfTransport") = Value
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Set

    End Property
    ''' <summary>
    ''' TotalItems is declared Double, like the other totals, so fractional counts are accepted
    ''' without rounding.
    ''' </summary>
    Public Property TotalItems As Double
        Get
            If Not me.IsAffected Then
                return m_TotalItems
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                IF ExpressionParams.containskey("@param_TotalItems") Then
                  Throw New fennoren.ExpressionFoundException("TotalItems")
                End If
                ' For example, TotalItems = 3 sets m_TotalItems to 3.0, DirtyFields("TotalItems")
                ' to "TotalItems" and AssignmentParams("@param_TotalItems") to 3.0.
                m_TotalItems = Value
                Me.DirtyFields("TotalItems") = "TotalItems"
                Me.AssignmentParams("@param_TotalItems") = Value
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Set

    End Property
    Public Property TotalQty As Double
        Get
            If Not me.IsAffected Then
                return m_TotalQty
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                IF ExpressionParams.containskey("@param_TotalQty") Then
                  Throw New fennoren.ExpressionFoundException("TotalQty")
                End If
                m_TotalQty = Value
                Me.DirtyFields("TotalQty") = "TotalQty"
                Me.AssignmentParams("@param_TotalQty") = Value
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Set

    End Property
    Public Property TotalGross As Double
        Get
            If Not me.IsAffected Then
                return m_TotalGross
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                IF ExpressionParams.containskey("@param_TotalGross") Then
                  Throw New fennoren.ExpressionFoundException("TotalGross")
                End If
                m_TotalGross = Value
                Me.DirtyFields("TotalGross") = "TotalGross"
                Me.AssignmentParams("@param_TotalGross") = Value
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Set

    End Property
    Public Property TotalVat As Double
        Get
            If Not me.IsAffected Then
                return m_TotalVat
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                IF ExpressionParams.containskey("@param_TotalVat") Then
                  Throw New fennoren.ExpressionFoundException("TotalVat")
                End If
                m_TotalVat = Value
                Me.DirtyFields("TotalVat") = "TotalVat"
                Me.AssignmentParams("@param_TotalVat") = Value
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Set

    End Property
    Public Property TotalNet As Double
        Get
            If Not me.IsAffected Then
                return m_TotalNet
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                IF ExpressionParams.containskey("@param_TotalNet") Then
                  Throw New fennoren.ExpressionFoundException("TotalNet")
                End If
                m_TotalNet = Value
                Me.DirtyFields("TotalNet") = "TotalNet"
                Me.AssignmentParams("@param_TotalNet") = Value
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Set

    End Property
    ''' <summary>
    ''' TransactionValidity follows the same guard-and-record pattern as the other properties. Its
    ''' getter cannot tell a stored False from a column that was null or never loaded.
    ''' </summary>
    Public Property TransactionValidity As boolean
        Get
            If Not me.IsAffected Then
                return m_TransactionValidity
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Get

        Set(Value As boolean)
            If Not Me.IsAffected Then
                IF ExpressionParams.containskey("@param_TransactionValidity") Then
                  Throw New fennoren.ExpressionFoundException("TransactionValidity")
                End If
                m_TransactionValidity = Value
                Me.DirtyFields("TransactionValidity") = "TransactionValidity"
                ' For example, TransactionValidity = True records
                ' DirtyFields("TransactionValidity") = "TransactionValidity" and
                ' AssignmentParams("@param_TransactionValidity") = True.
                Me.AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentPendingPoSplitHeaderException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Builds a wrapper without a condition. Table is set once MyBase.New has returned.
    ''' </summary>
    Protected Sub New (Connection as System.Data.IDbConnection, Optional Transaction as System.Data.IDbTransaction=Nothing)
      MyBase.New(Connection, Transaction)
      Table = "PendingPoSplitHeader"
    End Sub

    ' For building single record classes
    Protected Sub New(Condition as String, Connection as System.Data.IDbConnection, Optional Transaction as System.Data.IDbTransaction=Nothing, Optional IsLockRequired as Boolean = False)
      ' The single-record constructor passes its condition, transaction and lock flag straight to
      ' the base and then sets the same Table name.
      MyBase.New(Condition, Connection, Transaction, IsLockRequired)
      Table = "PendingPoSplitHeader"
    End Sub
    
    ''' <summary>
    ''' Reads only the row the reader is already on, since it never calls Read. Each column is found
    ''' by name through GetOrdinal, so the query may return extra columns or any column order. A
    ''' derived class may override the method.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(Reader as System.Data.IDataReader)
      Try
    	  ' A DBNull column is skipped. The field keeps what it held, so reloading over an object
    	  ' does not clear values the new row leaves null.
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then
              m_PONumber = CType(Reader.GetValue(Reader.GetOrdinal("PONumber")), String)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then
              m_PODate = CType(Reader.GetValue(Reader.GetOrdinal("PODate")), DateTime)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("levels")) Then
              m_levels = CType(Reader.GetValue(Reader.GetOrdinal("levels")), Integer)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("ratio")) Then
              m_ratio = CType(Reader.GetValue(Reader.GetOrdinal("ratio")), Double)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("DispatchDate")) Then
              ' CType unboxes the column value as DateTime. A value that cannot convert falls to
              ' the general handler below.
              m_DispatchDate = CType(Reader.GetValue(Reader.GetOrdinal("DispatchDate")), DateTime)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) Then
              m_ChequeNo = CType(Reader.GetValue(Reader.GetOrdinal("ChequeNo")), String)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("ModeOfTransport")) Then
              m_ModeOfTransport = CType(Reader.GetValue(Reader.GetOrdinal("ModeOfTransport")), String)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then
              ' The totals are converted to Double through CType. This lets numeric column types
              ' other than Double load as long as VB can convert them.
              m_TotalItems = CType(Reader.GetValue(Reader.GetOrdinal("TotalItems")), Double)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) Then
              m_TotalQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalQty")), Double)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("TotalGross")) Then
              m_TotalGross = CType(Reader.GetValue(Reader.GetOrdinal("TotalGross")), Double)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("TotalVat")) Then
              m_TotalVat = CType(Reader.GetValue(Reader.GetOrdinal("TotalVat")), Double)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) Then
              m_TotalNet = CType(Reader.GetValue(Reader.GetOrdinal("TotalNet")), Double)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
              ' CType to Boolean accepts a boxed Boolean and numeric values that VB converts,
              ' where zero becomes False.
              m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), boolean)
    	  End If
      Catch fld As IndexOutOfRangeException
        Reader.Close
        ' The caught message takes the place of the field name, followed by the Table value set in
        ' the constructors.
        throw New ApplicationException("The Field " & fld.Message & " does not exist in table " & Table)
      
      Catch e as Exception
         ' Every other failure also closes the reader before the exception is rethrown, so the
         ' reader is closed on each failure path.
         Reader.Close
        throw e
      End Try
    End Sub
End Class
