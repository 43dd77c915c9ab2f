Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren
''' <summary>
''' Wrapper over the PendingTransactionsFromSync table, with the same change tracking as the other
''' generic wrappers. TotalItems is a Double here, not an Integer.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPendingTransactionsFromSync
    Inherits GenericWrapper
    ''' <summary>
    ''' TransactionDate and ImportDate start at DateTime.MinValue and keep it when their column is
    ''' NULL on load, so a NULL date reads the same as one that was never set.
    ''' </summary>
    Private m_TransactionDate As DateTime
    ''' <summary>
    ''' TransNumber (Int32) and TransNo (String) map to separate columns and are loaded and queued
    ''' independently of each other.
    ''' </summary>
    Private m_TransNumber As Integer
    Private m_Amount As Double
    Private m_TotalItems As Double
    Private m_TotalQuantity As Double
    Private m_ImportDate As DateTime
    ''' <summary>
    ''' The column, property, DirtyFields key and parameter name all use the spelling Imortuser, so
    ''' renaming only one of them breaks the match between them.
    ''' </summary>
    Private m_Imortuser As String
    Private m_TransNo As String
    Private m_Series As String

    ''' <summary>
    ''' While IsAffected is True, get and set throw NoCurrentPendingTransactionsFromSyncException
    ''' for every property of this class.
    ''' </summary>
    Public Property TransactionDate() As DateTime
        Get
            ' The getter returns the member only and never reloads. After a failed load it can
            ' therefore show values from the columns that were read before the failure.
            If Not Me.IsAffected Then
                Return m_TransactionDate
            Else
                Throw New NoCurrentPendingTransactionsFromSyncException
            End If

        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                ' The expression check precedes every assignment, so a throw changes no state.
                If ExpressionParams.ContainsKey("@param_TransactionDate") Then
                    Throw New ExpressionFoundException("TransactionDate")
                End If
                ' The member, the DirtyFields key and the parameter value change together, so
                ' after every successful set the getter and the queued parameter agree.
                m_TransactionDate = Value
                Me.DirtyFields("TransactionDate") = "TransactionDate"
                AssignmentParams("@param_TransactionDate") = Value
            Else
                Throw New NoCurrentPendingTransactionsFromSyncException
            End If
        End Set
    End Property


    Public Property TransNumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_TransNumber
            Else
                Throw New NoCurrentPendingTransactionsFromSyncException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNumber") Then
                    Throw New ExpressionFoundException("TransNumber")
                End If
                m_TransNumber = Value
                Me.DirtyFields("TransNumber") = "TransNumber"
                AssignmentParams("@param_TransNumber") = Value
            Else
                Throw New NoCurrentPendingTransactionsFromSyncException
            End If
        End Set
    End Property


    Public Property Amount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Amount
            Else
                Throw New NoCurrentPendingTransactionsFromSyncException
            End If

        End Get
        Set(ByVal Value As Double)
            ' Amount is not derived from TotalQuantity or TotalItems. Each of the three is set and
            ' queued separately.
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Amount") Then
                    Throw New ExpressionFoundException("Amount")
                End If
                m_Amount = Value
                Me.DirtyFields("Amount") = "Amount"
                AssignmentParams("@param_Amount") = Value
            Else
                Throw New NoCurrentPendingTransactionsFromSyncException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Double, so fractional item counts are stored as given.
    ''' </summary>
    Public Property TotalItems() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TotalItems
            Else
                Throw New NoCurrentPendingTransactionsFromSyncException
            End If

        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalItems") Then
                    Throw New ExpressionFoundException("TotalItems")
                End If
                ' An Integer argument widens to Double without loss, so TotalItems = 3 queues 3.0
                ' as a boxed Double.
                m_TotalItems = Value
                Me.DirtyFields("TotalItems") = "TotalItems"
                AssignmentParams("@param_TotalItems") = Value
            Else
                Throw New NoCurrentPendingTransactionsFromSyncException
            End If
        End Set
    End Property


    Public Property TotalQuantity() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TotalQuantity
            Else
                Throw New NoCurrentPendingTransactionsFromSyncException
            End If

        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalQuantity") Then
                    Throw New ExpressionFoundException("TotalQuantity")
                End If
                m_TotalQuantity = Value
                Me.DirtyFields("TotalQuantity") = "TotalQuantity"
                AssignmentParams("@param_TotalQuantity") = Value
            Else
                Throw New NoCurrentPendingTransactionsFromSyncException
            End If
        End Set
    End Property


    Public Property ImportDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ImportDate
            Else
                Throw New NoCurrentPendingTransactionsFromSyncException
            End If

        End Get
        Set(ByVal Value As DateTime)
            ' ImportDate is not stamped automatically. It keeps its loaded value, or MinValue,
            ' until it is assigned.
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ImportDate") Then
                    Throw New ExpressionFoundException("ImportDate")
                End If
                m_ImportDate = Value
                Me.DirtyFields("ImportDate") = "ImportDate"
                AssignmentParams("@param_ImportDate") = Value
            Else
                Throw New NoCurrentPendingTransactionsFromSyncException
            End If
        End Set
    End Property


    Public Property Imortuser() As String
        Get
            If Not Me.IsAffected Then
                Return m_Imortuser
            Else
                Throw New NoCurrentPendingTransactionsFromSyncException
            End If

        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Imortuser") Then
                    Throw New ExpressionFoundException("Imortuser")
                End If
                m_Imortuser = Value
                Me.DirtyFields("Imortuser") = "Imortuser"
                AssignmentParams("@param_Imortuser") = Value
            Else
                Throw New NoCurrentPendingTransactionsFromSyncException
            End If
        End Set
    End Property


    Public Property TransNo() As String
        Get
            If Not Me.IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentPendingTransactionsFromSyncException
            End If

        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                End If
                m_TransNo = Value
                Me.DirtyFields("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = Value
            Else
                Throw New NoCurrentPendingTransactionsFromSyncException
            End If
        End Set
    End Property


    Public Property Series() As String
        Get
            If Not Me.IsAffected Then
                Return m_Series
            Else
                Throw New NoCurrentPendingTransactionsFromSyncException
            End If

        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Series") Then
                    Throw New ExpressionFoundException("Series")
                End If
                m_Series = Value
                Me.DirtyFields("Series") = "Series"
                AssignmentParams("@param_Series") = Value
            Else
                Throw New NoCurrentPendingTransactionsFromSyncException
            End If
        End Set
    End Property


    ''' <summary>
    ''' MyBase.New must come first, so the base constructor runs before Table is set to this name.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Both constructors assign the same table-name literal, so a rename must change both of
        ' them.
        Me.Table = "PendingTransactionsFromSync"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are forwarded unchanged, and Table is set only
    ''' after the base constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "PendingTransactionsFromSync"
    End Sub

    ''' <summary>
    ''' Loads the current row into the members without recording changes, skipping NULL columns so
    ''' their members keep previous values. On any failure the reader is closed before the exception
    ''' leaves. On success it stays open for the caller.
    ''' </summary>
    Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are read by name, so their order in the select list is free, but all nine named
        ' columns must be present in the result.
        Try
            ' A missing column makes GetOrdinal throw IndexOutOfRangeException, which is handled
            ' below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) Then
                m_TransactionDate = CType(Reader.GetValue(Reader.GetOrdinal("TransactionDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNumber")) Then
                m_TransNumber = CType(Reader.GetValue(Reader.GetOrdinal("TransNumber")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then
                m_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Amount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then
                ' An integer column converts exactly, so a stored 12 loads as 12.0.
                m_TotalItems = CType(Reader.GetValue(Reader.GetOrdinal("TotalItems")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQuantity")) Then
                m_TotalQuantity = CType(Reader.GetValue(Reader.GetOrdinal("TotalQuantity")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ImportDate")) Then
                m_ImportDate = CType(Reader.GetValue(Reader.GetOrdinal("ImportDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Imortuser")) Then
                ' CType to String also turns a non-text column value into its string form, for
                ' example 42 into "42".
                m_Imortuser = CType(Reader.GetValue(Reader.GetOrdinal("Imortuser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Series")) Then
                m_Series = CType(Reader.GetValue(Reader.GetOrdinal("Series")), String)
            End If

        Catch ex As IndexOutOfRangeException
            ' The reader is closed before rethrowing, so a caller cannot read further rows after a
            ' failed load.
            Reader.Close()
            ' The message of the IndexOutOfRangeException is used as the field text, and the table
            ' comes from Table as set in the constructor. The original exception is not attached.
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            ' This general handler must stay after the IndexOutOfRangeException one. VB tests
            ' Catch clauses in order, so placed first it would also take that exception and skip
            ' the message built above.
            Reader.Close()
            ' Throw ex keeps the exception object and its type, such as an InvalidCastException
            ' from one of the CType calls, but its stack trace restarts at this line.
            Throw ex
        End Try
    End Sub

End Class
