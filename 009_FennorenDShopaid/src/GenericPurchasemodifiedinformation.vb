<Serializable()> Public MustInherit Class GenericPurchasemodifiedinformation
    Inherits GenericWrapper
    ''' <summary>
    ''' Fields start at their type defaults (0, DateTime.MinValue, Nothing) and keep them when the
    ''' matching column is null, so a null Grnnumber reads back as 0.
    ''' </summary>
    Private m_Grnnumber As Integer
    Private m_Grndate As DateTime
    Private m_Grncount As Integer
    Private m_Lastmodifieddate As DateTime
    ''' <summary>
    ''' The time is kept as text, apart from Lastmodifieddate, so its format is whatever the column
    ''' holds.
    ''' </summary>
    Private m_Lastmodifiedtime As String
    Private m_User As String
    Private m_Reason As String
    Private m_InvoiceSeries As String
    ''' <summary>
    ''' Byte limits this to 0 through 255, both when it is set and when it is read from the reader.
    ''' </summary>
    Private m_SeriesTransID As Byte
    Private m_LastModifieduser As String
    ''' <summary>
    ''' Every property below follows the same pattern, so a new column needs a field, a property
    ''' like this one, and a line in SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property Grnnumber() As Integer
        Get
            ' Reads are blocked as well as writes while IsAffected is true, so callers must check
            ' it before touching any property.
            If Not (IsAffected) Then
                Return (m_Grnnumber)
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Get
        Set(ByVal value As Integer)
            If Not (IsAffected) Then
                ' The check runs before the field is changed, so a refused assignment leaves the
                ' field, DirtyFields and AssignmentParams as they were.
                If ExpressionParams.ContainsKey("@param_Grnnumber") Then Throw (New ExpressionFoundException("Grnnumber"))
                m_Grnnumber = value
                ' Keyed by column name, so setting Grnnumber to 5 and then 7 leaves a single dirty
                ' entry.
                DirtyFields("Grnnumber") = "Grnnumber"
                ' The parameter key is "@param_" plus the column name, the same key tested against
                ' ExpressionParams above; a later set overwrites it, so after 5 then 7 the
                ' parameter holds 7.
                AssignmentParams("@param_Grnnumber") = value
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Set
    End Property
    Public Property Grndate() As DateTime
        Get
            If Not (IsAffected) Then
                Return (m_Grndate)
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not (IsAffected) Then
                ' The same column name must be used in the exception, DirtyFields and the
                ' parameter key, or the base class would mismatch them.
                If ExpressionParams.ContainsKey("@param_Grndate") Then Throw (New ExpressionFoundException("Grndate"))
                m_Grndate = value
                DirtyFields("Grndate") = "Grndate"
                AssignmentParams("@param_Grndate") = value
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Set
    End Property
    Public Property Grncount() As Integer
        Get
            If Not (IsAffected) Then
                Return (m_Grncount)
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Get
        Set(ByVal value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Grncount") Then Throw (New ExpressionFoundException("Grncount"))
                m_Grncount = value
                DirtyFields("Grncount") = "Grncount"
                AssignmentParams("@param_Grncount") = value
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Set
    End Property
    Public Property Lastmodifieddate() As DateTime
        Get
            If Not (IsAffected) Then
                Return (m_Lastmodifieddate)
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Lastmodifieddate") Then Throw (New ExpressionFoundException("Lastmodifieddate"))
                m_Lastmodifieddate = value
                DirtyFields("Lastmodifieddate") = "Lastmodifieddate"
                AssignmentParams("@param_Lastmodifieddate") = value
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Set
    End Property
    Public Property Lastmodifiedtime() As String
        Get
            If Not (IsAffected) Then
                Return (m_Lastmodifiedtime)
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                ' Any string is accepted, including Nothing, which is still marked dirty and
                ' stored as the parameter value.
                If ExpressionParams.ContainsKey("@param_Lastmodifiedtime") Then Throw (New ExpressionFoundException("Lastmodifiedtime"))
                m_Lastmodifiedtime = value
                DirtyFields("Lastmodifiedtime") = "Lastmodifiedtime"
                AssignmentParams("@param_Lastmodifiedtime") = value
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Set
    End Property
    Public Property User() As String
        Get
            If Not (IsAffected) Then
                Return (m_User)
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                ' The column is named User, matching the reader lookup in
                ' SetFieldValuesToFieldMembers.
                If ExpressionParams.ContainsKey("@param_User") Then Throw (New ExpressionFoundException("User"))
                m_User = value
                DirtyFields("User") = "User"
                AssignmentParams("@param_User") = value
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Set
    End Property
    Public Property Reason() As String
        Get
            If Not (IsAffected) Then
                Return (m_Reason)
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Reason") Then Throw (New ExpressionFoundException("Reason"))
                m_Reason = value
                DirtyFields("Reason") = "Reason"
                AssignmentParams("@param_Reason") = value
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Set
    End Property
    Public Property InvoiceSeries() As String
        Get
            If Not (IsAffected) Then
                Return (m_InvoiceSeries)
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then Throw (New ExpressionFoundException("InvoiceSeries"))
                m_InvoiceSeries = value
                DirtyFields("InvoiceSeries") = "InvoiceSeries"
                AssignmentParams("@param_InvoiceSeries") = value
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Set
    End Property
    Public Property SeriesTransID() As Byte
        Get
            If Not (IsAffected) Then
                Return (m_SeriesTransID)
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Get
        Set(ByVal value As Byte)
            If Not (IsAffected) Then
                ' The value is already a Byte, so no range check is needed here; any overflow
                ' would surface where the caller converts to Byte.
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then Throw (New ExpressionFoundException("SeriesTransID"))
                m_SeriesTransID = value
                DirtyFields("SeriesTransID") = "SeriesTransID"
                AssignmentParams("@param_SeriesTransID") = value
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Set
    End Property
    Public Property LastModifieduser() As String
        Get
            If Not (IsAffected) Then
                Return (m_LastModifieduser)
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Get
        Set(ByVal value As String)
            If Not (IsAffected) Then
                ' This column differs from User; both are tracked separately in DirtyFields.
                If ExpressionParams.ContainsKey("@param_LastModifieduser") Then Throw (New ExpressionFoundException("LastModifieduser"))
                m_LastModifieduser = value
                DirtyFields("LastModifieduser") = "LastModifieduser"
                AssignmentParams("@param_LastModifieduser") = value
            Else
                Throw (New NoCurrentPurchaseModifiedInformationException)
            End If
        End Set
    End Property
    ''' <summary>
    ''' For a wrapper created with no condition; Table is set after MyBase.New, so the base
    ''' constructor runs before the table name is known to this class.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "Purchasemodifiedinformation"
    End Sub
    ''' <summary>
    ''' Passes Condition and IsLockRequired straight to the base class, which decides how the row is
    ''' selected and locked; Table is again set only afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Purchasemodifiedinformation"
    End Sub
    ''' <summary>
    ''' Overridable so a derived class can read more columns; it reads every column by name, so
    ''' column order in the query does not matter, but a missing column makes GetOrdinal fail.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' The null check and the read each look up the ordinal, and a null column skips the
            ' assignment instead of overwriting the field with a default.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Grnnumber"))) Then m_Grnnumber = CType(Reader.GetValue(Reader.GetOrdinal("Grnnumber")), Integer)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Grndate"))) Then m_Grndate = CType(Reader.GetValue(Reader.GetOrdinal("Grndate")), DateTime)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Grncount"))) Then m_Grncount = CType(Reader.GetValue(Reader.GetOrdinal("Grncount")), Integer)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Lastmodifieddate"))) Then m_Lastmodifieddate = CType(Reader.GetValue(Reader.GetOrdinal("Lastmodifieddate")), DateTime)
            ' CType to String needs the column to hold text; a value of another type is converted
            ' by Visual Basic's rules.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Lastmodifiedtime"))) Then m_Lastmodifiedtime = CType(Reader.GetValue(Reader.GetOrdinal("Lastmodifiedtime")), String)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("User"))) Then m_User = CType(Reader.GetValue(Reader.GetOrdinal("User")), String)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Reason"))) Then m_Reason = CType(Reader.GetValue(Reader.GetOrdinal("Reason")), String)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries"))) Then m_InvoiceSeries = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")), String)
            ' A stored value above 255, such as 300, makes the Byte conversion throw an overflow
            ' error.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID"))) Then m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
            If Not (Reader.IsDBNull(Reader.GetOrdinal("LastModifieduser"))) Then m_LastModifieduser = CType(Reader.GetValue(Reader.GetOrdinal("LastModifieduser")), String)
        Catch ex As Exception
            ' Any reader or conversion failure goes back to the caller unchanged in type, and
            ' fields set before the failing column keep their new values.
            Throw (ex)
        End Try
    End Sub
End Class
