' Holds one row of the BillbasedOrderProducts table, a bill number and date with a product and its
' quantity, on top of GenericWrapper; being MustInherit it is used through a subclass. Each getter
' and setter throws NoCurrentBillbasedOrderProductException while IsAffected is True. A setter
' refuses with ExpressionFoundException when ExpressionParams holds its "@param_" key, otherwise
' it updates the field, DirtyFields and AssignmentParams together. SetFieldValuesToFieldMembers
' loads the four fields from a reader row without recording them as changes.
Imports System
Imports System.Data
Imports Fennoren

<Serializable()> Public MustInherit Class GenericBillbasedOrderProduct
    Inherits GenericWrapper

#Region "Properties"

    ''' <summary>
    ''' BNumber is the column name here, unlike BillLog's BillNumber, and BillDate has a capital D
    ''' where BillLog uses Billdate.
    ''' </summary>
    Private m_BNumber As String
    Private m_BillDate As Date
    Private m_ProductCode As Integer
    Private m_Quantity As Double

    Public Property BNumber() As String
        Get
            If Not IsAffected Then
                Return m_BNumber
            Else
                Throw New NoCurrentBillbasedOrderProductException
            End If

        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' An entry for "@param_BNumber" in ExpressionParams refuses the assignment with
                ' ExpressionFoundException("BNumber"); otherwise the value goes to m_BNumber,
                ' DirtyFields and AssignmentParams.
                If ExpressionParams.ContainsKey("@param_BNumber") Then
                    Throw New ExpressionFoundException("BNumber")
                Else
                    m_BNumber = Value
                    DirtyFields("BNumber") = "BNumber"
                    AssignmentParams("@param_BNumber") = Value
                End If
            Else
                Throw New NoCurrentBillbasedOrderProductException
            End If

        End Set
    End Property

    Public Property BillDate() As Date
        Get
            If Not IsAffected Then
                Return m_BillDate
            Else
                Throw New NoCurrentBillbasedOrderProductException
            End If

        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillDate") Then
                    Throw New ExpressionFoundException("BillDate")
                Else
                    m_BillDate = Value
                    DirtyFields("BillDate") = "BillDate"
                    AssignmentParams("@param_BillDate") = Value
                End If
            Else
                Throw New NoCurrentBillbasedOrderProductException
            End If

        End Set
    End Property

    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentBillbasedOrderProductException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    DirtyFields("ProductCode") = "ProductCode"
                    AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentBillbasedOrderProductException
            End If

        End Set
    End Property

    Public Property Quantity() As Double
        Get
            If Not IsAffected Then
                Return m_Quantity
            Else
                Throw New NoCurrentBillbasedOrderProductException
            End If

        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Quantity") Then
                    Throw New ExpressionFoundException("Quantity")
                Else
                    m_Quantity = Value
                    DirtyFields("Quantity") = "Quantity"
                    AssignmentParams("@param_Quantity") = Value
                End If
            Else
                Throw New NoCurrentBillbasedOrderProductException
            End If

        End Set
    End Property

#End Region
    REM Constructors to be used for new entries and for DAO entries

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' The table name is the plural "BillbasedOrderProducts", unlike the class name, and is set
        ' only after the base constructor returns.
        Table = "BillbasedOrderProducts"
    End Sub


    ''' <summary>
    ''' Condition, Transaction and IsLockRequired pass to GenericWrapper unchanged; this constructor
    ''' adds only the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "BillbasedOrderProducts"
    End Sub

    ''' <summary>
    ''' Reads the four columns by name from the reader's current row; a missing column makes
    ''' GetOrdinal throw, and loaded values are not added to DirtyFields or AssignmentParams.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then
                m_BNumber = CStr(Reader.GetValue(Reader.GetOrdinal("BNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then
                m_BillDate = CDate(Reader.GetValue(Reader.GetOrdinal("BillDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                ' If ProductCode holds a fraction, CInt rounds half to even, so 7.5 gives 8 and
                ' 6.5 gives 6.
                m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
                m_Quantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Quantity")))
            End If

        Catch ex As Exception
            ' Failures reach the caller, and columns read before the failing one keep their new
            ' values.
            Throw ex
        End Try

    End Sub

End Class
