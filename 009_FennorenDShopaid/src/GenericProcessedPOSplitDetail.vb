' Holds one row of the ProcessedPOSplitDetail table as eight typed fields.
' SetFieldValuesToFieldMembers fills the fields from a data reader. Each property setter writes
' its field and records the change in the inherited DirtyFields and AssignmentParams collections,
' under the column name and an "@param_" key. Getters and setters throw while the inherited
' IsAffected flag is true. A setter also refuses a column that already has an entry in
' ExpressionParams.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren


''' <summary>
''' MustInherit with only Protected constructors, so instances come from derived classes. The
''' Serializable attribute covers the private m_ fields, including values copied in by the loader.
''' </summary>
<Serializable()>  _
Public MustInherit Class GenericProcessedPOSplitDetail
    Inherits GenericWrapper
    
    Private m_PoNumber As String
    
    Private m_POdate As DateTime
    
    Private m_Productcode As Integer
    
    Private m_ratio As Double
    
    Private m_POid As Integer
    
    Private m_Qty As Double
    
    Private m_levels As Integer
    
    ''' <summary>
    ''' Typed as String although Qty is a Double. The loader converts the FreeQty column with CType,
    ''' so a numeric column value arrives here in its text form.
    ''' </summary>
    Private m_FreeQty As String
    
    Public Property PoNumber() As String
        Get
            If Me.IsAffected = false Then
                Return Me.m_PoNumber
            Else
                Throw New NoCurrentProcessedPOSplitDetailException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                ' The expression check runs before any write. A rejected assignment therefore
                ' leaves the field and both change records as they were, and this setter never
                ' gives a plain value to a column that already has an expression parameter.
                If Me.ExpressionParams.ContainsKey("@param_PoNumber") Then
                    Throw New ExpressionFoundException("PoNumber")
                End If
                Me.m_PoNumber = Value
                Me.DirtyFields("PoNumber") = "PoNumber"
                ' The "@param_" key must be spelled exactly as the ExpressionParams key tested
                ' above, or the expression guard would stop matching this column.
                Me.AssignmentParams("@param_PoNumber") = Value
            Else
                Throw New NoCurrentProcessedPOSplitDetailException()
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' DateTime is a value type, so POdate never returns Nothing. On a new object whose POdate
    ''' column was NULL, the getter returns DateTime.MinValue.
    ''' </summary>
    Public Property POdate() As DateTime
        Get
            If Me.IsAffected = false Then
                Return Me.m_POdate
            Else
                Throw New NoCurrentProcessedPOSplitDetailException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_POdate") Then
                    Throw New ExpressionFoundException("POdate")
                End If
                Me.m_POdate = Value
                Me.DirtyFields("POdate") = "POdate"
                Me.AssignmentParams("@param_POdate") = Value
            Else
                Throw New NoCurrentProcessedPOSplitDetailException()
            End If
        End Set
    End Property
    
    Public Property Productcode() As Integer
        Get
            If Me.IsAffected = false Then
                Return Me.m_Productcode
            Else
                Throw New NoCurrentProcessedPOSplitDetailException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_Productcode") Then
                    Throw New ExpressionFoundException("Productcode")
                End If
                Me.m_Productcode = Value
                Me.DirtyFields("Productcode") = "Productcode"
                Me.AssignmentParams("@param_Productcode") = Value
            Else
                Throw New NoCurrentProcessedPOSplitDetailException()
            End If
        End Set
    End Property
    
    Public Property ratio() As Double
        Get
            If Me.IsAffected = false Then
                Return Me.m_ratio
            Else
                Throw New NoCurrentProcessedPOSplitDetailException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_ratio") Then
                    Throw New ExpressionFoundException("ratio")
                End If
                Me.m_ratio = Value
                Me.DirtyFields("ratio") = "ratio"
                Me.AssignmentParams("@param_ratio") = Value
            Else
                Throw New NoCurrentProcessedPOSplitDetailException()
            End If
        End Set
    End Property
    
    Public Property POid() As Integer
        Get
            If Me.IsAffected = false Then
                Return Me.m_POid
            Else
                Throw New NoCurrentProcessedPOSplitDetailException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_POid") Then
                    Throw New ExpressionFoundException("POid")
                End If
                Me.m_POid = Value
                Me.DirtyFields("POid") = "POid"
                Me.AssignmentParams("@param_POid") = Value
            Else
                Throw New NoCurrentProcessedPOSplitDetailException()
            End If
        End Set
    End Property
    
    Public Property Qty() As Double
        Get
            If Me.IsAffected = false Then
                Return Me.m_Qty
            Else
                Throw New NoCurrentProcessedPOSplitDetailException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_Qty") Then
                    Throw New ExpressionFoundException("Qty")
                End If
                Me.m_Qty = Value
                Me.DirtyFields("Qty") = "Qty"
                Me.AssignmentParams("@param_Qty") = Value
            Else
                Throw New NoCurrentProcessedPOSplitDetailException()
            End If
        End Set
    End Property
    
    Public Property levels() As Integer
        Get
            If Me.IsAffected = false Then
                Return Me.m_levels
            Else
                Throw New NoCurrentProcessedPOSplitDetailException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_levels") Then
                    Throw New ExpressionFoundException("levels")
                End If
                Me.m_levels = Value
                Me.DirtyFields("levels") = "levels"
                Me.AssignmentParams("@param_levels") = Value
            Else
                Throw New NoCurrentProcessedPOSplitDetailException()
            End If
        End Set
    End Property
    
    Public Property FreeQty() As String
        Get
            If Me.IsAffected = false Then
                Return Me.m_FreeQty
            Else
                Throw New NoCurrentProcessedPOSplitDetailException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_FreeQty") Then
                    Throw New ExpressionFoundException("FreeQty")
                End If
                Me.m_FreeQty = Value
                Me.DirtyFields("FreeQty") = "FreeQty"
                Me.AssignmentParams("@param_FreeQty") = Value
            Else
                Throw New NoCurrentProcessedPOSplitDetailException()
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Hands the connection and optional transaction to GenericWrapper, then names the table. Table
    ''' is assigned only after MyBase.New returns, so the base constructor runs before this name is
    ''' in place.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "ProcessedPOSplitDetail"
        
    End Sub
    
    ''' <summary>
    ''' Condition and IsLockRequired pass unchanged to the base constructor. Transaction defaults to
    ''' Nothing and IsLockRequired to false.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = false)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ProcessedPOSplitDetail"
        
    End Sub
    
    ''' <summary>
    ''' Copies the reader's current row into the m_ fields directly, bypassing the property setters.
    ''' Loaded values are neither checked against IsAffected nor added to DirtyFields or
    ''' AssignmentParams. The method is Overridable, so a subclass can replace or extend the
    ''' loading.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column is skipped and leaves the field at its prior value rather than
            ' resetting it. Columns are found by name, so a reader missing any of these eight
            ' makes GetOrdinal throw.
            If Reader.IsDBNull(Reader.GetOrdinal("PoNumber")) = false Then
                Me.m_PoNumber = CType(Reader.GetValue(Reader.GetOrdinal("PoNumber")),String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("POdate")) = false Then
                Me.m_POdate = CType(Reader.GetValue(Reader.GetOrdinal("POdate")),DateTime)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Productcode")) = false Then
                Me.m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")),Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ratio")) = false Then
                ' CType converts the boxed value with VB conversion rules. A decimal or integer
                ' column therefore still lands as a Double, while a value that cannot convert
                ' throws.
                Me.m_ratio = CType(Reader.GetValue(Reader.GetOrdinal("ratio")),Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("POid")) = false Then
                Me.m_POid = CType(Reader.GetValue(Reader.GetOrdinal("POid")),Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Qty")) = false Then
                Me.m_Qty = CType(Reader.GetValue(Reader.GetOrdinal("Qty")),Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("levels")) = false Then
                Me.m_levels = CType(Reader.GetValue(Reader.GetOrdinal("levels")),Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) = false Then
                Me.m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")),String)
            End If
            
        Catch ex As Exception
            ' Any exception, such as a missing column or a failed conversion, goes back to the
            ' caller. Fields set before the failing column keep their new values, so the object
            ' may hold a partly loaded row.
            Throw ex
        End Try
    End Sub
End Class
