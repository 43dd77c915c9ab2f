<Serializable()> _
Public MustInherit Class GenericSupplierDCModifiedInformation
    Inherits GenericWrapper


#Region " Member Variables "
    ''' <summary>
    ''' Members keep type defaults (0, #1/1/0001#, Nothing) until a non-null column or a setter
    ''' fills them.
    ''' </summary>
    Private m_Dcnumber As Int32
    Private m_Dcdate As Date
    Private m_DCcount As Int32
    Private m_Lastmodifieddate As Date
    ''' <summary>
    ''' The modification time is kept as a separate string beside Lastmodifieddate, so no
    ''' time-of-day conversion happens here; the text is stored and returned exactly as given.
    ''' </summary>
    Private m_Lastmodifiedtime As String
    Private m_User As String
    Private m_Reason As String
    Private m_InvoiceSeries As String
    ''' <summary>
    ''' SeriesTransID is a Byte, limited to 0 through 255 both in the setter and when loading.
    ''' </summary>
    Private m_SeriesTransID As Byte


#End Region
#Region " Properties "

    ''' <summary>
    ''' Every property here follows this pattern: reads return the member, and writes update the
    ''' member, DirtyFields and AssignmentParams together; both throw
    ''' NoCurrentSupplierDCModifiedInformationException while IsAffected is True.
    ''' </summary>
    Public Property Dcnumber() As Int32
        Get
            If IsAffected = False Then
                Return m_Dcnumber
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                ' A parameter already bound to an expression refuses a plain value with
                ' ExpressionFoundException, leaving the member and collections as they were.
                If ExpressionParams.ContainsKey("@param_Dcnumber") Then
                    Throw New ExpressionFoundException("Dcnumber")
                Else
                    m_Dcnumber = Value
                    ' Keying DirtyFields by column name makes repeated assignments collapse to one
                    ' entry, while AssignmentParams keeps the most recent value.
                    DirtyFields("Dcnumber") = "Dcnumber"
                    AssignmentParams("@param_Dcnumber") = Value
                End If
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException
            End If
        End Set
    End Property

    Public Property Dcdate() As Date
        Get
            If IsAffected = False Then
                Return m_Dcdate
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Dcdate") Then
                    Throw New ExpressionFoundException("Dcdate")
                Else
                    m_Dcdate = Value
                    DirtyFields("Dcdate") = "Dcdate"
                    AssignmentParams("@param_Dcdate") = Value
                End If
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException
            End If
        End Set
    End Property

    Public Property DCcount() As Int32
        Get
            If IsAffected = False Then
                Return m_DCcount
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DCcount") Then
                    Throw New ExpressionFoundException("DCcount")
                Else
                    m_DCcount = Value
                    DirtyFields("DCcount") = "DCcount"
                    AssignmentParams("@param_DCcount") = Value
                End If
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException
            End If
        End Set
    End Property

    Public Property Lastmodifieddate() As Date
        Get
            If IsAffected = False Then
                Return m_Lastmodifieddate
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Lastmodifieddate") Then
                    Throw New ExpressionFoundException("Lastmodifieddate")
                Else
                    m_Lastmodifieddate = Value
                    DirtyFields("Lastmodifieddate") = "Lastmodifieddate"
                    AssignmentParams("@param_Lastmodifieddate") = Value
                End If
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException
            End If
        End Set
    End Property

    Public Property Lastmodifiedtime() As String
        Get
            If IsAffected = False Then
                Return m_Lastmodifiedtime
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Lastmodifiedtime") Then
                    Throw New ExpressionFoundException("Lastmodifiedtime")
                Else
                    m_Lastmodifiedtime = Value
                    DirtyFields("Lastmodifiedtime") = "Lastmodifiedtime"
                    AssignmentParams("@param_Lastmodifiedtime") = Value
                End If
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException
            End If
        End Set
    End Property

    Public Property User() As String
        Get
            If IsAffected = False Then
                Return m_User
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_User") Then
                    Throw New ExpressionFoundException("User")
                Else
                    m_User = Value
                    DirtyFields("User") = "User"
                    AssignmentParams("@param_User") = Value
                End If
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException
            End If
        End Set
    End Property

    Public Property Reason() As String
        Get
            If IsAffected = False Then
                Return m_Reason
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Reason") Then
                    Throw New ExpressionFoundException("Reason")
                Else
                    m_Reason = Value
                    DirtyFields("Reason") = "Reason"
                    AssignmentParams("@param_Reason") = Value
                End If
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException
            End If
        End Set
    End Property

    Public Property InvoiceSeries() As String
        Get
            If IsAffected = False Then
                Return m_InvoiceSeries
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
                    Throw New ExpressionFoundException("InvoiceSeries")
                Else
                    m_InvoiceSeries = Value
                    DirtyFields("InvoiceSeries") = "InvoiceSeries"
                    AssignmentParams("@param_InvoiceSeries") = Value
                End If
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException
            End If
        End Set
    End Property

    Public Property SeriesTransID() As Byte
        Get
            If IsAffected = False Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException
            End If
        End Get
        Set(ByVal Value As Byte)
            ' The Byte parameter type rejects out-of-range values before this code runs, so no
            ' range check is needed inside the setter.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = Value
                    DirtyFields("SeriesTransID") = "SeriesTransID"
                    AssignmentParams("@param_SeriesTransID") = Value
                End If
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException
            End If
        End Set
    End Property


#End Region
#Region " Constructor "

    'Constructor for a new Supplier Deliverychallan Modified Information
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Table is set only after the base constructor finishes; this overload carries no
        ' condition.
        MyBase.New(Connection, Transaction)
        Table = "SupplierDCModifiedInformation"
    End Sub

    'Constructor for an existing Supplier Deliverychallan Modified Information
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The condition and IsLockRequired are forwarded untouched; nothing in this class reads
        ' them afterwards.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "SupplierDCModifiedInformation"
    End Sub


#End Region
#Region " Private Functions "

    'Loads field values from the reader into member variables
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are resolved by name, so their order in the result set does not matter; a DBNull
        ' column is skipped and its member keeps whatever value it had before.
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dcnumber")) Then
                m_Dcnumber = CType(Reader.GetValue(Reader.GetOrdinal("Dcnumber")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dcdate")) Then
                m_Dcdate = CType(Reader.GetValue(Reader.GetOrdinal("Dcdate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DCcount")) Then
                m_DCcount = CType(Reader.GetValue(Reader.GetOrdinal("DCcount")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifieddate")) Then
                m_Lastmodifieddate = CType(Reader.GetValue(Reader.GetOrdinal("Lastmodifieddate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifiedtime")) Then
                ' The time column is read with a plain string conversion, with no parsing or
                ' validation.
                m_Lastmodifiedtime = CType(Reader.GetValue(Reader.GetOrdinal("Lastmodifiedtime")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("User")) Then
                m_User = CType(Reader.GetValue(Reader.GetOrdinal("User")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Reason")) Then
                m_Reason = CType(Reader.GetValue(Reader.GetOrdinal("Reason")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then
                m_InvoiceSeries = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                ' CType to Byte throws OverflowException when the stored number does not fit; a
                ' column value of 300 fails this way and reaches the general catch, which closes
                ' the reader.
                m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
            End If
        Catch IndexEx As IndexOutOfRangeException
            ' The reader is closed on either failure path before throwing, so callers must not
            ' read from it afterwards; after a successful load it is left open.
            Reader.Close()
            ' A column missing from the result set makes GetOrdinal throw
            ' IndexOutOfRangeException, which is rewrapped to name the table.
            Throw New ApplicationException("The Field " & IndexEx.Message & " does not exist in table " & Table)
        Catch Ex As Exception
            Reader.Close()
            Throw Ex
        End Try
    End Sub

#End Region
End Class
