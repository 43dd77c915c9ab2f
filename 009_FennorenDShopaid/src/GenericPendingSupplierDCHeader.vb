' Wraps one row of the PendingSupplierDCHeader table as a typed object that concrete subclasses
' build on GenericWrapper. Values come in through SetFieldValuesToFieldMembers, which copies each
' non-null column of a data reader straight into a private field, and go out through the property
' getters. Each property setter first refuses a column that already has an entry in
' ExpressionParams. It then writes the field and records the change in DirtyFields and
' AssignmentParams. Every getter and setter checks IsAffected first and throws
' NoCurrentPendingSupplierDCHeaderException while it is True.
Imports System.Data
Imports Fennoren
Imports System.Data.SqlClient

''' <summary>
''' Serializable lets instances go through .NET serialization; every field declared here is an
''' Integer, Double, Date, String, Byte or Boolean, all serializable types.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPendingSupplierDCHeader
    Inherits GenericWrapper

#Region " Fields "
    ''' <summary>
    ''' Backing fields for one header row. In this class they are written only by the property
    ''' setters and by SetFieldValuesToFieldMembers. A fresh instance holds the type defaults (0,
    ''' 0.0, Nothing, False, Date.MinValue) until one of those runs.
    ''' </summary>
    Private m_ID As Integer
    Private m_DCNumber As Integer
    Private m_DCDate As Date
    Private m_DCTime As Date
    Private m_RefNumber As String
    Private m_SupplierCode As String
    Private m_TotalItems As Integer
    Private m_TotalQuantity As Double
    Private m_GrossAmt As Double
    Private m_TaxAmt As Double
    Private m_NetAmt As Double
    Private m_SeriesName As String
    ''' <summary>
    ''' Byte holds only 0 to 255, unlike the Integer number fields around it.
    ''' </summary>
    Private m_SeriesTransID As Byte
    Private m_UserName As String
    Private m_TerminalNo As Integer
    Private m_TransactionValidity As Boolean
    Private m_TransNo As String
#End Region

#Region " Properties "
    Public Property ID() As Integer
        Get
            ' While IsAffected is True even a read throws, so callers must check that flag before
            ' touching any property, not only before writing one.
            If Not IsAffected Then Return m_ID Else Throw New NoCurrentPendingSupplierDCHeaderException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
            ' The ExpressionParams check runs before anything is written. When it throws
            ' ExpressionFoundException, the field, DirtyFields and AssignmentParams all keep their
            ' previous contents. This setter therefore never adds a plain value for a column that
            ' already has an expression parameter.
            If ExpressionParams.ContainsKey("@param_ID") Then Throw New ExpressionFoundException("ID")
                m_ID = Value
                DirtyFields("ID") = "ID"
                ' This key must match the ExpressionParams key for the same column exactly,
                ' "@param_ID" in both places; if the two strings differed, the check at the top of
                ' the setter would never fire for this column.
                AssignmentParams("@param_ID") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property DCNumber() As Integer
        Get
            If Not IsAffected Then Return m_DCNumber Else Throw New NoCurrentPendingSupplierDCHeaderException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_DCNumber") Then Throw New ExpressionFoundException("DCNumber")
                m_DCNumber = Value
                DirtyFields("DCNumber") = "DCNumber"
                AssignmentParams("@param_DCNumber") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DCDate and DCTime are separate Date fields, each read from its own column and written by its
    ''' own setter; nothing here keeps them consistent with each other.
    ''' </summary>
    Public Property DCDate() As Date
        Get
            If Not IsAffected Then Return m_DCDate Else Throw New NoCurrentPendingSupplierDCHeaderException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_DCDate") Then Throw New ExpressionFoundException("DCDate")
                m_DCDate = Value
                DirtyFields("DCDate") = "DCDate"
                AssignmentParams("@param_DCDate") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property DCTime() As Date
        Get
            If Not IsAffected Then Return m_DCTime Else Throw New NoCurrentPendingSupplierDCHeaderException
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_DCTime") Then Throw New ExpressionFoundException("DCTime")
                m_DCTime = Value
                DirtyFields("DCTime") = "DCTime"
                AssignmentParams("@param_DCTime") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property RefNumber() As String
        Get
            If Not IsAffected Then Return m_RefNumber Else Throw New NoCurrentPendingSupplierDCHeaderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_RefNumber") Then Throw New ExpressionFoundException("RefNumber")
                m_RefNumber = Value
                DirtyFields("RefNumber") = "RefNumber"
                AssignmentParams("@param_RefNumber") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then Return m_SupplierCode Else Throw New NoCurrentPendingSupplierDCHeaderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_SupplierCode") Then Throw New ExpressionFoundException("SupplierCode")
                m_SupplierCode = Value
                DirtyFields("SupplierCode") = "SupplierCode"
                AssignmentParams("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property TotalItems() As Integer
        Get
            If Not IsAffected Then Return m_TotalItems Else Throw New NoCurrentPendingSupplierDCHeaderException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_TotalItems") Then Throw New ExpressionFoundException("TotalItems")
                m_TotalItems = Value
                DirtyFields("TotalItems") = "TotalItems"
                AssignmentParams("@param_TotalItems") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotalQuantity and the three amount properties are Double, so adding 0.1 and 0.2 gives
    ''' 0.30000000000000004 rather than exactly 0.3; comparisons of totals need a tolerance.
    ''' </summary>
    Public Property TotalQuantity() As Double
        Get
            If Not IsAffected Then Return m_TotalQuantity Else Throw New NoCurrentPendingSupplierDCHeaderException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_TotalQuantity") Then Throw New ExpressionFoundException("TotalQuantity")
                m_TotalQuantity = Value
                DirtyFields("TotalQuantity") = "TotalQuantity"
                AssignmentParams("@param_TotalQuantity") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property GrossAmt() As Double
        Get
            If Not IsAffected Then Return m_GrossAmt Else Throw New NoCurrentPendingSupplierDCHeaderException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_GrossAmt") Then Throw New ExpressionFoundException("GrossAmt")
                m_GrossAmt = Value
                DirtyFields("GrossAmt") = "GrossAmt"
                AssignmentParams("@param_GrossAmt") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property TaxAmt() As Double
        Get
            If Not IsAffected Then Return m_TaxAmt Else Throw New NoCurrentPendingSupplierDCHeaderException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_TaxAmt") Then Throw New ExpressionFoundException("TaxAmt")
                m_TaxAmt = Value
                DirtyFields("TaxAmt") = "TaxAmt"
                AssignmentParams("@param_TaxAmt") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' NetAmt is stored exactly as given, and no setter derives it from GrossAmt and TaxAmt.
    ''' Setting GrossAmt to 100 and TaxAmt to 18 leaves NetAmt at whatever it held before until it
    ''' is set too.
    ''' </summary>
    Public Property NetAmt() As Double
        Get
            If Not IsAffected Then Return m_NetAmt Else Throw New NoCurrentPendingSupplierDCHeaderException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_NetAmt") Then Throw New ExpressionFoundException("NetAmt")
                m_NetAmt = Value
                DirtyFields("NetAmt") = "NetAmt"
                AssignmentParams("@param_NetAmt") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property SeriesName() As String
        Get
            If Not IsAffected Then Return m_SeriesName Else Throw New NoCurrentPendingSupplierDCHeaderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
                m_SeriesName = Value
                DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter takes a Byte, so a caller holding a larger number must convert it first.
    ''' Converting a value above 255 fails at the caller before this code runs.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If Not IsAffected Then Return m_SeriesTransID Else Throw New NoCurrentPendingSupplierDCHeaderException
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_SeriesTransID") Then Throw New ExpressionFoundException("SeriesTransID")
                m_SeriesTransID = Value
                DirtyFields("SeriesTransID") = "SeriesTransID"
                AssignmentParams("@param_SeriesTransID") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property UserName() As String
        Get
            If Not IsAffected Then Return m_UserName Else Throw New NoCurrentPendingSupplierDCHeaderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_UserName") Then Throw New ExpressionFoundException("UserName")
                m_UserName = Value
                DirtyFields("UserName") = "UserName"
                AssignmentParams("@param_UserName") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    Public Property TerminalNo() As Integer
        Get
            If Not IsAffected Then Return m_TerminalNo Else Throw New NoCurrentPendingSupplierDCHeaderException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_TerminalNo") Then Throw New ExpressionFoundException("TerminalNo")
                m_TerminalNo = Value
                DirtyFields("TerminalNo") = "TerminalNo"
                AssignmentParams("@param_TerminalNo") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransactionValidity is a plain flag here; setting it makes the same three records as every
    ''' other setter and changes nothing else in the object.
    ''' </summary>
    Public Property TransactionValidity() As Boolean
        Get
            If Not IsAffected Then Return m_TransactionValidity Else Throw New NoCurrentPendingSupplierDCHeaderException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_TransactionValidity") Then Throw New ExpressionFoundException("TransactionValidity")
                m_TransactionValidity = Value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransNo is a String kept apart from the numeric ID and DCNumber; the setter stores Nothing
    ''' or an empty string as given without any check.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If Not IsAffected Then Return m_TransNo Else Throw New NoCurrentPendingSupplierDCHeaderException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
            If ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
                m_TransNo = Value
                DirtyFields("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException()
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Protected because the class is MustInherit, so only a subclass can call this. This overload
    ''' passes no condition to the base constructor, and Transaction is Nothing unless the caller
    ''' supplies one.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New returns, so any code run inside the base
        ' constructor sees Table's earlier value, not this name.
        Table = "PendingSupplierDCHeader"
    End Sub

    ''' <summary>
    ''' Forwards Condition and IsLockRequired (False unless given) unchanged to the base
    ''' constructor; this class does not read either value itself.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, Table is set only after the base constructor, including any
        ' work it does with Condition, has finished.
        Table = "PendingSupplierDCHeader"
    End Sub


    ''' <summary>
    ''' Fills the private fields straight from the reader's current row, bypassing the setters.
    ''' Loading a row therefore adds nothing to DirtyFields or AssignmentParams and ignores
    ''' IsAffected and ExpressionParams. The reader must already be positioned on a row, and all
    ''' seventeen columns must exist by name, because GetOrdinal is called for each. Overridable, so
    ''' a subclass can replace or extend it.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A DBNull column skips the assignment, so the field keeps whatever it already held.
            ' On a new object that is the type default. If this runs twice on one object, a NULL
            ' in the second row leaves the first row's value in place.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                ' CType on the boxed column value follows Visual Basic conversion rules, so a
                ' column of another numeric type still converts when the value fits; a value
                ' outside Integer range throws OverflowException.
                m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCNumber")) Then
                m_DCNumber = CType(Reader.GetValue(Reader.GetOrdinal("DCNumber")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCDate")) Then
                m_DCDate = CType(Reader.GetValue(Reader.GetOrdinal("DCDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCTime")) Then
                m_DCTime = CType(Reader.GetValue(Reader.GetOrdinal("DCTime")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefNumber")) Then
                m_RefNumber = CType(Reader.GetValue(Reader.GetOrdinal("RefNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then
                m_TotalItems = CType(Reader.GetValue(Reader.GetOrdinal("TotalItems")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQuantity")) Then
                ' A decimal column value such as 12.345 becomes the nearest Double here, not an
                ' exact decimal.
                m_TotalQuantity = CType(Reader.GetValue(Reader.GetOrdinal("TotalQuantity")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmt")) Then
                m_GrossAmt = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmt")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmt")) Then
                m_TaxAmt = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmt")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetAmt")) Then
                m_NetAmt = CType(Reader.GetValue(Reader.GetOrdinal("NetAmt")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                ' A SeriesTransID column holding 300 throws OverflowException here, because Byte
                ' stops at 255. The exception leaves the method with the earlier fields already
                ' overwritten and the later ones untouched.
                m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNo")) Then
                m_TerminalNo = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNo")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                ' A bit column arrives as Boolean directly; a numeric column converts under Visual
                ' Basic rules, with any nonzero value giving True.
                m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub
End Class
