''' <summary>
''' Base for the Purchasemodifiedinformation mapping. Every property checks IsAffected first. While
''' it returns True, both reading and writing any field throw
''' NoCurrentPurchaseModifiedInformationException. The loader below writes the members directly and
''' skips that check.
''' </summary>
<Serializable()> _
			Public MustInherit Class GenericPurchasemodifiedinformation
        Inherits GenericWrapper

        'Purchasemodifiedinformation table structure

        Private m_Grnnumber As Integer 'Grnnumber field value
        Private m_Grndate As Date 'Grndate field value
        Private m_Grncount As Integer 'Grncount field value
        Private m_Lastmodifieddate As Date 'Lastmodifieddate field value
        ''' <summary>
        ''' The time of the last change is kept as text, separate from Lastmodifieddate. It is
        ''' stored and passed to its parameter exactly as given, with no parsing or format check.
        ''' </summary>
        Private m_Lastmodifiedtime As String 'Lastmodifiedtime field value
        Private m_User As String 'User field value
        Private m_Reason As String 'Reason field value
        Private m_InvoiceSeries As String 'InvoiceSeries field value
        ''' <summary>
        ''' Held as a Byte, so the stored column value has to lie in 0 to 255 for the load cast to
        ''' succeed.
        ''' </summary>
        Private m_SeriesTransID As Byte
        Private m_LastModifieduser As String 'LastModifieduser field value

#Region "Public Properties"
        ''' <summary>
        ''' Every setter runs the same steps in order. It rejects the call when affected, then
        ''' rejects it when the field already has an expression parameter, then stores the value,
        ''' marks the field dirty and records the value. Because both checks come first, a rejected
        ''' set leaves the member, DirtyFields and AssignmentParams unchanged.
        ''' </summary>
        Public Property Grnnumber() As Integer 'Gets/sets Grnnumber field value
            Get 'Gets Grnnumber field value
                If (Not IsAffected()) Then
                    Return m_Grnnumber
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Get
            Set(ByVal Value As Integer) 'Sets Grnnumber field value
                If (Not IsAffected()) Then
                    ' A field bound to an expression cannot also take a literal value.
                    ' ExpressionParams and AssignmentParams use the same "@param_" key for a
                    ' field, so both must keep that naming.
                    If (ExpressionParams.ContainsKey("@param_Grnnumber")) Then Throw New Fennoren.ExpressionFoundException("Grnnumber")
                    m_Grnnumber = Value
                    ' Keyed by field name with the name as value, so setting a field twice still
                    ' lists it once. Example: setting Grnnumber to 10 and then 12 leaves one
                    ' "Grnnumber" entry and "@param_Grnnumber" holding 12.
                    DirtyFields.Item("Grnnumber") = "Grnnumber"
                    AssignmentParams.Item("@param_Grnnumber") = Value
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Date is the same type as DateTime in Visual Basic, so any time part in the value is kept
        ''' and recorded as well.
        ''' </summary>
        Public Property Grndate() As Date 'Gets/sets Grndate field value
            Get 'Gets Grndate field value
                If (Not IsAffected()) Then
                    Return m_Grndate
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Get
            Set(ByVal Value As Date) 'Sets Grndate field value
                If (Not IsAffected()) Then
                    If (ExpressionParams.ContainsKey("@param_Grndate")) Then Throw New Fennoren.ExpressionFoundException("Grndate")
                    m_Grndate = Value
                    DirtyFields.Item("Grndate") = "Grndate"
                    AssignmentParams.Item("@param_Grndate") = Value
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Set
        End Property

        Public Property Grncount() As Integer 'Gets/sets Grncount field value
            Get 'Gets Grncount field value
                If (Not IsAffected()) Then
                    Return m_Grncount
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Get
            Set(ByVal Value As Integer) 'Sets Grncount field value
                If (Not IsAffected()) Then
                    If (ExpressionParams.ContainsKey("@param_Grncount")) Then Throw New Fennoren.ExpressionFoundException("Grncount")
                    m_Grncount = Value
                    DirtyFields.Item("Grncount") = "Grncount"
                    AssignmentParams.Item("@param_Grncount") = Value
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Set
        End Property

        Public Property Lastmodifieddate() As Date 'Gets/sets Lastmodifieddate field value
            Get 'Gets Lastmodifieddate field value
                If (Not IsAffected()) Then
                    Return m_Lastmodifieddate
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Get
            Set(ByVal Value As Date) 'Sets Lastmodifieddate field value
                If (Not IsAffected()) Then
                    If (ExpressionParams.ContainsKey("@param_Lastmodifieddate")) Then Throw New Fennoren.ExpressionFoundException("Lastmodifieddate")
                    m_Lastmodifieddate = Value
                    DirtyFields.Item("Lastmodifieddate") = "Lastmodifieddate"
                    AssignmentParams.Item("@param_Lastmodifieddate") = Value
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Set
        End Property

        Public Property Lastmodifiedtime() As String 'Gets/sets Lastmodifiedtime field value
            Get 'Gets Lastmodifiedtime field value
                If (Not IsAffected()) Then
                    Return m_Lastmodifiedtime
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Get
            Set(ByVal Value As String) 'Sets Lastmodifiedtime field value
                If (Not IsAffected()) Then
                    If (ExpressionParams.ContainsKey("@param_Lastmodifiedtime")) Then Throw New Fennoren.ExpressionFoundException("Lastmodifiedtime")
                    m_Lastmodifiedtime = Value
                    DirtyFields.Item("Lastmodifiedtime") = "Lastmodifiedtime"
                    AssignmentParams.Item("@param_Lastmodifiedtime") = Value
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Set
        End Property

        Public Property User() As String 'Gets/sets User field value
            Get 'Gets User field value
                If (Not IsAffected()) Then
                    Return m_User
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Get
            Set(ByVal Value As String) 'Sets User field value
                ' Nothing is accepted like any other string. It is stored, the field is marked
                ' dirty, and Nothing is recorded as the parameter value.
                If (Not IsAffected()) Then
                    If (ExpressionParams.ContainsKey("@param_User")) Then Throw New Fennoren.ExpressionFoundException("User")
                    m_User = Value
                    DirtyFields.Item("User") = "User"
                    AssignmentParams.Item("@param_User") = Value
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Set
        End Property

        Public Property Reason() As String 'Gets/sets Reason field value
            Get 'Gets Reason field value
                If (Not IsAffected()) Then
                    Return m_Reason
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Get
            Set(ByVal Value As String) 'Sets Reason field value
                If (Not IsAffected()) Then
                    If (ExpressionParams.ContainsKey("@param_Reason")) Then Throw New Fennoren.ExpressionFoundException("Reason")
                    m_Reason = Value
                    DirtyFields.Item("Reason") = "Reason"
                    AssignmentParams.Item("@param_Reason") = Value
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Set
        End Property

        Public Property InvoiceSeries() As String 'Gets/sets InvoiceSeries field value
            Get 'Gets InvoiceSeries field value
                If (Not IsAffected()) Then
                    Return m_InvoiceSeries
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Get
            Set(ByVal Value As String) 'Sets InvoiceSeries field value
                If (Not IsAffected()) Then
                    If (ExpressionParams.ContainsKey("@param_InvoiceSeries")) Then Throw New Fennoren.ExpressionFoundException("InvoiceSeries")
                    m_InvoiceSeries = Value
                    DirtyFields.Item("InvoiceSeries") = "InvoiceSeries"
                    AssignmentParams.Item("@param_InvoiceSeries") = Value
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Set
        End Property

        Public Property SeriesTransID() As Byte
            Get 'Gets SeriesTransID field value
                If (Not IsAffected()) Then
                    Return m_SeriesTransID
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Get
            Set(ByVal Value As Byte) 'Sets SeriesTransID field value
                If (Not IsAffected()) Then
                    If (ExpressionParams.ContainsKey("@param_SeriesTransID")) Then Throw New Fennoren.ExpressionFoundException("SeriesTransID")
                    m_SeriesTransID = Value
                    DirtyFields.Item("SeriesTransID") = "SeriesTransID"
                    AssignmentParams.Item("@param_SeriesTransID") = Value
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Set
        End Property

        Public Property LastModifieduser() As String 'Gets/sets LastModifieduser field value
            Get 'Gets LastModifieduser field value
                If (Not IsAffected()) Then
                    Return m_LastModifieduser
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Get
            Set(ByVal Value As String) 'Sets LastModifieduser field value
                If (Not IsAffected()) Then
                    If (ExpressionParams.ContainsKey("@param_LastModifieduser")) Then Throw New Fennoren.ExpressionFoundException("LastModifieduser")
                    m_LastModifieduser = Value
                    DirtyFields.Item("LastModifieduser") = "LastModifieduser"
                    AssignmentParams.Item("@param_LastModifieduser") = Value
                Else : Throw New NoCurrentPurchaseModifiedInformationException()
                End If
            End Set
        End Property
#End Region
#Region "Protected Constructors"
        ''' <summary>
        ''' The table name is assigned only after the base constructor returns, so nothing run
        ''' inside the base constructor can rely on Table naming this table.
        ''' </summary>
        Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            MyBase.Table = "Purchasemodifiedinformation"
        End Sub

        ''' <summary>
        ''' Condition, Transaction and IsLockRequired go straight to the base constructor.
        ''' IsLockRequired defaults to False when left out.
        ''' </summary>
        Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            MyBase.Table = "Purchasemodifiedinformation"
        End Sub
#End Region
#Region "Protected Methods"
        ''' <summary>
        ''' Copies the current reader row into the members without going through the setters. A load
        ''' therefore marks no field dirty and adds no assignment parameter. The reader must already
        ''' be positioned on a row.
        ''' </summary>
        Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            'Assign the result set values to the field of the wrapper
            Try
                ' A DBNull column is skipped, so the member keeps what it held before. On a fresh
                ' object that is the type default; on reuse it is the earlier value. Example: a
                ' NULL Grncount on a new object reads back as 0, and a NULL User as Nothing.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Grnnumber"))) Then 'Assigns the value of field Grnnumber, is neccessary to avoid any exception
                    m_Grnnumber = CType(Reader.GetValue(Reader.GetOrdinal("Grnnumber")), Integer)
                End If

                If (Not Reader.IsDBNull(Reader.GetOrdinal("Grndate"))) Then 'Assigns the value of field Grndate, is neccessary to avoid any exception
                    m_Grndate = CType(Reader.GetValue(Reader.GetOrdinal("Grndate")), Date)
                End If

                If (Not Reader.IsDBNull(Reader.GetOrdinal("Grncount"))) Then 'Assigns the value of field Grncount, is neccessary to avoid any exception
                    m_Grncount = CType(Reader.GetValue(Reader.GetOrdinal("Grncount")), Integer)
                End If

                If (Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifieddate"))) Then 'Assigns the value of field Lastmodifieddate, is neccessary to avoid any exception
                    m_Lastmodifieddate = CType(Reader.GetValue(Reader.GetOrdinal("Lastmodifieddate")), Date)
                End If

                If (Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifiedtime"))) Then 'Assigns the value of field Lastmodifiedtime, is neccessary to avoid any exception
                    m_Lastmodifiedtime = CType(Reader.GetValue(Reader.GetOrdinal("Lastmodifiedtime")), String)
                End If

                If (Not Reader.IsDBNull(Reader.GetOrdinal("User"))) Then 'Assigns the value of field User, is neccessary to avoid any exception
                    m_User = CType(Reader.GetValue(Reader.GetOrdinal("User")), String)
                End If

                If (Not Reader.IsDBNull(Reader.GetOrdinal("Reason"))) Then 'Assigns the value of field Reason, is neccessary to avoid any exception
                    m_Reason = CType(Reader.GetValue(Reader.GetOrdinal("Reason")), String)
                End If

                If (Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries"))) Then 'Assigns the value of field InvoiceSeries, is neccessary to avoid any exception
                    m_InvoiceSeries = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")), String)
                End If

                If (Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID"))) Then 'Assigns the value of field SeriesTransID, is neccessary to avoid any exception
                    m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
                End If

                If (Not Reader.IsDBNull(Reader.GetOrdinal("LastModifieduser"))) Then 'Assigns the value of field LastModifieduser, is neccessary to avoid any exception
                    m_LastModifieduser = CType(Reader.GetValue(Reader.GetOrdinal("LastModifieduser")), String)
                End If
            Catch ex As IndexOutOfRangeException
                ' GetOrdinal throws IndexOutOfRangeException when a column is missing from the
                ' result set. That case is rethrown as an ApplicationException naming the table.
                ' This catch must stay ahead of the general one, which would otherwise take it.
                ' Members read before the failing column keep their newly loaded values.
                Reader.Close()
                Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
            Catch ex As Exception
                ' Any other failure, such as a value that cannot convert, also closes the reader
                ' before propagating. The caller cannot read further rows from it after a failed
                ' load.
                Reader.Close()
                Throw ex
            End Try
        End Sub
#End Region
    End Class
