<Serializable()> Public MustInherit Class GenericProcessedSupplierDCHeader
    Inherits Fennoren.GenericWrapper
    ''' <summary>
    ''' Each backing member holds the last loaded or typed-set value of its column. Only
    ''' SetFieldValuesToFieldMembers and the typed setters write them, so changes made through
    ''' SetProperties never show in the getters.
    ''' </summary>
    Private m_ID As Integer
    Private m_DCNumber As Integer
    ''' <summary>
    ''' DCDate and DCTime are separate Date members, each loaded from its own column. On a fresh
    ''' object both read as Date.MinValue until a non-NULL value is loaded or assigned.
    ''' </summary>
    Private m_DCDate As Date
    Private m_DCTime As Date
    Private m_GrnNumber As Integer
    Private m_GrnDate As Date
    Private m_RefNumber As String
    Private m_SupplierCode As String
    Private m_TotalItems As Integer
    Private m_TotalQuantity As Double
    Private m_GrossAmt As Double
    Private m_TaxAmt As Double
    Private m_NetAmt As Double
    Private m_SeriesName As String
    ''' <summary>
    ''' SeriesTransID and InvoiceSeriesTransID are the only members narrower than Integer, so their
    ''' values are bounded by the Byte range.
    ''' </summary>
    Private m_SeriesTransID As Byte
    Private m_UserName As String
    Private m_TerminalNo As Integer
    Private m_InvoiceSeriesName As String
    Private m_InvoiceSeriesTransID As Byte
    Private m_TransNo As String
    Private m_DCMode As Integer
    Private m_POGroupId As Integer


    ''' <summary>
    ''' Setting ID records it in dirtyFields and assignmentParams like any other column. Nothing in
    ''' this class treats it as a key or keeps it out of the pending changes.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ' While IsAffected is true, every getter and setter throws, so no field of this record
            ' can be read or changed.
            If (Not IsAffected) Then
                Return m_ID
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                ' A field can carry either an expression or a plain value, not both. If an
                ' expression parameter is already registered under the same "@param_" name, the
                ' assignment is refused.
                If ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                End If
                m_ID = Value
                ' dirtyFields marks the column as changed, and assignmentParams holds its new
                ' value under the "@param_" name. Both are written on every set, even when the
                ' value is unchanged.
                dirtyFields("ID") = "ID"
                assignmentParams("@param_ID") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    Public Property DCNumber() As Integer
        Get
            If (Not IsAffected) Then
                Return m_DCNumber
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DCNumber") Then
                    Throw New ExpressionFoundException("DCNumber")
                End If
                m_DCNumber = Value
                dirtyFields("DCNumber") = "DCNumber"
                assignmentParams("@param_DCNumber") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Date assigned here is stored in full, time of day included, both in the member and in
    ''' assignmentParams.
    ''' </summary>
    Public Property DCDate() As Date
        Get
            If (Not IsAffected) Then
                Return m_DCDate
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DCDate") Then
                    Throw New ExpressionFoundException("DCDate")
                End If
                m_DCDate = Value
                dirtyFields("DCDate") = "DCDate"
                assignmentParams("@param_DCDate") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    Public Property DCTime() As Date
        Get
            If (Not IsAffected) Then
                Return m_DCTime
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DCTime") Then
                    Throw New ExpressionFoundException("DCTime")
                End If
                m_DCTime = Value
                dirtyFields("DCTime") = "DCTime"
                assignmentParams("@param_DCTime") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A GrnNumber of 0 cannot be told apart from an unloaded value, because 0 is also the Integer
    ''' default left when the column is NULL.
    ''' </summary>
    Public Property GrnNumber() As Integer
        Get
            If (Not IsAffected) Then
                Return m_GrnNumber
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_GrnNumber") Then
                    Throw New ExpressionFoundException("GrnNumber")
                End If
                m_GrnNumber = Value
                dirtyFields("GrnNumber") = "GrnNumber"
                assignmentParams("@param_GrnNumber") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    Public Property GrnDate() As Date
        Get
            If (Not IsAffected) Then
                Return m_GrnDate
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_GrnDate") Then
                    Throw New ExpressionFoundException("GrnDate")
                End If
                m_GrnDate = Value
                dirtyFields("GrnDate") = "GrnDate"
                assignmentParams("@param_GrnDate") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting a String property to Nothing is accepted: the member becomes Nothing and Nothing is
    ''' recorded in assignmentParams, while the column is still marked dirty.
    ''' </summary>
    Public Property RefNumber() As String
        Get
            If (Not IsAffected) Then
                Return m_RefNumber
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_RefNumber") Then
                    Throw New ExpressionFoundException("RefNumber")
                End If
                m_RefNumber = Value
                dirtyFields("RefNumber") = "RefNumber"
                assignmentParams("@param_RefNumber") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    Public Property SupplierCode() As String
        Get
            If (Not IsAffected) Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                End If
                m_SupplierCode = Value
                dirtyFields("SupplierCode") = "SupplierCode"
                assignmentParams("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    Public Property TotalItems() As Integer
        Get
            If (Not IsAffected) Then
                Return m_TotalItems
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TotalItems") Then
                    Throw New ExpressionFoundException("TotalItems")
                End If
                m_TotalItems = Value
                dirtyFields("TotalItems") = "TotalItems"
                assignmentParams("@param_TotalItems") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The Double is recorded in assignmentParams exactly as given; no rounding happens here.
    ''' </summary>
    Public Property TotalQuantity() As Double
        Get
            If (Not IsAffected) Then
                Return m_TotalQuantity
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TotalQuantity") Then
                    Throw New ExpressionFoundException("TotalQuantity")
                End If
                m_TotalQuantity = Value
                dirtyFields("TotalQuantity") = "TotalQuantity"
                assignmentParams("@param_TotalQuantity") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GrossAmt, TaxAmt and NetAmt are set independently. No setter recomputes one of them from the
    ''' others, so a caller changing one must set the others itself if they depend on it.
    ''' </summary>
    Public Property GrossAmt() As Double
        Get
            If (Not IsAffected) Then
                Return m_GrossAmt
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_GrossAmt") Then
                    Throw New ExpressionFoundException("GrossAmt")
                End If
                m_GrossAmt = Value
                dirtyFields("GrossAmt") = "GrossAmt"
                assignmentParams("@param_GrossAmt") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    Public Property TaxAmt() As Double
        Get
            If (Not IsAffected) Then
                Return m_TaxAmt
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TaxAmt") Then
                    Throw New ExpressionFoundException("TaxAmt")
                End If
                m_TaxAmt = Value
                dirtyFields("TaxAmt") = "TaxAmt"
                assignmentParams("@param_TaxAmt") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    Public Property NetAmt() As Double
        Get
            If (Not IsAffected) Then
                Return m_NetAmt
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_NetAmt") Then
                    Throw New ExpressionFoundException("NetAmt")
                End If
                m_NetAmt = Value
                dirtyFields("NetAmt") = "NetAmt"
                assignmentParams("@param_NetAmt") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    Public Property SeriesName() As String
        Get
            If (Not IsAffected) Then
                Return m_SeriesName
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                End If
                m_SeriesName = Value
                dirtyFields("SeriesName") = "SeriesName"
                assignmentParams("@param_SeriesName") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the Byte member unwidened, so a caller assigning the result to a narrower
    ''' type gets no loss, and one adding to it gets Byte arithmetic unless it widens first.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If (Not IsAffected) Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    ' The byte range 0 to 255 is enforced by the parameter type, so callers that
                    ' pass a wider number get a conversion error before the setter runs.
                    Throw New ExpressionFoundException("SeriesTransID")
                End If
                m_SeriesTransID = Value
                dirtyFields("SeriesTransID") = "SeriesTransID"
                assignmentParams("@param_SeriesTransID") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    Public Property UserName() As String
        Get
            If (Not IsAffected) Then
                Return m_UserName
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                End If
                m_UserName = Value
                dirtyFields("UserName") = "UserName"
                assignmentParams("@param_UserName") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    Public Property TerminalNo() As Integer
        Get
            If (Not IsAffected) Then
                Return m_TerminalNo
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TerminalNo") Then
                    Throw New ExpressionFoundException("TerminalNo")
                End If
                m_TerminalNo = Value
                dirtyFields("TerminalNo") = "TerminalNo"
                assignmentParams("@param_TerminalNo") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    Public Property InvoiceSeriesName() As String
        Get
            If (Not IsAffected) Then
                Return m_InvoiceSeriesName
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_InvoiceSeriesName") Then
                    Throw New ExpressionFoundException("InvoiceSeriesName")
                End If
                m_InvoiceSeriesName = Value
                dirtyFields("InvoiceSeriesName") = "InvoiceSeriesName"
                assignmentParams("@param_InvoiceSeriesName") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    Public Property InvoiceSeriesTransID() As Byte
        Get
            If (Not IsAffected) Then
                Return m_InvoiceSeriesTransID
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_InvoiceSeriesTransID") Then
                    Throw New ExpressionFoundException("InvoiceSeriesTransID")
                End If
                m_InvoiceSeriesTransID = Value
                dirtyFields("InvoiceSeriesTransID") = "InvoiceSeriesTransID"
                assignmentParams("@param_InvoiceSeriesTransID") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    Public Property TransNo() As String
        Get
            If (Not IsAffected) Then
                Return m_TransNo
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                End If
                m_TransNo = Value
                dirtyFields("TransNo") = "TransNo"
                assignmentParams("@param_TransNo") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    Public Property DCMode() As Integer
        Get
            If (Not IsAffected) Then
                Return m_DCMode
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DCMode") Then
                    Throw New ExpressionFoundException("DCMode")
                End If
                m_DCMode = Value
                dirtyFields("DCMode") = "DCMode"
                assignmentParams("@param_DCMode") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property
    ''' <summary>
    ''' POGroupId is the last of the 22 properties, and SetFieldValuesToFieldMembers also reads it
    ''' last.
    ''' </summary>
    Public Property POGroupId() As Integer
        Get
            If (Not IsAffected) Then
                Return m_POGroupId
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_POGroupId") Then
                    Throw New ExpressionFoundException("POGroupId")
                End If
                m_POGroupId = Value
                dirtyFields("POGroupId") = "POGroupId"
                assignmentParams("@param_POGroupId") = Value
            Else
                Throw New NoCurrentProcessedSupplierDCHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The transaction defaults to Nothing and is handed to the base constructor as given.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.new(Connection, Transaction)
        ' Table is assigned only after the base constructor has returned, so the base constructor
        ' runs before this value is set.
        Table = "ProcessedSupplierDCHeader"
    End Sub

    ''' <summary>
    ''' The condition, transaction and lock flag are passed on to the base class unchanged.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        ' Both constructors set the same table name, so a rename has to be made in both.
        Table = "ProcessedSupplierDCHeader"
    End Sub

    ''' <summary>
    ''' Columns are looked up by name. GetOrdinal throws if the reader's row has no column with that
    ''' name, so the query must return all 22 columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Nothing here closes the reader. On any failure the exception propagates with the reader
        ' still open, and the caller that owns the reader has to close it. A missing column
        ' surfaces as the exception GetOrdinal throws, without being translated into a message
        ' about the table.
        Try
            ' A NULL column is skipped, not cleared. The member keeps whatever it held before: 0
            ' for numbers, Date.MinValue for dates, Nothing for strings, or a value left over from
            ' an earlier load.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                ' Loading sets only the m_ member. It does not mark the field dirty or add an
                ' assignment parameter.
                m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
            End If

            ' Each column calls GetOrdinal twice, once for the NULL test and once for the value,
            ' so a missing name fails at the NULL test before any value is read.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCNumber")) Then
                m_DCNumber = Reader.GetValue(Reader.GetOrdinal("DCNumber"))
            End If

            ' A non-NULL value is converted implicitly to Date, so a column whose value cannot be
            ' converted throws InvalidCastException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCDate")) Then
                m_DCDate = Reader.GetValue(Reader.GetOrdinal("DCDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DCTime")) Then
                m_DCTime = Reader.GetValue(Reader.GetOrdinal("DCTime"))
            End If

            ' Columns load in declaration order. If one fails partway, the members already loaded
            ' keep their new values and the later ones keep what they held before. For example, a
            ' bad GrnDate leaves ID to GrnNumber updated and RefNumber onward unchanged.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) Then
                m_GrnNumber = Reader.GetValue(Reader.GetOrdinal("GrnNumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) Then
                m_GrnDate = Reader.GetValue(Reader.GetOrdinal("GrnDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("RefNumber")) Then
                m_RefNumber = Reader.GetValue(Reader.GetOrdinal("RefNumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
            End If

            ' Loading into an Integer uses VB conversion, which rounds a fractional value half to
            ' even: a stored 2.5 would load as 2 and 3.5 as 4.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalItems")) Then
                m_TotalItems = Reader.GetValue(Reader.GetOrdinal("TotalItems"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalQuantity")) Then
                ' The column value is converted implicitly to Double. A value that cannot be
                ' converted throws InvalidCastException and aborts the rest of the load.
                m_TotalQuantity = Reader.GetValue(Reader.GetOrdinal("TotalQuantity"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmt")) Then
                m_GrossAmt = Reader.GetValue(Reader.GetOrdinal("GrossAmt"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmt")) Then
                m_TaxAmt = Reader.GetValue(Reader.GetOrdinal("TaxAmt"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("NetAmt")) Then
                m_NetAmt = Reader.GetValue(Reader.GetOrdinal("NetAmt"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                ' String columns are converted implicitly from the Object GetValue returns. A NULL
                ' stays Nothing, never an empty string.
                m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                ' GetValue returns Object, which is converted implicitly to Byte. A stored value
                ' outside 0 to 255 throws OverflowException.
                m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNo")) Then
                ' TerminalNo is converted to Integer the same way as TotalItems, including VB's
                ' half-to-even rounding of fractions.
                m_TerminalNo = Reader.GetValue(Reader.GetOrdinal("TerminalNo"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeriesName")) Then
                m_InvoiceSeriesName = Reader.GetValue(Reader.GetOrdinal("InvoiceSeriesName"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeriesTransID")) Then
                ' A stored 255 loads, while 256 throws OverflowException, which also leaves
                ' TransNo, DCMode and POGroupId unread.
                m_InvoiceSeriesTransID = Reader.GetValue(Reader.GetOrdinal("InvoiceSeriesTransID"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DCMode")) Then
                m_DCMode = Reader.GetValue(Reader.GetOrdinal("DCMode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("POGroupId")) Then
                ' POGroupId is the last column read. Reaching the end of this block means every
                ' one of the 22 columns was present in the reader.
                m_POGroupId = Reader.GetValue(Reader.GetOrdinal("POGroupId"))
            End If
        Catch ex As Exception
            ' Every failure, conversion or missing column alike, is passed on to the caller
            ' unchanged in type.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Copies name/value pairs straight into the pending-change lists, keyed by column name.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' Prop is typed String, so For Each converts each key to String. A key of any other type
        ' that cannot convert throws InvalidCastException, and entries processed before it stay
        ' recorded.
        Dim Prop As String

        Try
            ' Unlike the property setters, this path never updates the m_ members, never checks
            ' IsAffected and never checks ExpressionParams. After this call the getters still
            ' return the old values. Every key must be a String, because Prop is typed String; a
            ' null PropertyTable throws NullReferenceException.
            For Each Prop In PropertyTable.Keys
                ' The value stored is the stripped name itself. Keys that differ only by spaces,
                ' such as "Net Amt" and "NetAmt", map to the same entries, so whichever the
                ' enumeration reaches last decides the parameter value.
                dirtyFields(Replace(Prop.ToString, " ", "")) = "" & Replace(Prop.ToString, " ", "") & ""
                ' The parameter name and the dirtyFields key both have spaces removed. For example,
                ' "Gross Amt" becomes dirtyFields("GrossAmt") and
                ' assignmentParams("@param_GrossAmt").
                assignmentParams("@param_" & Replace(Prop.ToString, " ", "")) = PropertyTable(Prop)
            Next
        Catch ex As Exception
            ' A failure partway through leaves the entries already written in dirtyFields and
            ' assignmentParams in place.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Fills each key already in PropertyTable with the current value of the property of the same
    ''' name. Keys are not added or removed.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' Prop is typed String, as in SetProperties, so the caller's keys must convert to String.
        Dim Prop As String

        ' tempTable serves only as a snapshot of the keys. Its copied values are never read.
        Dim tempTable As New Hashtable

        ' Me.GetType returns the runtime type, so a key can also match a public property that a
        ' derived class adds, not only these 22.
        Dim instanceType As Type = Me.GetType
        Dim propInfo As System.Reflection.PropertyInfo

        Try
            ' The keys are copied to a separate table first. Writing a value back into
            ' PropertyTable while enumerating its own Keys collection makes the enumerator throw
            ' InvalidOperationException.
            For Each Prop In PropertyTable.Keys
                ' Keys of a Hashtable are unique, so Add here cannot hit a duplicate key.
                tempTable.Add(Prop, PropertyTable(Prop))
            Next

            For Each Prop In tempTable.Keys
                ' The lookup strips spaces from the key, so "Gross Amt" reads the GrossAmt
                ' property, and the original key "Gross Amt" is what gets its value written back.
                ' The match is case-sensitive, so "grossamt" finds no property.
                propInfo = instanceType.GetProperty(Replace(Prop, " ", ""))
                ' The value comes from the getter, not the backing member, so SetProperties
                ' entries still waiting in assignmentParams are not what is returned. After
                ' SetProperties with "NetAmt" = 10, NetAmt still reads the old value.
                If Not propInfo Is Nothing Then
                    ' This goes through the public getter, so it throws
                    ' NoCurrentProcessedSupplierDCHeaderException when IsAffected is set, again
                    ' leaving the table partly filled.
                    PropertyTable(Prop) = propInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the loop, but keys handled before it have already been
                    ' overwritten in the caller's table. Hashtable order is unspecified, so which
                    ' keys got filled can vary from run to run.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(Prop, " ", "") & " in type ProcessedSupplierDCHeader", Replace(Prop, " ", ""), "ProcessedSupplierDCHeader")
                End If
            Next
        Catch ex As Exception
            ' A PropertyNotFoundException or a wrapped getter exception both leave the caller's
            ' table partly updated.
            Throw ex
        End Try
    End Sub

End Class
