<System.SerializableAttribute()> _
Public MustInherit Class GenericPOModifiedInformation
    Inherits GenericWrapper

    ''' <summary>
    ''' Each backing field is written only by its setter or by SetFieldValuesToFieldMembers. Until
    ''' one of them runs, the field holds its type's default: 0, Nothing or Date.MinValue.
    ''' </summary>
    Private m_PONumber As Integer
    Private m_POdate As Date
    Private m_POcount As Integer
    Private m_Lastmodifieddate As Date
    ''' <summary>
    ''' The time of modification is kept as a String, apart from the Date in m_Lastmodifieddate. It
    ''' is loaded with CStr and never parsed.
    ''' </summary>
    Private m_Lastmodifiedtime As String
    Private m_User As String
    Private m_Reason As String
    Private m_InvoiceSeries As String
    ''' <summary>
    ''' A Byte holds only 0 to 255, so a larger stored value makes CByte throw while loading.
    ''' </summary>
    Private m_SeriesTransID As Byte
    Private m_TransNo As String


    Public Property PONumber() As Integer
        Set(ByVal Input As Integer)
            ' Both accessors throw NoCurrentPOModifiedInformationException whenever IsAffected is
            ' True, so in that state the value can be neither read nor assigned.
            If Not (Me.IsAffected) Then
                ' The expression check runs before anything is written. When
                ' ExpressionFoundException is thrown, the field, DirtyFields and AssignmentParams
                ' all stay as they were, and a column cannot carry both a literal value and an
                ' expression.
                If ExpressionParams.ContainsKey("@param_PONumber") Then
                    Throw New ExpressionFoundException("PONumber")
                End If
                m_PONumber = Input
                ' Both collections are keyed by column, so repeated assignment adds no duplicate.
                ' Setting 5 and then 7 leaves one "PONumber" entry in DirtyFields and 7 under
                ' "@param_PONumber" in AssignmentParams.
                DirtyFields("PONumber") = "PONumber"
                AssignmentParams.Item("@param_PONumber") = Input
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_PONumber)
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Date is stored and passed to AssignmentParams as given, including its time-of-day part.
    ''' </summary>
    Public Property POdate() As Date
        Set(ByVal Input As Date)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_POdate") Then
                    Throw New ExpressionFoundException("POdate")
                End If
                m_POdate = Input
                DirtyFields("POdate") = "POdate"
                AssignmentParams.Item("@param_POdate") = Input
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_POdate)
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
    End Property

    Public Property POcount() As Integer
        Set(ByVal Input As Integer)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_POcount") Then
                    Throw New ExpressionFoundException("POcount")
                End If
                m_POcount = Input
                DirtyFields("POcount") = "POcount"
                AssignmentParams.Item("@param_POcount") = Input
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_POcount)
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
    End Property

    ''' <summary>
    ''' Lastmodifieddate is set by the caller like any other column; nothing in this class fills it
    ''' in automatically when other properties change.
    ''' </summary>
    Public Property Lastmodifieddate() As Date
        Set(ByVal Input As Date)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Lastmodifieddate") Then
                    Throw New ExpressionFoundException("Lastmodifieddate")
                End If
                m_Lastmodifieddate = Input
                DirtyFields("Lastmodifieddate") = "Lastmodifieddate"
                AssignmentParams.Item("@param_Lastmodifieddate") = Input
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_Lastmodifieddate)
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
    End Property

    Public Property Lastmodifiedtime() As String
        Set(ByVal Input As String)
            ' The setter applies no check to the string, so empty text and Nothing go through the
            ' same steps as any other value.
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Lastmodifiedtime") Then
                    Throw New ExpressionFoundException("Lastmodifiedtime")
                End If
                m_Lastmodifiedtime = Input
                DirtyFields("Lastmodifiedtime") = "Lastmodifiedtime"
                AssignmentParams.Item("@param_Lastmodifiedtime") = Input
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_Lastmodifiedtime)
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
    End Property

    Public Property User() As String
        Set(ByVal Input As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_User") Then
                    Throw New ExpressionFoundException("User")
                End If
                m_User = Input
                DirtyFields("User") = "User"
                AssignmentParams.Item("@param_User") = Input
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_User)
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
    End Property

    Public Property Reason() As String
        Set(ByVal Input As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Reason") Then
                    Throw New ExpressionFoundException("Reason")
                End If
                m_Reason = Input
                DirtyFields("Reason") = "Reason"
                AssignmentParams.Item("@param_Reason") = Input
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_Reason)
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
    End Property

    Public Property InvoiceSeries() As String
        Set(ByVal Input As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
                    Throw New ExpressionFoundException("InvoiceSeries")
                End If
                m_InvoiceSeries = Input
                DirtyFields("InvoiceSeries") = "InvoiceSeries"
                AssignmentParams.Item("@param_InvoiceSeries") = Input
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_InvoiceSeries)
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Byte parameter means a caller converting from a wider number must stay within 0 to 255.
    ''' Otherwise the VB conversion throws OverflowException before the setter body runs.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Set(ByVal Input As Byte)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                End If
                m_SeriesTransID = Input
                DirtyFields("SeriesTransID") = "SeriesTransID"
                AssignmentParams.Item("@param_SeriesTransID") = Input
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_SeriesTransID)
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
    End Property

    Public Property TransNo() As String
        Set(ByVal Input As String)
            If Not (Me.IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                End If
                m_TransNo = Input
                DirtyFields("TransNo") = "TransNo"
                AssignmentParams.Item("@param_TransNo") = Input
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
        Get
            If Not (Me.IsAffected) Then
                Return (m_TransNo)
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
    End Property


    ''' <summary>
    ''' Table is assigned only after the base constructor has returned, so during MyBase.New it does
    ''' not yet hold "POModifiedInformation".
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "POModifiedInformation"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired pass through unchanged; GenericWrapper decides
    ''' what they select or lock.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "POModifiedInformation"
    End Sub

    ''' <summary>
    ''' Copies the current row of Reader into the backing fields, one column at a time, by column
    ''' name. A column that is NULL is skipped, so its field keeps whatever it held before. Because
    ''' the setters are bypassed, neither DirtyFields nor AssignmentParams changes. Derived classes
    ''' may override this to read further columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal throws if the reader has no column of that name. The copy then stops
            ' part-way, and fields already assigned keep their new values.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PONumber"))) Then
                ' CInt rounds a fractional value to the nearest even integer on a tie, so 2.5
                ' becomes 2 and 3.5 becomes 4.
                m_PONumber = CInt(Reader.GetValue(Reader.GetOrdinal("PONumber")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("POdate"))) Then
                ' CDate takes a stored Date as it is and parses a string value, throwing if the
                ' text is not a valid date.
                m_POdate = CDate(Reader.GetValue(Reader.GetOrdinal("POdate")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("POcount"))) Then
                m_POcount = CInt(Reader.GetValue(Reader.GetOrdinal("POcount")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Lastmodifieddate"))) Then
                m_Lastmodifieddate = CDate(Reader.GetValue(Reader.GetOrdinal("Lastmodifieddate")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Lastmodifiedtime"))) Then
                m_Lastmodifiedtime = CStr(Reader.GetValue(Reader.GetOrdinal("Lastmodifiedtime")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("User"))) Then
                m_User = CStr(Reader.GetValue(Reader.GetOrdinal("User")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Reason"))) Then
                m_Reason = CStr(Reader.GetValue(Reader.GetOrdinal("Reason")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries"))) Then
                m_InvoiceSeries = CStr(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID"))) Then
                ' CByte throws OverflowException for values outside 0 to 255, for example a stored
                ' 300.
                m_SeriesTransID = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TransNo"))) Then
                m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            End If


        Catch ex As Exception
            ' Any failure is handed on to the caller; fields assigned before the failing column
            ' are not rolled back.
            Throw ex
        End Try
    End Sub

End Class
