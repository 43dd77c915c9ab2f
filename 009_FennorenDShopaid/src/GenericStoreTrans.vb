<Serializable()> _
Public MustInherit Class GenericStoreTrans
    INHERITS Fennoren.GenericWrapper

    ''' <summary>
    ''' Each field mirrors the column of the same name and holds whatever was last loaded or set. A
    ''' NULL column never overwrites it, so it can keep its type default: Nothing for strings, 0 for
    ''' numbers, DateTime.MinValue for dates.
    ''' </summary>
    Private m_StoreCode As String
    Private m_MonthOfStatistics As DateTime
    Private m_LastUpdatedDate As DateTime
    Private m_LastReceivedDate As DateTime
    Private m_LastTONumber As String
    Private m_LastTOGrossAmount As Double
    Private m_LastTOVATAmount As Double
    ''' <summary>
    ''' Unlike LastTONumber, this is an Integer, so the reader's cast needs a column value
    ''' convertible to Integer.
    ''' </summary>
    Private m_LastTINumber As Integer
    Private m_LastTIGrossAmount As Double
    Private m_LastTIVATAmount As Double
    Private m_TOGrossAmount As Double
    Private m_TOVATAmount As Double
    Private m_TIGrossAmount As Double
    Private m_TIVATAmount As Double

#Region "Property Definitions"

#Region "Field Properties"
    ''' <summary>
    ''' Every property in this region follows the same pattern, and changing one column's handling
    ''' means changing its getter, its setter and its reader block together.
    ''' </summary>
    Public Property StoreCode() As String
        Get
            ' Reads are refused while IsAffected is True, so a caller can't see values from a row
            ' that is no longer current.
            If Not Me.IsAffected Then
                Return m_StoreCode
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                ' A column that already has an entry in ExpressionParams can't also take a literal
                ' value, so the setter throws instead of keeping both.
                If Me.ExpressionParams.ContainsKey("@param_StoreCode") Then
                    Throw New ExpressionFoundException("StoreCode")
                Else
                    ' The field, DirtyFields and AssignmentParams are updated together, so a later
                    ' read returns the value that was just queued.
                    m_StoreCode = value
                    ' DirtyFields is keyed and valued by the column name, so setting the same
                    ' property twice leaves one entry and the last value wins in AssignmentParams.
                    Me.DirtyFields("StoreCode") = "StoreCode"
                    AssignmentParams("@param_StoreCode") = value
                End If
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime is a value type, so the setter can never store Nothing here; an unset month reads
    ''' as DateTime.MinValue.
    ''' </summary>
    Public Property MonthOfStatistics() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_MonthOfStatistics
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MonthOfStatistics") Then
                    Throw New ExpressionFoundException("MonthOfStatistics")
                Else
                    m_MonthOfStatistics = value
                    Me.DirtyFields("MonthOfStatistics") = "MonthOfStatistics"
                    AssignmentParams("@param_MonthOfStatistics") = value
                End If
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Set
    End Property

    Public Property LastUpdatedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_LastUpdatedDate
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LastUpdatedDate") Then
                    Throw New ExpressionFoundException("LastUpdatedDate")
                Else
                    m_LastUpdatedDate = value
                    Me.DirtyFields("LastUpdatedDate") = "LastUpdatedDate"
                    AssignmentParams("@param_LastUpdatedDate") = value
                End If
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Set
    End Property

    Public Property LastReceivedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_LastReceivedDate
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LastReceivedDate") Then
                    Throw New ExpressionFoundException("LastReceivedDate")
                Else
                    m_LastReceivedDate = value
                    Me.DirtyFields("LastReceivedDate") = "LastReceivedDate"
                    AssignmentParams("@param_LastReceivedDate") = value
                End If
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A string setter accepts Nothing and queues it in AssignmentParams like any other value.
    ''' </summary>
    Public Property LastTONumber() As String
        Get
            If Not Me.IsAffected Then
                Return m_LastTONumber
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LastTONumber") Then
                    Throw New ExpressionFoundException("LastTONumber")
                Else
                    m_LastTONumber = value
                    Me.DirtyFields("LastTONumber") = "LastTONumber"
                    AssignmentParams("@param_LastTONumber") = value
                End If
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Set
    End Property

    Public Property LastTOGrossAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_LastTOGrossAmount
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LastTOGrossAmount") Then
                    Throw New ExpressionFoundException("LastTOGrossAmount")
                Else
                    m_LastTOGrossAmount = value
                    Me.DirtyFields("LastTOGrossAmount") = "LastTOGrossAmount"
                    AssignmentParams("@param_LastTOGrossAmount") = value
                End If
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Set
    End Property

    Public Property LastTOVATAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_LastTOVATAmount
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LastTOVATAmount") Then
                    Throw New ExpressionFoundException("LastTOVATAmount")
                Else
                    m_LastTOVATAmount = value
                    Me.DirtyFields("LastTOVATAmount") = "LastTOVATAmount"
                    AssignmentParams("@param_LastTOVATAmount") = value
                End If
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Set
    End Property

    Public Property LastTINumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_LastTINumber
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LastTINumber") Then
                    Throw New ExpressionFoundException("LastTINumber")
                Else
                    m_LastTINumber = value
                    Me.DirtyFields("LastTINumber") = "LastTINumber"
                    AssignmentParams("@param_LastTINumber") = value
                End If
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Set
    End Property

    Public Property LastTIGrossAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_LastTIGrossAmount
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LastTIGrossAmount") Then
                    Throw New ExpressionFoundException("LastTIGrossAmount")
                Else
                    m_LastTIGrossAmount = value
                    Me.DirtyFields("LastTIGrossAmount") = "LastTIGrossAmount"
                    AssignmentParams("@param_LastTIGrossAmount") = value
                End If
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Set
    End Property

    Public Property LastTIVATAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_LastTIVATAmount
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LastTIVATAmount") Then
                    Throw New ExpressionFoundException("LastTIVATAmount")
                Else
                    m_LastTIVATAmount = value
                    Me.DirtyFields("LastTIVATAmount") = "LastTIVATAmount"
                    AssignmentParams("@param_LastTIVATAmount") = value
                End If
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Set
    End Property

    Public Property TOGrossAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TOGrossAmount
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TOGrossAmount") Then
                    Throw New ExpressionFoundException("TOGrossAmount")
                Else
                    m_TOGrossAmount = value
                    Me.DirtyFields("TOGrossAmount") = "TOGrossAmount"
                    AssignmentParams("@param_TOGrossAmount") = value
                End If
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Set
    End Property

    Public Property TOVATAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TOVATAmount
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TOVATAmount") Then
                    Throw New ExpressionFoundException("TOVATAmount")
                Else
                    m_TOVATAmount = value
                    Me.DirtyFields("TOVATAmount") = "TOVATAmount"
                    AssignmentParams("@param_TOVATAmount") = value
                End If
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Set
    End Property

    Public Property TIGrossAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TIGrossAmount
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TIGrossAmount") Then
                    Throw New ExpressionFoundException("TIGrossAmount")
                Else
                    m_TIGrossAmount = value
                    Me.DirtyFields("TIGrossAmount") = "TIGrossAmount"
                    AssignmentParams("@param_TIGrossAmount") = value
                End If
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Set
    End Property

    Public Property TIVATAmount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_TIVATAmount
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TIVATAmount") Then
                    Throw New ExpressionFoundException("TIVATAmount")
                Else
                    m_TIVATAmount = value
                    Me.DirtyFields("TIVATAmount") = "TIVATAmount"
                    AssignmentParams("@param_TIVATAmount") = value
                End If
            Else
                Throw New NoCurrentStoreTransException()
            End If
        End Set
    End Property

#End Region 'Field Properties

#End Region 'Property Definitions

#Region "Constructors"

    ''' <summary>
    ''' The table name is assigned only after MyBase.New has returned, so it is in place once
    ''' construction finishes.
    ''' </summary>
    Protected Sub New(Connection As IDbConnection _
                      , Optional Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "StoreTrans"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired are passed to the base unchanged, and this class doesn't
    ''' inspect them.
    ''' </summary>
    Protected Sub New(Condition As String _
                      , Connection As IDbConnection _
                      , Optional Transaction As IDbTransaction = Nothing _
                      , Optional IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "StoreTrans"
    End Sub

#End Region 'Constructors

#Region "Private Methods"

    ''' <summary>
    ''' Copies the reader's current row into the fields, so the reader must already be positioned on
    ''' a row. It writes the fields directly, without going through the setters, so loading adds no
    ''' DirtyFields or AssignmentParams entries and skips the IsAffected and ExpressionParams
    ''' checks.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(Reader As IDataReader)
        Try
            ' Each column is looked up by name, so every one of the fourteen columns must be in
            ' the result set; GetOrdinal throws if one is missing, and fields filled before that
            ' point keep their new values.
            If Not Reader.IsDBNull(Reader.GetOrdinal("StoreCode")) Then
                m_StoreCode = CType(Reader.GetValue(Reader.GetOrdinal("StoreCode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MonthOfStatistics")) Then
                ' CType converts the boxed column value; a value that can't become a DateTime
                ' raises InvalidCastException and stops the load partway.
                m_MonthOfStatistics = CType(Reader.GetValue(Reader.GetOrdinal("MonthOfStatistics")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastUpdatedDate")) Then
                m_LastUpdatedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastUpdatedDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceivedDate")) Then
                m_LastReceivedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastReceivedDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastTONumber")) Then
                m_LastTONumber = CType(Reader.GetValue(Reader.GetOrdinal("LastTONumber")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastTOGrossAmount")) Then
                ' CType widens numeric column types to Double. A Decimal 12.50 becomes 12.5, for
                ' example, but a non-numeric value throws.
                m_LastTOGrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("LastTOGrossAmount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastTOVATAmount")) Then
                m_LastTOVATAmount = CType(Reader.GetValue(Reader.GetOrdinal("LastTOVATAmount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastTINumber")) Then
                ' Integer conversion from a Double-typed value rounds; 7.6 would load as 8.
                m_LastTINumber = CType(Reader.GetValue(Reader.GetOrdinal("LastTINumber")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastTIGrossAmount")) Then
                m_LastTIGrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("LastTIGrossAmount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastTIVATAmount")) Then
                m_LastTIVATAmount = CType(Reader.GetValue(Reader.GetOrdinal("LastTIVATAmount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TOGrossAmount")) Then
                m_TOGrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("TOGrossAmount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TOVATAmount")) Then
                m_TOVATAmount = CType(Reader.GetValue(Reader.GetOrdinal("TOVATAmount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TIGrossAmount")) Then
                m_TIGrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("TIGrossAmount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TIVATAmount")) Then
                m_TIVATAmount = CType(Reader.GetValue(Reader.GetOrdinal("TIVATAmount")), Double)
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region 'Private Methods

#Region "Friend Methods"
    Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim sKey As String
        Try
            For Each sKey In PropertyTable.Keys
                ' Concatenating with "" stores the key's string form as the value. The DirtyFields
                ' key keeps its spaces, so it matches the entry a property setter makes only when
                ' the name has none.
                Me.DirtyFields.Item(sKey) = sKey & ""

                ' Item assignment adds or replaces, so a key given twice keeps the last value
                ' rather than throwing.
                Me.AssignmentParams.Item("@param_" & Replace(sKey.ToString, " ", "")) = PropertyTable(sKey)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills in the values of the Hashtable's existing keys by reading the properties of the same
    ''' names through reflection. Keys that name no property raise PropertyNotFoundException, and
    ''' each read goes through the getter, so IsAffected = True throws NoCurrentStoreTransException.
    ''' </summary>
    Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim xHash As New Hashtable()
        Dim sKey As String
        Dim Prop As System.Reflection.PropertyInfo

        ' The runtime type is used, so properties declared in a derived class can be read too, not
        ' only those of this class.
        Dim tp As Type = Me.GetType()

        Try
            ' The keys are copied into xHash first because assigning to PropertyTable while
            ' enumerating its own Keys would invalidate the enumerator and throw
            ' InvalidOperationException.
            For Each sKey In PropertyTable.Keys
                xHash.Add(sKey, PropertyTable(sKey))
            Next

            For Each sKey In xHash.Keys
                ' Spaces are removed before the lookup, so "Store Code" finds StoreCode.
                ' GetProperty matches case-sensitively, so "storecode" is not found.
                Prop = tp.GetProperty(Replace(sKey, " ", ""))
                If Not Prop Is Nothing Then
                    ' The original key, spaces included, is written back, so the caller finds the
                    ' value under the key it passed.
                    PropertyTable(sKey) = Prop.GetValue(Me, Nothing)
                Else
                    ' Entries already filled before an unknown key is hit stay filled, and because
                    ' Hashtable order is unspecified, which ones those are can differ between
                    ' calls.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(sKey, " ", "") & " in type StoreTrans", Replace(sKey, " ", ""), "StoreTrans")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
