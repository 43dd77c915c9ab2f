' Maps one row of the FAVoucherTrans table onto typed members of an abstract wrapper that derived
' classes build from a connection, an optional transaction and, for an existing row, a condition
' string. Column values come in through SetFieldValuesToFieldMembers, which copies each non-null
' column of an IDataReader row into its private backing member. Each public property reads that
' member back. On assignment a property stores the new value and records the column name in
' DirtyFields and the value in AssignmentParams under an "@param_" key. Every getter and setter
' first checks IsAffected and throws NoCurrentFAVoucherTransException when it is True.
Imports System

''' <summary>
'''   Base class for an abstraction of the FAVoucherTrans table.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericFAVoucherTrans
    Inherits Fennoren.GenericWrapper
    
    '''   Backing store for the VoucherDate property.
    Dim m_VoucherDate As Date
    '''   Backing store for the VoucherID property.
    Dim m_VoucherID As Integer
    '''   Backing store for the VoucherNumber property.
    Dim m_VoucherNumber As String
    '''   Backing store for the TransactionNumber property.
    Dim m_TransactionNumber As Integer
    '''   Backing store for the Sno property.
    Dim m_Sno As Integer
    '''   Backing store for the VoucherTime property.
    Dim m_VoucherTime As Date
    '''   Backing store for the LedgerID property.
    Dim m_LedgerID As String
    '''   Backing store for the LedgerLinkID property.
    Dim m_LedgerLinkID As Byte
    '''   Backing store for the SubID property.
    Dim m_SubID As Byte
    '''   Backing store for the Amount property.
    Dim m_Amount As Double
    '''   Backing store for the IsLinked property.
    Dim m_IsLinked As Byte

    '''   Create a new instance of a GenericFAVoucherTrans with the Connection and Transaction information
    '''   necessary to locate and manipulate a record in the database.
    '''   The FAVoucherTrans will be referenced in the FROM clause of the SQL statement
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Table is assigned only after the base constructor returns, so code that runs inside
        ' MyBase.New sees Table before it holds "FAVoucherTrans".
        MyBase.New(Connection, Transaction)
        Table = "FAVoucherTrans"
    End Sub


    '''   Create a new instance of a GenericFAVoucherTrans using a Condition, Connection and Transaction.
    '''   The condition is used to find the existing record which will be the basis for the
    '''   GenericFAVoucherTrans.  The FAVoucherTrans will be referenced in the FROM clause of the SQL statement
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The condition, transaction and lock flag go to the base constructor unchanged; this
        ' class neither parses nor checks the condition string.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' The error message built in SetFieldValuesToFieldMembers reads Table when it runs, so it
        ' names whatever table is set here.
        Table = "FAVoucherTrans"
    End Sub


    ''' <summary>
    ''' Copies the reader's current row into the backing members by column name, so the column order
    ''' in the query does not matter, but all eleven names must be present. The reader must already
    ''' be positioned on a row. A DBNull column is skipped and its member keeps its earlier value:
    ''' on a fresh instance that is Nothing for strings, 0 for numbers and the zero Date for dates.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal is called twice per column, once for the null test and once for the read.
            ' A missing name fails on the first call, before that column's member changes, but
            ' members set on earlier lines keep their new values.
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherDate")) Then m_VoucherDate = CDate(Reader.GetValue(Reader.GetOrdinal("VoucherDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherID")) Then m_VoucherID = CInt(Reader.GetValue(Reader.GetOrdinal("VoucherID")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherNumber")) Then m_VoucherNumber = CStr(Reader.GetValue(Reader.GetOrdinal("VoucherNumber")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionNumber")) Then m_TransactionNumber = CInt(Reader.GetValue(Reader.GetOrdinal("TransactionNumber")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Sno")) Then m_Sno = CInt(Reader.GetValue(Reader.GetOrdinal("Sno")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherTime")) Then m_VoucherTime = CDate(Reader.GetValue(Reader.GetOrdinal("VoucherTime")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LedgerID")) Then m_LedgerID = CStr(Reader.GetValue(Reader.GetOrdinal("LedgerID")))
            ' CByte accepts only 0 to 255. A stored 300 raises an OverflowException, which falls
            ' to the general handler below, while a stored 7.6 is rounded to 8.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LedgerLinkID")) Then m_LedgerLinkID = CByte(Reader.GetValue(Reader.GetOrdinal("LedgerLinkID")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubID")) Then m_SubID = CByte(Reader.GetValue(Reader.GetOrdinal("SubID")))
            ' CDbl converts whatever numeric type the provider returns, so a decimal such as
            ' 12.345 becomes the nearest Double rather than an exact decimal.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then m_Amount = CDbl(Reader.GetValue(Reader.GetOrdinal("Amount")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsLinked")) Then m_IsLinked = CByte(Reader.GetValue(Reader.GetOrdinal("IsLinked")))
        Catch ex As System.IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Conversion overflow and every other failure also close the reader before the
            ' exception leaves. After catching either exception, a caller must not read further
            ' from that reader.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The getter returns the value loaded from the reader or set by the last assignment. When
    ''' IsAffected is True, both the getter and the setter throw without touching the member.
    ''' </summary>
    Public Property [VoucherDate]() As Date
        Get
            If Not Me.IsAffected Then
                Return m_VoucherDate
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                ' A column that already has an entry under its "@param_" key in ExpressionParams
                ' cannot also take a plain value, so the setter throws before anything changes.
                If Me.ExpressionParams.ContainsKey("@param_VoucherDate") Then
                    Throw New Fennoren.ExpressionFoundException("VoucherDate")
                End If
                ' The member, DirtyFields and AssignmentParams are updated together. Both entries
                ' are keyed by column, so assigning the same column twice reuses the same keys.
                m_VoucherDate = Value
                Me.DirtyFields("VoucherDate") = "VoucherDate"
                Me.AssignmentParams("@param_VoucherDate") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' VoucherID is loaded with CInt, so a stored value outside the Int32 range fails during
    ''' loading, not here.
    ''' </summary>
    Public Property [VoucherID]() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_VoucherID
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_VoucherID") Then
                    Throw New Fennoren.ExpressionFoundException("VoucherID")
                End If
                m_VoucherID = Value
                Me.DirtyFields("VoucherID") = "VoucherID"
                Me.AssignmentParams("@param_VoucherID") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' If the column was null on a fresh instance, this getter returns Nothing.
    ''' </summary>
    Public Property [VoucherNumber]() As String
        Get
            If Not Me.IsAffected Then
                Return m_VoucherNumber
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_VoucherNumber") Then
                    Throw New Fennoren.ExpressionFoundException("VoucherNumber")
                End If
                ' Value is stored exactly as given, including Nothing, and the same value goes
                ' into AssignmentParams; no trimming or length check happens here.
                m_VoucherNumber = Value
                Me.DirtyFields("VoucherNumber") = "VoucherNumber"
                Me.AssignmentParams("@param_VoucherNumber") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Set
    End Property

    Public Property [TransactionNumber]() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_TransactionNumber
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TransactionNumber") Then
                    Throw New Fennoren.ExpressionFoundException("TransactionNumber")
                End If
                m_TransactionNumber = Value
                Me.DirtyFields("TransactionNumber") = "TransactionNumber"
                Me.AssignmentParams("@param_TransactionNumber") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sno is an Integer filled by CInt; a fractional stored value such as 3.5 is rounded to 4
    ''' during loading.
    ''' </summary>
    Public Property [Sno]() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Sno
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Sno") Then
                    Throw New Fennoren.ExpressionFoundException("Sno")
                End If
                m_Sno = Value
                Me.DirtyFields("Sno") = "Sno"
                Me.AssignmentParams("@param_Sno") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept in a separate Date member from VoucherDate. Nothing here combines the two or strips the
    ''' date part, so each holds whatever full Date value the reader or caller supplies.
    ''' </summary>
    Public Property [VoucherTime]() As Date
        Get
            If Not Me.IsAffected Then
                Return m_VoucherTime
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_VoucherTime") Then
                    Throw New Fennoren.ExpressionFoundException("VoucherTime")
                End If
                m_VoucherTime = Value
                Me.DirtyFields("VoucherTime") = "VoucherTime"
                Me.AssignmentParams("@param_VoucherTime") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' LedgerID is a String even though the other identifier columns here are numeric, so a null
    ''' column leaves it as Nothing rather than 0.
    ''' </summary>
    Public Property [LedgerID]() As String
        Get
            If Not Me.IsAffected Then
                Return m_LedgerID
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LedgerID") Then
                    Throw New Fennoren.ExpressionFoundException("LedgerID")
                End If
                m_LedgerID = Value
                Me.DirtyFields("LedgerID") = "LedgerID"
                Me.AssignmentParams("@param_LedgerID") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Because the property is Byte-typed, callers can only assign 0 to 255. A wider value must be
    ''' converted by the caller, and CByte(256) fails there with OverflowException.
    ''' </summary>
    Public Property [LedgerLinkID]() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_LedgerLinkID
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LedgerLinkID") Then
                    Throw New Fennoren.ExpressionFoundException("LedgerLinkID")
                End If
                m_LedgerLinkID = Value
                Me.DirtyFields("LedgerLinkID") = "LedgerLinkID"
                Me.AssignmentParams("@param_LedgerLinkID") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Set
    End Property

    Public Property [SubID]() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_SubID
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SubID") Then
                    Throw New Fennoren.ExpressionFoundException("SubID")
                End If
                m_SubID = Value
                Me.DirtyFields("SubID") = "SubID"
                Me.AssignmentParams("@param_SubID") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Amount is a Double, so sums of values like 0.1 and 0.2 carry binary rounding. The setter
    ''' passes the Double unchanged to AssignmentParams.
    ''' </summary>
    Public Property [Amount]() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Amount
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Amount") Then
                    Throw New Fennoren.ExpressionFoundException("Amount")
                End If
                m_Amount = Value
                Me.DirtyFields("Amount") = "Amount"
                Me.AssignmentParams("@param_Amount") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as a Byte, not a Boolean, so any value from 0 to 255 is accepted; no code here limits
    ''' it to 0 and 1.
    ''' </summary>
    Public Property [IsLinked]() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_IsLinked
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                ' This is the last column check. Its key, like every other, must match the
                ' "@param_" name used in ExpressionParams exactly, or the guard never fires.
                If Me.ExpressionParams.ContainsKey("@param_IsLinked") Then
                    Throw New Fennoren.ExpressionFoundException("IsLinked")
                End If
                m_IsLinked = Value
                Me.DirtyFields("IsLinked") = "IsLinked"
                Me.AssignmentParams("@param_IsLinked") = Value
            Else
                Throw New Fennoren.DShopaid.NoCurrentFAVoucherTransException
            End If
        End Set
    End Property

End Class 'GenericFAVoucherTrans
