Imports System.Data
Imports System.Collections
Imports System.Data.SqlClient
Imports Fennoren
''' <summary>
''' Wrapper over the PendingSupplierDCHeader table, one property per column. A setter updates the
''' member and records the change in DirtyFields and AssignmentParams. Loading from a reader fills
''' the members only, so loaded values are not recorded as changes.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPendingSupplierDCHeader
    Inherits GenericWrapper
    ''' <summary>
    ''' Members start at their type defaults (0, Nothing, False, DateTime.MinValue). They keep the
    ''' default, or the last loaded value, for any column that is NULL on load.
    ''' </summary>
    Private m_ID As Integer
    ''' <summary>
    ''' DCNumber, TotalItems, TerminalNo, DCMode and POGroupId are Int32, and the loader converts
    ''' each with CType to Int32, so a stored value outside the Int32 range throws OverflowException
    ''' during the load.
    ''' </summary>
    Private m_DCNumber As Integer
    Private m_DCDate As DateTime
    Private m_DCTime As DateTime
    ''' <summary>
    ''' String members start as Nothing until a load or a setter assigns them, so callers that read
    ''' RefNumber or the other text properties on a fresh object must allow for Nothing.
    ''' </summary>
    Private m_RefNumber As String
    Private m_SupplierCode As String
    ''' <summary>
    ''' Value-type members cannot hold NULL, so a loaded NULL and a stored 0 look the same through
    ''' the getters; for example TotalItems reads 0 in both cases on a freshly constructed object.
    ''' </summary>
    Private m_TotalItems As Integer
    ''' <summary>
    ''' The four Double members are independent of each other: no code here derives NetAmt from
    ''' GrossAmt and TaxAmt, so each one must be set or loaded on its own.
    ''' </summary>
    Private m_TotalQuantity As Double
    Private m_GrossAmt As Double
    Private m_TaxAmt As Double
    Private m_NetAmt As Double
    Private m_SeriesName As String
    ''' <summary>
    ''' Byte is unsigned, so negative values cannot be held either; the loader's CType to Byte
    ''' throws OverflowException for -1 just as it does for values above 255.
    ''' </summary>
    Private m_SeriesTransID As Byte
    Private m_UserName As String
    Private m_TerminalNo As Integer
    Private m_TransactionValidity As Boolean
    Private m_TransNo As String
    Private m_DCMode As Integer
    Private m_POGroupId As Integer

    ''' <summary>
    ''' Every property follows this pattern. While IsAffected is True, both get and set throw
    ''' NoCurrentPendingSupplierDCHeaderException, so nothing is read, changed or recorded.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ' The getter reads only the member and never goes back to the database, so it shows
            ' whichever came later, the last load or the last set.
            If Not Me.IsAffected Then
                Return m_ID
            Else
                ' Reads throw too, so code that only inspects a record must not read while
                ' IsAffected is True, or must catch this exception.
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As Integer)
            ' The IsAffected test comes first, so while it is True even a column bound in
            ' ExpressionParams gives NoCurrentPendingSupplierDCHeaderException rather than
            ' ExpressionFoundException.
            If Not Me.IsAffected Then
                ' A column already bound to an expression in ExpressionParams cannot also take a
                ' literal value. The check runs before any state change, so a throw leaves the
                ' member, DirtyFields and AssignmentParams as they were.
                If ExpressionParams.ContainsKey("@param_ID") Then
                    ' The exception receives the bare property name, while the lookup key carries
                    ' the "@param_" prefix.
                    Throw New ExpressionFoundException("ID")
                End If
                ' No comparison with the current value is made. Assigning the value just loaded,
                ' for example ID = 5 when m_ID is already 5, still marks ID dirty and queues a
                ' parameter.
                m_ID = Value
                ' The DirtyFields key is the property name and the parameter key is "@param_" plus
                ' that name. SetProperties builds the same keys, so both paths target one
                ' parameter.
                Me.DirtyFields("ID") = "ID"
                ' Repeated sets reuse the same key, so AssignmentParams holds only the latest
                ' value. After ID = 5 and then ID = 7 it holds 7, and DirtyFields still has a
                ' single "ID" entry.
                AssignmentParams("@param_ID") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    Public Property DCNumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_DCNumber
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DCNumber") Then
                    Throw New ExpressionFoundException("DCNumber")
                End If
                m_DCNumber = Value
                Me.DirtyFields("DCNumber") = "DCNumber"
                AssignmentParams("@param_DCNumber") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    Public Property DCDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_DCDate
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DCDate") Then
                    Throw New ExpressionFoundException("DCDate")
                End If
                ' The DateTime is stored exactly as given, time part included. DCDate and DCTime
                ' are never cross-checked or merged, so each keeps whatever its own setter or
                ' column supplied.
                m_DCDate = Value
                Me.DirtyFields("DCDate") = "DCDate"
                AssignmentParams("@param_DCDate") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    Public Property DCTime() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_DCTime
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DCTime") Then
                    Throw New ExpressionFoundException("DCTime")
                End If
                m_DCTime = Value
                Me.DirtyFields("DCTime") = "DCTime"
                AssignmentParams("@param_DCTime") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    Public Property RefNumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_RefNumber
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As String)
            ' Nothing and empty strings pass through unchecked, and AssignmentParams then holds
            ' Nothing itself, exactly as passed, with no substitution.
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_RefNumber") Then
                    Throw New ExpressionFoundException("RefNumber")
                End If
                m_RefNumber = Value
                Me.DirtyFields("RefNumber") = "RefNumber"
                AssignmentParams("@param_RefNumber") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    Public Property SupplierCode() As String
        Get
            If Not Me.IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As String)
            ' No lookup is made against any supplier data. Any string is accepted and queued as
            ' the new SupplierCode.
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                End If
                m_SupplierCode = Value
                Me.DirtyFields("SupplierCode") = "SupplierCode"
                AssignmentParams("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    Public Property TotalItems() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_TotalItems
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalItems") Then
                    Throw New ExpressionFoundException("TotalItems")
                End If
                ' TotalItems is an Integer here, while the sync wrapper declares it as Double, so
                ' a fractional count must be converted by the caller first. CInt(2.5) gives 2,
                ' because VB rounds halves to even.
                m_TotalItems = Value
                Me.DirtyFields("TotalItems") = "TotalItems"
                AssignmentParams("@param_TotalItems") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    Public Property TotalQuantity() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TotalQuantity
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As Double)
            ' Double accepts NaN and infinities, and those are queued as given because no range
            ' check is made.
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalQuantity") Then
                    Throw New ExpressionFoundException("TotalQuantity")
                End If
                m_TotalQuantity = Value
                Me.DirtyFields("TotalQuantity") = "TotalQuantity"
                AssignmentParams("@param_TotalQuantity") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    Public Property GrossAmt() As Double
        Get
            If Not Me.IsAffected Then
                Return m_GrossAmt
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_GrossAmt") Then
                    Throw New ExpressionFoundException("GrossAmt")
                End If
                ' Setting GrossAmt leaves TaxAmt and NetAmt untouched. After GrossAmt = 100 and
                ' TaxAmt = 18, NetAmt keeps its old value until it is set itself, for example to
                ' 118.
                m_GrossAmt = Value
                Me.DirtyFields("GrossAmt") = "GrossAmt"
                AssignmentParams("@param_GrossAmt") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    Public Property TaxAmt() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TaxAmt
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxAmt") Then
                    Throw New ExpressionFoundException("TaxAmt")
                End If
                m_TaxAmt = Value
                Me.DirtyFields("TaxAmt") = "TaxAmt"
                AssignmentParams("@param_TaxAmt") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    Public Property NetAmt() As Double
        Get
            If Not Me.IsAffected Then
                Return m_NetAmt
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_NetAmt") Then
                    Throw New ExpressionFoundException("NetAmt")
                End If
                m_NetAmt = Value
                Me.DirtyFields("NetAmt") = "NetAmt"
                AssignmentParams("@param_NetAmt") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    Public Property SeriesName() As String
        Get
            If Not Me.IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                End If
                m_SeriesName = Value
                Me.DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Byte, so only 0 to 255 can be held or assigned.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As Byte)
            ' A caller holding a wider number must convert it first. CByte(300) throws
            ' OverflowException before this setter is reached, so nothing is recorded.
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                End If
                m_SeriesTransID = Value
                Me.DirtyFields("SeriesTransID") = "SeriesTransID"
                AssignmentParams("@param_SeriesTransID") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    Public Property UserName() As String
        Get
            If Not Me.IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                End If
                m_UserName = Value
                Me.DirtyFields("UserName") = "UserName"
                AssignmentParams("@param_UserName") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    Public Property TerminalNo() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_TerminalNo
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TerminalNo") Then
                    Throw New ExpressionFoundException("TerminalNo")
                End If
                m_TerminalNo = Value
                Me.DirtyFields("TerminalNo") = "TerminalNo"
                AssignmentParams("@param_TerminalNo") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    Public Property TransactionValidity() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                End If
                m_TransactionValidity = Value
                Me.DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    Public Property TransNo() As String
        Get
            If Not Me.IsAffected Then
                Return m_TransNo
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                End If
                ' TransNo is text, so a value such as "0012" keeps its leading zeros both in the
                ' member and in the queued parameter.
                m_TransNo = Value
                Me.DirtyFields("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    Public Property DCMode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_DCMode
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DCMode") Then
                    Throw New ExpressionFoundException("DCMode")
                End If
                m_DCMode = Value
                Me.DirtyFields("DCMode") = "DCMode"
                AssignmentParams("@param_DCMode") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    Public Property POGroupId() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_POGroupId
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_POGroupId") Then
                    Throw New ExpressionFoundException("POGroupId")
                End If
                m_POGroupId = Value
                Me.DirtyFields("POGroupId") = "POGroupId"
                AssignmentParams("@param_POGroupId") = Value
            Else
                Throw New NoCurrentPendingSupplierDCHeaderException
            End If
        End Set
    End Property


    ''' <summary>
    ''' MyBase.New must be the first statement, so the base constructor runs before Table holds this
    ''' name.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Both constructors assign the same table-name literal, so renaming the table means
        ' changing it in both places.
        Me.Table = "PendingSupplierDCHeader"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired pass to the base constructor unchanged. As above,
    ''' Table is set only after it returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "PendingSupplierDCHeader"
    End Sub

    ''' <summary>
    ''' Fills members straight from the reader's current row, bypassing the setters, so DirtyFields
    ''' and AssignmentParams are not touched. A NULL column is skipped and the member keeps its
    ''' previous value. Every listed column must exist in the result: GetOrdinal throws
    ''' IndexOutOfRangeException for a missing name. Any failure propagates with the reader left
    ''' open.
    ''' </summary>
    Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are found by name, so their order in the query's select list does not matter.
        ' GetOrdinal runs twice per column, once for the NULL test and once for the read.
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                ' CType from Object converts at run time, so a stored value that cannot convert to
                ' Int32 throws here. Fields assigned before the failing column keep their new
                ' values.
                m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCNumber")) Then
                m_DCNumber = CType(Reader.GetValue(Reader.GetOrdinal("DCNumber")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCDate")) Then
                m_DCDate = CType(Reader.GetValue(Reader.GetOrdinal("DCDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCTime")) Then
                m_DCTime = CType(Reader.GetValue(Reader.GetOrdinal("DCTime")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefNumber")) Then
                ' CType to String also accepts a non-text value and gives its string form. For
                ' example, a numeric RefNumber column holding 1234 becomes "1234".
                m_RefNumber = CType(Reader.GetValue(Reader.GetOrdinal("RefNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then
                m_TotalItems = CType(Reader.GetValue(Reader.GetOrdinal("TotalItems")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQuantity")) Then
                ' A decimal or float column converts to Double here. A Decimal with more
                ' significant digits than a Double can carry is rounded in the process.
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
                ' A stored value above 255, for example 300, throws OverflowException on this
                ' conversion.
                m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNo")) Then
                m_TerminalNo = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNo")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                ' CType to Boolean also converts numbers, so a numeric column gives False for 0
                ' and True for any other value.
                m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCMode")) Then
                m_DCMode = CType(Reader.GetValue(Reader.GetOrdinal("DCMode")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("POGroupId")) Then
                m_POGroupId = CType(Reader.GetValue(Reader.GetOrdinal("POGroupId")), Int32)
            End If

        Catch ex As Exception
            ' Throw ex rethrows the same exception object and type, but its stack trace now starts
            ' at this line instead of at the failing reader call.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Records each table entry as a pending assignment without going through the properties.
    ''' IsAffected and ExpressionParams are not checked and no m_ member changes, so the getters
    ''' keep returning the previous values after this call.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim pName As String
            ' A PropertyTable of Nothing throws NullReferenceException here.
            For Each pName In PropertyTable.Keys
                ' DirtyFields and the parameter name both have the key's spaces removed. For
                ' example, "Net Amt" gives DirtyFields("NetAmt") and "@param_NetAmt".
                DirtyFields(Replace(pName.ToString(), " ", "")) = "" & Replace(pName.ToString(), " ", "") & ""
                ' Keys are not checked against the property list, and values keep their own type,
                ' so DCNumber given as the string "7" queues "7". Keys that differ only by spaces,
                ' such as "Net Amt" and "NetAmt", collapse to one entry, and whichever the
                ' Hashtable enumerates last wins.
                AssignmentParams("@param_" & Replace(pName.ToString(), " ", "")) = PropertyTable(pName)
            Next pName
        Catch ex As Exception
            ' Entries written before a failure stay in DirtyFields and AssignmentParams, because
            ' nothing is rolled back on the way out.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Replaces each value in PropertyTable with the current value of the property named by its
    ''' key, with spaces removed. Lookup uses the runtime type, so properties declared in a subclass
    ''' are found too. Matching is case-sensitive.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' ht holds a snapshot of the caller's keys and original values. Only its keys are used
        ' afterwards, to drive the second loop.
        Dim ht As New Hashtable()
        Dim pName As String
        Try
            Dim SubclassType As Type = Me.GetType()
            ' Keys are copied first because assigning into PropertyTable while enumerating its own
            ' Keys would invalidate the enumerator and throw InvalidOperationException.
            For Each pName In PropertyTable.Keys
                ht.Add(pName, PropertyTable(pName))
            Next pName
            Dim pinfo As System.Reflection.PropertyInfo

            For Each pName In ht.Keys
                ' GetProperty with only a name searches public properties, instance or shared. A
                ' Private or Protected property, or an m_ member, is therefore not found and leads
                ' to PropertyNotFoundException.
                pinfo = SubclassType.GetProperty(Replace(pName, " ", ""))
                ' The caller's original key, spaces included, receives the value. An entry "Net
                ' Amt" ends up holding the NetAmt value, boxed as Object.
                If Not pinfo Is Nothing Then
                    ' A getter that throws, for example while IsAffected is True, surfaces wrapped
                    ' in TargetInvocationException.
                    PropertyTable(pName) = pinfo.GetValue(Me, Nothing)
                Else
                    ' Hashtable order is unspecified, so on this throw an unpredictable subset of
                    ' entries has already been overwritten, and the table is left partly filled.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(pName, " ", "") & " in type PendingSupplierDCHeader", Replace(pName, " ", ""), "PendingSupplierDCHeader")
                End If
            Next

        Catch ex As Exception
            ' Wrapped getter errors and PropertyNotFoundException both leave through this rethrow
            ' with their type unchanged.
            Throw ex
        End Try
    End Sub
End Class
