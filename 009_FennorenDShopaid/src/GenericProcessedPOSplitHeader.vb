' Holds one row of the ProcessedPOSplitHeader table as seventeen typed fields, loaded by
' SetFieldValuesToFieldMembers and changed through properties. Each setter writes its field and
' records the change in the inherited DirtyFields and AssignmentParams collections. These
' collections, together with ExpressionParams and IsAffected, are the state shared with
' GenericWrapper. Any property read or write throws NoCurrentProcessedPOSplitHeaderException while
' IsAffected is true. The totals, ratio and levels are only stored values: nothing here computes
' or checks one from another.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren


''' <summary>
''' Derived classes supply the concrete type. They build on the Protected constructors and the
''' Overridable loader, and serialization carries the m_ fields below.
''' </summary>
<Serializable()>  _
Public MustInherit Class GenericProcessedPOSplitHeader
    Inherits GenericWrapper
    
    ''' <summary>
    ''' String fields start as Nothing and stay Nothing if never set or if the loaded column is
    ''' NULL. Callers of PONumber, ChequeNo, ModeofTransport and GRNNumber must allow for that.
    ''' </summary>
    Private m_PONumber As String
    
    Private m_PODate As DateTime
    
    ''' <summary>
    ''' Integer, so on a new object a NULL NoofSplits column reads back as 0, the same as a stored
    ''' 0.
    ''' </summary>
    Private m_NoofSplits As Integer
    
    ''' <summary>
    ''' The four DateTime fields (PODate, DispatchDate, GRNDate, ProcessedOn) cannot hold Nothing.
    ''' An unset or NULL date reads as DateTime.MinValue on a new object.
    ''' </summary>
    Private m_DispatchDate As DateTime
    
    Private m_ChequeNo As String
    
    Private m_ModeofTransport As String
    
    Private m_GRNNumber As String
    
    Private m_GRNDate As DateTime
    
    Private m_levels As Integer
    
    Private m_ratio As Double
    
    ''' <summary>
    ''' TotalItems is a Double like the other totals. The loader converts an int column into it
    ''' exactly.
    ''' </summary>
    Private m_TotalItems As Double
    
    Private m_TotalQty As Double
    
    Private m_TotalGross As Double
    
    Private m_TotalVat As Double
    
    Private m_TotalNet As Double
    
    Private m_ProcessedOn As DateTime
    
    ''' <summary>
    ''' Boolean, so on a new object a NULL TransactionValidity column reads as False, the same as a
    ''' stored false.
    ''' </summary>
    Private m_TransactionValidity As Boolean
    
    ''' <summary>
    ''' Getter and setter both test IsAffected first. The getter returns the cached m_PONumber and
    ''' never touches the database.
    ''' </summary>
    Public Property PONumber() As String
        Get
            If Me.IsAffected = false Then
                Return Me.m_PONumber
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Get
        Set
            ' The order is IsAffected, then the expression guard, then the field write and the two
            ' change records. A throw at either check changes nothing.
            If Me.IsAffected = false Then
                ' A pending "@param_PONumber" entry in ExpressionParams blocks a plain assignment.
                ' The exception carries the bare column name, not the "@param_" key.
                If Me.ExpressionParams.ContainsKey("@param_PONumber") Then
                    Throw New ExpressionFoundException("PONumber")
                End If
                Me.m_PONumber = Value
                ' The column name is recorded even when the new value equals the old one. It is
                ' spelled as in the loader's GetOrdinal call.
                Me.DirtyFields("PONumber") = "PONumber"
                ' The raw property value is stored, so Nothing assigned to PONumber is recorded as
                ' Nothing, not as DBNull.
                Me.AssignmentParams("@param_PONumber") = Value
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' No range check is made. PODate = DateTime.MinValue is accepted and marked dirty like any
    ''' other date.
    ''' </summary>
    Public Property PODate() As DateTime
        Get
            If Me.IsAffected = false Then
                Return Me.m_PODate
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_PODate") Then
                    Throw New ExpressionFoundException("PODate")
                End If
                Me.m_PODate = Value
                Me.DirtyFields("PODate") = "PODate"
                Me.AssignmentParams("@param_PODate") = Value
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' No bounds are enforced. NoofSplits = 0 or a negative count is stored and placed in
    ''' AssignmentParams unchanged.
    ''' </summary>
    Public Property NoofSplits() As Integer
        Get
            If Me.IsAffected = false Then
                Return Me.m_NoofSplits
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_NoofSplits") Then
                    Throw New ExpressionFoundException("NoofSplits")
                End If
                Me.m_NoofSplits = Value
                Me.DirtyFields("NoofSplits") = "NoofSplits"
                Me.AssignmentParams("@param_NoofSplits") = Value
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Set
    End Property
    
    Public Property DispatchDate() As DateTime
        Get
            If Me.IsAffected = false Then
                Return Me.m_DispatchDate
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_DispatchDate") Then
                    Throw New ExpressionFoundException("DispatchDate")
                End If
                Me.m_DispatchDate = Value
                Me.DirtyFields("DispatchDate") = "DispatchDate"
                Me.AssignmentParams("@param_DispatchDate") = Value
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The value goes to AssignmentParams exactly as given, with no trimming or format check.
    ''' </summary>
    Public Property ChequeNo() As String
        Get
            If Me.IsAffected = false Then
                Return Me.m_ChequeNo
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_ChequeNo") Then
                    Throw New ExpressionFoundException("ChequeNo")
                End If
                Me.m_ChequeNo = Value
                Me.DirtyFields("ChequeNo") = "ChequeNo"
                Me.AssignmentParams("@param_ChequeNo") = Value
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Set
    End Property
    
    Public Property ModeofTransport() As String
        Get
            If Me.IsAffected = false Then
                Return Me.m_ModeofTransport
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_ModeofTransport") Then
                    Throw New ExpressionFoundException("ModeofTransport")
                End If
                Me.m_ModeofTransport = Value
                Me.DirtyFields("ModeofTransport") = "ModeofTransport"
                Me.AssignmentParams("@param_ModeofTransport") = Value
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' GRNNumber and GRNDate are separate properties, and each is marked dirty only when it is set
    ''' itself. Setting one records nothing for the other.
    ''' </summary>
    Public Property GRNNumber() As String
        Get
            If Me.IsAffected = false Then
                Return Me.m_GRNNumber
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_GRNNumber") Then
                    Throw New ExpressionFoundException("GRNNumber")
                End If
                Me.m_GRNNumber = Value
                Me.DirtyFields("GRNNumber") = "GRNNumber"
                Me.AssignmentParams("@param_GRNNumber") = Value
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Set
    End Property
    
    Public Property GRNDate() As DateTime
        Get
            If Me.IsAffected = false Then
                Return Me.m_GRNDate
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_GRNDate") Then
                    Throw New ExpressionFoundException("GRNDate")
                End If
                Me.m_GRNDate = Value
                Me.DirtyFields("GRNDate") = "GRNDate"
                Me.AssignmentParams("@param_GRNDate") = Value
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Set
    End Property
    
    Public Property levels() As Integer
        Get
            If Me.IsAffected = false Then
                Return Me.m_levels
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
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
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Double, so a value such as 1/3 is kept as the nearest binary fraction and passed to
    ''' AssignmentParams in that form.
    ''' </summary>
    Public Property ratio() As Double
        Get
            If Me.IsAffected = false Then
                Return Me.m_ratio
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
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
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Set
    End Property
    
    Public Property TotalItems() As Double
        Get
            If Me.IsAffected = false Then
                Return Me.m_TotalItems
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_TotalItems") Then
                    Throw New ExpressionFoundException("TotalItems")
                End If
                Me.m_TotalItems = Value
                Me.DirtyFields("TotalItems") = "TotalItems"
                Me.AssignmentParams("@param_TotalItems") = Value
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Set
    End Property
    
    Public Property TotalQty() As Double
        Get
            If Me.IsAffected = false Then
                Return Me.m_TotalQty
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_TotalQty") Then
                    Throw New ExpressionFoundException("TotalQty")
                End If
                Me.m_TotalQty = Value
                Me.DirtyFields("TotalQty") = "TotalQty"
                Me.AssignmentParams("@param_TotalQty") = Value
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Setting TotalGross or TotalVat does not update TotalNet. Each total is written and marked
    ''' dirty on its own, so a caller changing one must set the related totals too if they are meant
    ''' to agree.
    ''' </summary>
    Public Property TotalGross() As Double
        Get
            If Me.IsAffected = false Then
                Return Me.m_TotalGross
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_TotalGross") Then
                    Throw New ExpressionFoundException("TotalGross")
                End If
                Me.m_TotalGross = Value
                Me.DirtyFields("TotalGross") = "TotalGross"
                Me.AssignmentParams("@param_TotalGross") = Value
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Set
    End Property
    
    Public Property TotalVat() As Double
        Get
            If Me.IsAffected = false Then
                Return Me.m_TotalVat
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_TotalVat") Then
                    Throw New ExpressionFoundException("TotalVat")
                End If
                Me.m_TotalVat = Value
                Me.DirtyFields("TotalVat") = "TotalVat"
                Me.AssignmentParams("@param_TotalVat") = Value
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Set
    End Property
    
    Public Property TotalNet() As Double
        Get
            If Me.IsAffected = false Then
                Return Me.m_TotalNet
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_TotalNet") Then
                    Throw New ExpressionFoundException("TotalNet")
                End If
                Me.m_TotalNet = Value
                Me.DirtyFields("TotalNet") = "TotalNet"
                Me.AssignmentParams("@param_TotalNet") = Value
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The caller supplies ProcessedOn. Nothing here stamps the current time when a value is loaded
    ''' or changed.
    ''' </summary>
    Public Property ProcessedOn() As DateTime
        Get
            If Me.IsAffected = false Then
                Return Me.m_ProcessedOn
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_ProcessedOn") Then
                    Throw New ExpressionFoundException("ProcessedOn")
                End If
                Me.m_ProcessedOn = Value
                Me.DirtyFields("ProcessedOn") = "ProcessedOn"
                Me.AssignmentParams("@param_ProcessedOn") = Value
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Set
    End Property
    
    Public Property TransactionValidity() As Boolean
        Get
            If Me.IsAffected = false Then
                Return Me.m_TransactionValidity
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Get
        Set
            If Me.IsAffected = false Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                End If
                Me.m_TransactionValidity = Value
                Me.DirtyFields("TransactionValidity") = "TransactionValidity"
                Me.AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentProcessedPOSplitHeaderException()
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Hands the connection and optional transaction to GenericWrapper. Table is assigned only
    ''' after MyBase.New has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "ProcessedPOSplitHeader"
        
    End Sub
    
    ''' <summary>
    ''' Condition and IsLockRequired go straight to the base constructor, and this class never reads
    ''' them. Table is set afterwards, as in the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = false)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ProcessedPOSplitHeader"
        
    End Sub
    
    ''' <summary>
    ''' Reads the reader's current row only and never calls Read, so the caller must position the
    ''' reader on a row first. Like the detail loader, it writes fields directly and marks nothing
    ''' dirty.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column name is looked up twice, for IsDBNull and then for GetValue. A column
            ' missing from the result set makes GetOrdinal throw and stops the load at that point.
            If Reader.IsDBNull(Reader.GetOrdinal("PONumber")) = false Then
                Me.m_PONumber = CType(Reader.GetValue(Reader.GetOrdinal("PONumber")),String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("PODate")) = false Then
                Me.m_PODate = CType(Reader.GetValue(Reader.GetOrdinal("PODate")),DateTime)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("NoofSplits")) = false Then
                ' CType on the boxed value uses VB conversions. A smallint or tinyint column
                ' converts to Integer, while a bigint outside Integer range throws an
                ' OverflowException.
                Me.m_NoofSplits = CType(Reader.GetValue(Reader.GetOrdinal("NoofSplits")),Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DispatchDate")) = false Then
                Me.m_DispatchDate = CType(Reader.GetValue(Reader.GetOrdinal("DispatchDate")),DateTime)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ChequeNo")) = false Then
                Me.m_ChequeNo = CType(Reader.GetValue(Reader.GetOrdinal("ChequeNo")),String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ModeofTransport")) = false Then
                Me.m_ModeofTransport = CType(Reader.GetValue(Reader.GetOrdinal("ModeofTransport")),String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("GRNNumber")) = false Then
                Me.m_GRNNumber = CType(Reader.GetValue(Reader.GetOrdinal("GRNNumber")),String)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("GRNDate")) = false Then
                Me.m_GRNDate = CType(Reader.GetValue(Reader.GetOrdinal("GRNDate")),DateTime)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("levels")) = false Then
                Me.m_levels = CType(Reader.GetValue(Reader.GetOrdinal("levels")),Integer)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ratio")) = false Then
                Me.m_ratio = CType(Reader.GetValue(Reader.GetOrdinal("ratio")),Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) = false Then
                Me.m_TotalItems = CType(Reader.GetValue(Reader.GetOrdinal("TotalItems")),Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TotalQty")) = false Then
                Me.m_TotalQty = CType(Reader.GetValue(Reader.GetOrdinal("TotalQty")),Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TotalGross")) = false Then
                Me.m_TotalGross = CType(Reader.GetValue(Reader.GetOrdinal("TotalGross")),Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TotalVat")) = false Then
                Me.m_TotalVat = CType(Reader.GetValue(Reader.GetOrdinal("TotalVat")),Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TotalNet")) = false Then
                Me.m_TotalNet = CType(Reader.GetValue(Reader.GetOrdinal("TotalNet")),Double)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ProcessedOn")) = false Then
                Me.m_ProcessedOn = CType(Reader.GetValue(Reader.GetOrdinal("ProcessedOn")),DateTime)
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) = false Then
                ' A bit column arrives as Boolean. A numeric column would also convert, with any
                ' nonzero value giving True.
                Me.m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")),Boolean)
            End If
            
        Catch ex As Exception
            ' Rethrows the caught exception to the caller. Columns already copied stay in the
            ' fields, so after a failure the object can mix new and previous values.
            Throw ex
        End Try
    End Sub
End Class
