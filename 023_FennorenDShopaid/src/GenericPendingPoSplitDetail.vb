' Abstract base for one record of the PendingPoSplitDetail table. It keeps eight column values in
' private fields, fills them from an IDataReader, and exposes them through properties that guard
' access and record changes. Both constructors pass their arguments to fennoren.GenericWrapper and
' then set Table, which the loader's error message reads. A setter stores the value, adds the
' column name to DirtyFields and adds the value to AssignmentParams under "@param_" plus the
' column name. It refuses the value if ExpressionParams already holds that key.
Imports Fennoren.ShopaidExceptions

''' <summary>
''' Serializable covers the private m_ fields below. The attribute is not inherited, so each
''' concrete subclass must carry it too in order to be serialized.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPendingPoSplitDetail
    Inherits fennoren.GenericWrapper

    ' Generic data member declarations follow
    Private m_PONumber as String
    Private m_PODate as DateTime
    Private m_ProductCOde as Integer
    Private m_Levels as Integer
    Private m_ratio as Double
    Private m_POid as Integer
    ''' <summary>
    ''' On a fresh object m_Qty and m_FreeQty start at zero, so a DBNull column that is never loaded
    ''' reads back the same as a stored zero.
    ''' </summary>
    Private m_Qty as Double
    Private m_FreeQty as Double


    ''' <summary>
    ''' Each property follows one pattern. The getter returns the backing field unless IsAffected is
    ''' True, in which case it throws NoCurrentPendingPoSplitDetailException. The setter writes the
    ''' field and queues the change.
    ''' </summary>
    Public Property PONumber As String
        Get
            If Not me.IsAffected Then
                return m_PONumber
            Else
                Throw New NoCurrentPendingPoSplitDetailException
            End If
        End Get

        Set(Value As String)
            ' The IsAffected check comes first, so nothing is written or recorded on an affected
            ' record.
            If Not Me.IsAffected Then
                ' A column that already has an expression parameter cannot also take a plain
                ' value. This check runs before any state changes, so a rejected assignment leaves
                ' the field and both collections as they were.
                IF ExpressionParams.containskey("@param_PONumber") Then
                  Throw New fennoren.ExpressionFoundException("PONumber")
                End If
                m_PONumber = Value
                ' Both keys must match the column spelling exactly. Setting PONumber twice writes
                ' the same keys again, with the later value.
                Me.DirtyFields("PONumber") = "PONumber"
                Me.AssignmentParams("@param_PONumber") = Value
            Else
                Throw New NoCurrentPendingPoSplitDetailException
            End If
        End Set

    End Property
    Public Property PODate As DateTime
        Get
            If Not me.IsAffected Then
                return m_PODate
            Else
                Throw New NoCurrentPendingPoSplitDetailException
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
                Throw New NoCurrentPendingPoSplitDetailException
            End If
        End Set

    End Property
    Public Property ProductCOde As Integer
        Get
            If Not me.IsAffected Then
                return m_ProductCOde
            Else
                Throw New NoCurrentPendingPoSplitDetailException
            End If
        End Get

        Set(Value As Integer)
            If Not Me.IsAffected Then
                IF ExpressionParams.containskey("@param_ProductCOde") Then
                  Throw New fennoren.ExpressionFoundException("ProductCOde")
                End If
                m_ProductCOde = Value
                Me.DirtyFields("ProductCOde") = "ProductCOde"
                Me.AssignmentParams("@param_ProductCOde") = Value
            Else
                Throw New NoCurrentPendingPoSplitDetailException
            End If
        End Set

    End Property
    Public Property Levels As Integer
        Get
            If Not me.IsAffected Then
                return m_Levels
            Else
                Throw New NoCurrentPendingPoSplitDetailException
            End If
        End Get

        Set(Value As Integer)
            If Not Me.IsAffected Then
                IF ExpressionParams.containskey("@param_Levels") Then
                  Throw New fennoren.ExpressionFoundException("Levels")
                End If
                m_Levels = Value
                Me.DirtyFields("Levels") = "Levels"
                Me.AssignmentParams("@param_Levels") = Value
            Else
                Throw New NoCurrentPendingPoSplitDetailException
            End If
        End Set

    End Property
    Public Property ratio As Double
        Get
            If Not me.IsAffected Then
                return m_ratio
            Else
                Throw New NoCurrentPendingPoSplitDetailException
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
                Throw New NoCurrentPendingPoSplitDetailException
            End If
        End Set

    End Property
    Public Property POid As Integer
        Get
            If Not me.IsAffected Then
                return m_POid
            Else
                Throw New NoCurrentPendingPoSplitDetailException
            End If
        End Get

        Set(Value As Integer)
            If Not Me.IsAffected Then
                IF ExpressionParams.containskey("@param_POid") Then
                  Throw New fennoren.ExpressionFoundException("POid")
                End If
                m_POid = Value
                Me.DirtyFields("POid") = "POid"
                Me.AssignmentParams("@param_POid") = Value
            Else
                Throw New NoCurrentPendingPoSplitDetailException
            End If
        End Set

    End Property
    Public Property Qty As Double
        Get
            If Not me.IsAffected Then
                return m_Qty
            Else
                Throw New NoCurrentPendingPoSplitDetailException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                IF ExpressionParams.containskey("@param_Qty") Then
                  Throw New fennoren.ExpressionFoundException("Qty")
                End If
                ' For example, Qty = 12.5 leaves m_Qty at 12.5, DirtyFields("Qty") at "Qty" and
                ' AssignmentParams("@param_Qty") at 12.5.
                m_Qty = Value
                Me.DirtyFields("Qty") = "Qty"
                Me.AssignmentParams("@param_Qty") = Value
            Else
                Throw New NoCurrentPendingPoSplitDetailException
            End If
        End Set

    End Property
    Public Property FreeQty As Double
        Get
            If Not me.IsAffected Then
                return m_FreeQty
            Else
                Throw New NoCurrentPendingPoSplitDetailException
            End If
        End Get

        Set(Value As Double)
            If Not Me.IsAffected Then
                IF ExpressionParams.containskey("@param_FreeQty") Then
                  Throw New fennoren.ExpressionFoundException("FreeQty")
                End If
                m_FreeQty = Value
                Me.DirtyFields("FreeQty") = "FreeQty"
                Me.AssignmentParams("@param_FreeQty") = Value
            Else
                Throw New NoCurrentPendingPoSplitDetailException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Builds a wrapper with no condition. Table is assigned only after MyBase.New returns.
    ''' </summary>
    Protected Sub New (Connection as System.Data.IDbConnection, Optional Transaction as System.Data.IDbTransaction=Nothing)
      MyBase.New(Connection, Transaction)
      Table = "PendingPoSplitDetail"
    End Sub

    ' For building single record classes
    Protected Sub New(Condition as String, Connection as System.Data.IDbConnection, Optional Transaction as System.Data.IDbTransaction=Nothing, Optional IsLockRequired as Boolean = False)
      ' The condition, transaction and lock flag go to the base constructor unchanged.
      MyBase.New(Condition, Connection, Transaction, IsLockRequired)
      Table = "PendingPoSplitDetail"
    End Sub
    
    ''' <summary>
    ''' Copies the reader's current row into the m_ fields, looking up each column by name, so
    ''' column order in the query does not matter. It never calls Read, so the caller must position
    ''' the reader first, and on success the reader stays open.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(Reader as System.Data.IDataReader)
      Try
    	  ' A DBNull column is skipped, so the field keeps its earlier value, or its type default
    	  ' on a fresh object.
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then
              m_PONumber = CType(Reader.GetValue(Reader.GetOrdinal("PONumber")), String)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then
              m_PODate = CType(Reader.GetValue(Reader.GetOrdinal("PODate")), DateTime)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCOde")) Then
              ' CType converts the boxed value to Integer. A value that cannot be converted raises
              ' an exception that falls to the general handler below.
              m_ProductCOde = CType(Reader.GetValue(Reader.GetOrdinal("ProductCOde")), Integer)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("Levels")) Then
              m_Levels = CType(Reader.GetValue(Reader.GetOrdinal("Levels")), Integer)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("ratio")) Then
              m_ratio = CType(Reader.GetValue(Reader.GetOrdinal("ratio")), Double)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("POid")) Then
              m_POid = CType(Reader.GetValue(Reader.GetOrdinal("POid")), Integer)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("Qty")) Then
              m_Qty = CType(Reader.GetValue(Reader.GetOrdinal("Qty")), Double)
    	  End If
    	  If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
              m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
    	  End If
      Catch fld As IndexOutOfRangeException
        ' GetOrdinal raises IndexOutOfRangeException for a column the reader lacks. Fields copied
        ' before the missing column keep their new values.
        Reader.Close
        throw New ApplicationException("The Field " & fld.Message & " does not exist in table " & Table)
      
      Catch e as Exception
         ' Any other failure, such as a failed conversion, also closes the reader before the
         ' exception is thrown again.
         Reader.Close
        throw e
      End Try
    End Sub
End Class
