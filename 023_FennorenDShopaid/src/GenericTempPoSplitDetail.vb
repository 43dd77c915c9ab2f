' Holds one TempPoSplitDetail row as eight typed fields and tracks which of them a caller changes,
' so the base wrapper has what it needs to write them back. Each setter stores the value locally,
' records the column name in DirtyFields and the new value in AssignmentParams under "@param_"
' plus the column name. It refuses the assignment if ExpressionParams already holds that
' parameter. Every getter and setter throws NoCurrentTempPoSplitDetailException while IsAffected
' is true. SetFieldValuesToFieldMembers fills the fields from a reader positioned on a row, and
' derived classes create instances through the two protected constructors.
Imports System.Data.SqlClient
Imports Fennoren

''' <summary>
''' MustInherit with only protected constructors, so instances exist only through a derived class.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericTempPoSplitDetail
    Inherits Fennoren.GenericWrapper

    'field variables
    Private m_PONumber As String
    ''' <summary>
    ''' Backing fields hold the last loaded or assigned value; a NULL column leaves the field at its
    ''' previous value, so a fresh object keeps type defaults (Nothing, 0, DateTime.MinValue).
    ''' </summary>
    Private m_PODate As DateTime
    Private m_ProductCode As Integer
    Private m_Levels As Integer
    Private m_ratio As Double
    Private m_POid As Integer
    Private m_Qty As Double
    Private m_FreeQty As Double


#Region "Class Properties"
    Public Property PONumber() As String
        Get
            ' Reads are blocked as well as writes once IsAffected is set, so the cached value is
            ' never returned after that point.
            If Not IsAffected Then
                Return m_PONumber
            Else
                Throw New NoCurrentTempPoSplitDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' A column already bound to an expression parameter cannot also take a plain
                ' value; the check runs before anything is stored, so a rejected set leaves the
                ' field and both collections unchanged.
                If ExpressionParams.ContainsKey("@param_PONumber") Then
                    Throw New ExpressionFoundException("PONumber")
                Else
                    m_PONumber = Value
                    ' DirtyFields maps the column name to itself; the name must match the database
                    ' column exactly.
                    DirtyFields.Item("PONumber") = "PONumber"
                    ' For example, setting PONumber to "A1" stores "A1" under "@param_PONumber";
                    ' setting it again writes under the same key.
                    AssignmentParams.Item("@param_PONumber") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitDetailException
            End If
        End Set
    End Property

    Public Property PODate() As DateTime
        Get
            If Not IsAffected Then
                Return m_PODate
            Else
                Throw New NoCurrentTempPoSplitDetailException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PODate") Then
                    Throw New ExpressionFoundException("PODate")
                Else
                    m_PODate = Value
                    DirtyFields.Item("PODate") = "PODate"
                    AssignmentParams.Item("@param_PODate") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitDetailException
            End If
        End Set
    End Property

    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentTempPoSplitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    DirtyFields.Item("ProductCode") = "ProductCode"
                    AssignmentParams.Item("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitDetailException
            End If
        End Set
    End Property

    Public Property Levels() As Integer
        Get
            If Not IsAffected Then
                Return m_Levels
            Else
                Throw New NoCurrentTempPoSplitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Levels") Then
                    Throw New ExpressionFoundException("Levels")
                Else
                    m_Levels = Value
                    DirtyFields.Item("Levels") = "Levels"
                    AssignmentParams.Item("@param_Levels") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitDetailException
            End If
        End Set
    End Property

    Public Property ratio() As Double
        Get
            If Not IsAffected Then
                Return m_ratio
            Else
                Throw New NoCurrentTempPoSplitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ratio") Then
                    Throw New ExpressionFoundException("ratio")
                Else
                    m_ratio = Value
                    DirtyFields.Item("ratio") = "ratio"
                    AssignmentParams.Item("@param_ratio") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitDetailException
            End If
        End Set
    End Property

    Public Property POid() As Integer
        Get
            If Not IsAffected Then
                Return m_POid
            Else
                Throw New NoCurrentTempPoSplitDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POid") Then
                    Throw New ExpressionFoundException("POid")
                Else
                    m_POid = Value
                    DirtyFields.Item("POid") = "POid"
                    AssignmentParams.Item("@param_POid") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitDetailException
            End If
        End Set
    End Property

    Public Property Qty() As Double
        Get
            If Not IsAffected Then
                Return m_Qty
            Else
                Throw New NoCurrentTempPoSplitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Qty") Then
                    Throw New ExpressionFoundException("Qty")
                Else
                    m_Qty = Value
                    DirtyFields.Item("Qty") = "Qty"
                    AssignmentParams.Item("@param_Qty") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitDetailException
            End If
        End Set
    End Property

    Public Property FreeQty() As Double
        Get
            If Not IsAffected Then
                Return m_FreeQty
            Else
                Throw New NoCurrentTempPoSplitDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeQty") Then
                    Throw New ExpressionFoundException("FreeQty")
                Else
                    m_FreeQty = Value
                    DirtyFields.Item("FreeQty") = "FreeQty"
                    AssignmentParams.Item("@param_FreeQty") = Value
                End If
            Else
                Throw New NoCurrentTempPoSplitDetailException
            End If
        End Set
    End Property


#End Region

#Region "Constructors"
    ''' <summary>
    ''' Used when no row is loaded yet; Table is assigned after the base constructor returns, so any
    ''' work the base constructor does runs before the table name is set.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "TempPoSplitDetail"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired are handed unchanged to the base constructor; this class does
    ''' not read them.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        Table = "TempPoSplitDetail"

    End Sub
#End Region

#Region "Methods"

    ''' <summary>
    ''' Reads each column by name, so column order in the query does not matter, but every one of
    ''' the eight names must be present in the result.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal runs twice per column, once for the NULL test and once for the value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then
                m_PONumber = CStr(Reader.GetValue(Reader.GetOrdinal("PONumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then
                m_PODate = CDate(Reader.GetValue(Reader.GetOrdinal("PODate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                ' CInt rounds a fractional value to the nearest even integer, so a stored 2.5
                ' becomes 2 and 3.5 becomes 4.
                m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Levels")) Then
                m_Levels = CInt(Reader.GetValue(Reader.GetOrdinal("Levels")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ratio")) Then
                ' ratio, Qty and FreeQty go through CDbl, so a decimal column value is converted
                ' to Double and may lose exact decimal precision.
                m_ratio = CDbl(Reader.GetValue(Reader.GetOrdinal("ratio")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("POid")) Then
                m_POid = CInt(Reader.GetValue(Reader.GetOrdinal("POid")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Qty")) Then
                m_Qty = CDbl(Reader.GetValue(Reader.GetOrdinal("Qty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
                m_FreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeQty")))
            End If
        Catch ex As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for an unknown column name; the reader is
            ' closed before rethrowing, so the caller gets it back closed.
            Reader.Close()
            ' The message combines the exception text with the table name so the missing column
            ' can be traced to this table.
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            ' Any other failure, such as a conversion error from CDate or CInt, also closes the
            ' reader before the exception is rethrown.
            Reader.Close()
            Throw ex
        End Try

    End Sub

#End Region

End Class
