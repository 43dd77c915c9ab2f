' Wraps one row of the MSalesCreditDebitInfo table as typed properties on top of GenericWrapper. A
' loaded row reaches the private members through SetFieldValuesToFieldMembers, while each property
' setter writes its member and also records the column in DirtyFields and the value in
' AssignmentParams under the key "@param_" plus the column name. Every getter and setter checks
' IsAffected first and throws NoCurrentMSalesCreditDebitInfoException when it is True. A setter
' also refuses a column whose key is already in ExpressionParams. Both constructors fix Table to
' the table name, which is the name used in the missing-column error.
Imports System

''' <summary>
''' The class is MustInherit and both constructors are Protected, so instances exist only as derived
''' types that share the base state these properties read and write.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMSalesCreditDebitInfo
    Inherits GenericWrapper

#Region "Properties"
    ''' <summary>
    ''' Each backing member holds the last value set or loaded. It starts at its type default (0,
    ''' Nothing, DateTime.MinValue or False) and keeps its earlier value when the matching reader
    ''' column is NULL.
    ''' </summary>
    Private m_BillNumber As Integer
    Private m_BillDate As DateTime
    Private m_BillSeries As String
    Private m_BNumber As String
    Private m_CreditDebitId As Integer
    Private m_TransactionType As String
    Private m_Amount As Double
    Private m_BillTime As DateTime
    Private m_TransactionValidity As Boolean
    Private m_SeriesTransID As Byte
    Private m_ModificationCount As Integer
    Public Property BillNumber() As Integer
        Get
            If IsAffected = False Then Return m_BillNumber
            Throw New NoCurrentMSalesCreditDebitInfoException
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BillNumber") Then
                    Throw New ExpressionFoundException("BillNumber")
                Else
                    m_BillNumber = Value
                    DirtyFields("BillNumber") = "BillNumber"
                    AssignmentParams("@param_BillNumber") = Value
                End If
            Else
                Throw New NoCurrentMSalesCreditDebitInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' BillDate and BillTime are separate DateTime members that are loaded, dirtied and queued
    ''' independently, and nothing in this class combines them.
    ''' </summary>
    Public Property BillDate() As DateTime
        Get
            If IsAffected = False Then Return m_BillDate
            Throw New NoCurrentMSalesCreditDebitInfoException
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BillDate") Then
                    Throw New ExpressionFoundException("BillDate")
                Else
                    m_BillDate = Value
                    DirtyFields("BillDate") = "BillDate"
                    AssignmentParams("@param_BillDate") = Value
                End If
            Else
                Throw New NoCurrentMSalesCreditDebitInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A String member is Nothing until it is set or loaded from a non-NULL column, and the setter
    ''' passes Nothing straight into AssignmentParams without checking.
    ''' </summary>
    Public Property BillSeries() As String
        Get
            If IsAffected = False Then Return m_BillSeries
            Throw New NoCurrentMSalesCreditDebitInfoException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BillSeries") Then
                    Throw New ExpressionFoundException("BillSeries")
                Else
                    m_BillSeries = Value
                    DirtyFields("BillSeries") = "BillSeries"
                    AssignmentParams("@param_BillSeries") = Value
                End If
            Else
                Throw New NoCurrentMSalesCreditDebitInfoException
            End If
        End Set
    End Property
    Public Property BNumber() As String
        Get
            If IsAffected = False Then Return m_BNumber
            Throw New NoCurrentMSalesCreditDebitInfoException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BNumber") Then
                    Throw New ExpressionFoundException("BNumber")
                Else
                    m_BNumber = Value
                    DirtyFields("BNumber") = "BNumber"
                    AssignmentParams("@param_BNumber") = Value
                End If
            Else
                Throw New NoCurrentMSalesCreditDebitInfoException
            End If
        End Set
    End Property
    Public Property CreditDebitId() As Integer
        Get
            If IsAffected = False Then Return m_CreditDebitId
            Throw New NoCurrentMSalesCreditDebitInfoException
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreditDebitId") Then
                    Throw New ExpressionFoundException("CreditDebitId")
                Else
                    m_CreditDebitId = Value
                    DirtyFields("CreditDebitId") = "CreditDebitId"
                    AssignmentParams("@param_CreditDebitId") = Value
                End If
            Else
                Throw New NoCurrentMSalesCreditDebitInfoException
            End If
        End Set
    End Property
    Public Property TransactionType() As String
        Get
            If IsAffected = False Then Return m_TransactionType
            Throw New NoCurrentMSalesCreditDebitInfoException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransactionType") Then
                    Throw New ExpressionFoundException("TransactionType")
                Else
                    m_TransactionType = Value
                    DirtyFields("TransactionType") = "TransactionType"
                    AssignmentParams("@param_TransactionType") = Value
                End If
            Else
                Throw New NoCurrentMSalesCreditDebitInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Amount is held as a Double, and the loader converts the column with CDbl.
    ''' </summary>
    Public Property Amount() As Double
        Get
            If IsAffected = False Then Return m_Amount
            Throw New NoCurrentMSalesCreditDebitInfoException
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Amount") Then
                    Throw New ExpressionFoundException("Amount")
                Else
                    m_Amount = Value
                    DirtyFields("Amount") = "Amount"
                    AssignmentParams("@param_Amount") = Value
                End If
            Else
                Throw New NoCurrentMSalesCreditDebitInfoException
            End If
        End Set
    End Property
    Public Property BillTime() As DateTime
        Get
            If IsAffected = False Then Return m_BillTime
            Throw New NoCurrentMSalesCreditDebitInfoException
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_BillTime") Then
                    Throw New ExpressionFoundException("BillTime")
                Else
                    m_BillTime = Value
                    DirtyFields("BillTime") = "BillTime"
                    AssignmentParams("@param_BillTime") = Value
                End If
            Else
                Throw New NoCurrentMSalesCreditDebitInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Boolean member cannot represent NULL, so a NULL column read leaves it at False or at
    ''' whatever value it held before.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If IsAffected = False Then Return m_TransactionValidity
            Throw New NoCurrentMSalesCreditDebitInfoException
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    DirtyFields("TransactionValidity") = "TransactionValidity"
                    AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentMSalesCreditDebitInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SeriesTransID is a Byte, so only 0 to 255 can be stored, and a caller's larger number fails
    ''' its Byte conversion before this setter runs.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If IsAffected = False Then Return m_SeriesTransID
            Throw New NoCurrentMSalesCreditDebitInfoException
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = Value
                    DirtyFields("SeriesTransID") = "SeriesTransID"
                    AssignmentParams("@param_SeriesTransID") = Value
                End If
            Else
                Throw New NoCurrentMSalesCreditDebitInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ModificationCount is set and loaded like every other column, and this class never increments
    ''' it on its own.
    ''' </summary>
    Public Property ModificationCount() As Integer
        Get
            If IsAffected = False Then Return m_ModificationCount
            Throw New NoCurrentMSalesCreditDebitInfoException
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModificationCount") Then
                    Throw New ExpressionFoundException("ModificationCount")
                Else
                    m_ModificationCount = Value
                    DirtyFields("ModificationCount") = "ModificationCount"
                    AssignmentParams("@param_ModificationCount") = Value
                End If
            Else
                Throw New NoCurrentMSalesCreditDebitInfoException
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "MSalesCreditDebitInfo"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base constructor unchanged, and this
    ''' class only fixes the table name afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "MSalesCreditDebitInfo"
    End Sub
    ''' <summary>
    ''' Copies the current reader row into the members without going through the setters, so no
    ''' DirtyFields or AssignmentParams entries are made and the IsAffected and ExpressionParams
    ''' checks are bypassed. The reader must already be positioned on a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is found by name with GetOrdinal, so column order in the query does not
            ' matter, but all eleven names must be present. CInt rounds to the nearest even
            ' integer, so 2.5 becomes 2.
            If Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) = False Then m_BillNumber = CInt(Reader.GetValue(Reader.GetOrdinal("BillNumber")))
            If Reader.IsDBNull(Reader.GetOrdinal("BillDate")) = False Then m_BillDate = CDate(Reader.GetValue(Reader.GetOrdinal("BillDate")))
            If Reader.IsDBNull(Reader.GetOrdinal("BillSeries")) = False Then m_BillSeries = CStr(Reader.GetValue(Reader.GetOrdinal("BillSeries")))
            If Reader.IsDBNull(Reader.GetOrdinal("BNumber")) = False Then m_BNumber = CStr(Reader.GetValue(Reader.GetOrdinal("BNumber")))
            If Reader.IsDBNull(Reader.GetOrdinal("CreditDebitId")) = False Then m_CreditDebitId = CInt(Reader.GetValue(Reader.GetOrdinal("CreditDebitId")))
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionType")) = False Then m_TransactionType = CStr(Reader.GetValue(Reader.GetOrdinal("TransactionType")))
            If Reader.IsDBNull(Reader.GetOrdinal("Amount")) = False Then m_Amount = CDbl(Reader.GetValue(Reader.GetOrdinal("Amount")))
            If Reader.IsDBNull(Reader.GetOrdinal("BillTime")) = False Then m_BillTime = CDate(Reader.GetValue(Reader.GetOrdinal("BillTime")))
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) = False Then m_TransactionValidity = CBool(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            ' CByte throws OverflowException outside 0 to 255, for example 300. Members assigned
            ' before a failing column keep their new values, so a failed load can leave the object
            ' partly updated.
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) = False Then m_SeriesTransID = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
            If Reader.IsDBNull(Reader.GetOrdinal("ModificationCount")) = False Then m_ModificationCount = CInt(Reader.GetValue(Reader.GetOrdinal("ModificationCount")))

        Catch IOObe As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for an unknown column, and its message is
            ' embedded in "The Field ... does not exist in table MSalesCreditDebitInfo". The
            ' reader is closed first, so the caller never gets it back open after a failure.
            Reader.Close()
            Throw New ApplicationException("The Field " & IOObe.Message & " does not exist in table " & Table)
        Catch e1 As Exception
            ' Any other failure, such as a conversion error, also closes the reader before the
            ' exception leaves this method.
            Reader.Close()
            Throw e1
        End Try
    End Sub

End Class
