<Serializable()> _
Public MustInherit Class GenericSupplierDCModifiedInformation
    Inherits GenericWrapper

#Region "Instance Properties For SupplierDCModifiedInformation"

    ''' <summary>
    ''' Backing value for Dcnumber; it is 0 until a non-null reader value or the setter supplies
    ''' one. The reader column, the DirtyFields key and the parameter key all spell it "Dcnumber".
    ''' </summary>
    Private m_Dcnumber As Integer
    ''' <summary>
    ''' Public property exposing the CASED version
    ''' of the column DCNumber
    ''' </summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    Public Property Dcnumber() As Integer
        Get
            ' The stored number is returned only while IsAffected is False; when it is True, the
            ' return is skipped and control reaches the throw.
            If Not IsAffected Then
                Return m_Dcnumber
            End If
            Throw New NoCurrentSupplierDCModifiedInformationException
        End Get
        Set(ByVal newvalue As Integer)

            If Not IsAffected Then
                ' Because ExpressionParams is checked first, a rejected assignment leaves
                ' m_Dcnumber and both change collections exactly as they were.
                If ExpressionParams.ContainsKey("@param_Dcnumber") Then
                    Throw New ExpressionFoundException("Dcnumber")
                Else
                    m_Dcnumber = newvalue
                    ' DirtyFields stores the column name as both key and value, so repeated sets
                    ' of Dcnumber keep one entry while AssignmentParams keeps only the latest
                    ' value.
                    DirtyFields.Item("Dcnumber") = "Dcnumber"
                    AssignmentParams.Item("@param_Dcnumber") = newvalue
                End If
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException

            End If

        End Set
    End Property
    ''' <summary>
    ''' Backing date for Dcdate; Date cannot be Nothing, so an unloaded or NULL column leaves the
    ''' type's default value.
    ''' </summary>
    Private m_Dcdate As Date
    ''' <summary>
    ''' Public property exposing the CASED version
    ''' of the column DCdate
    ''' </summary>
    ''' <value>Date</value>
    ''' <returns>Date</returns>
    Public Property Dcdate() As Date
        Get
            If Not IsAffected Then
                Return m_Dcdate
            End If
            Throw New NoCurrentSupplierDCModifiedInformationException
        End Get
        Set(ByVal newvalue As Date)

            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Dcdate") Then
                    Throw New ExpressionFoundException("Dcdate")
                Else
                    m_Dcdate = newvalue
                    DirtyFields.Item("Dcdate") = "Dcdate"
                    AssignmentParams.Item("@param_Dcdate") = newvalue
                End If
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException

            End If

        End Set
    End Property
    ''' <summary>
    ''' Backing count for DCcount, which is a field separate from Dcnumber; its keys use the
    ''' capitalised spelling "DCcount".
    ''' </summary>
    Private m_DCcount As Integer
    ''' <summary>
    ''' Public property exposing the CASED version
    ''' of the column DCcount
    ''' </summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    Public Property DCcount() As Integer
        Get
            If Not IsAffected Then
                Return m_DCcount
            End If
            Throw New NoCurrentSupplierDCModifiedInformationException
        End Get
        Set(ByVal newvalue As Integer)

            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DCcount") Then
                    Throw New ExpressionFoundException("DCcount")
                Else
                    m_DCcount = newvalue
                    DirtyFields.Item("DCcount") = "DCcount"
                    AssignmentParams.Item("@param_DCcount") = newvalue
                End If
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException

            End If

        End Set
    End Property
    ''' <summary>
    ''' Backing date for Lastmodifieddate; like the other fields, it keeps its previous value when
    ''' the reader column is NULL, so an instance loaded from several rows can carry a date over.
    ''' </summary>
    Private m_Lastmodifieddate As Date
    ''' <summary>
    ''' Public property exposing the CASED version
    ''' of the column Lastmodifieddate
    ''' </summary>
    ''' <value>Date</value>
    ''' <returns>Date</returns>
    Public Property Lastmodifieddate() As Date
        Get
            If Not IsAffected Then
                Return m_Lastmodifieddate
            End If
            Throw New NoCurrentSupplierDCModifiedInformationException
        End Get
        Set(ByVal newvalue As Date)

            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Lastmodifieddate") Then
                    Throw New ExpressionFoundException("Lastmodifieddate")
                Else
                    m_Lastmodifieddate = newvalue
                    DirtyFields.Item("Lastmodifieddate") = "Lastmodifieddate"
                    AssignmentParams.Item("@param_Lastmodifieddate") = newvalue
                End If
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException

            End If

        End Set
    End Property
    ''' <summary>
    ''' Lastmodifiedtime is held as text rather than a Date, so it is stored and returned exactly as
    ''' the column or a caller supplies it, with no parsing or validation.
    ''' </summary>
    Private m_Lastmodifiedtime As String
    ''' <summary>
    ''' Public property exposing the CASED version
    ''' of the column Lastmodifiedtime
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public Property Lastmodifiedtime() As String
        Get
            If Not IsAffected Then
                Return m_Lastmodifiedtime
            End If
            Throw New NoCurrentSupplierDCModifiedInformationException
        End Get
        Set(ByVal newvalue As String)

            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Lastmodifiedtime") Then
                    Throw New ExpressionFoundException("Lastmodifiedtime")
                Else
                    m_Lastmodifiedtime = newvalue
                    DirtyFields.Item("Lastmodifiedtime") = "Lastmodifiedtime"
                    AssignmentParams.Item("@param_Lastmodifiedtime") = newvalue
                End If
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException

            End If

        End Set
    End Property
    ''' <summary>
    ''' As with every String property here, the setter accepts Nothing and records it as the
    ''' parameter value.
    ''' </summary>
    Private m_User As String
    ''' <summary>
    ''' Public property exposing the CASED version
    ''' of the column User
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public Property User() As String
        Get
            If Not IsAffected Then
                Return m_User
            End If
            Throw New NoCurrentSupplierDCModifiedInformationException
        End Get
        Set(ByVal newvalue As String)

            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_User") Then
                    Throw New ExpressionFoundException("User")
                Else
                    m_User = newvalue
                    DirtyFields.Item("User") = "User"
                    AssignmentParams.Item("@param_User") = newvalue
                End If
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException

            End If

        End Set
    End Property
    ''' <summary>
    ''' The setter applies no length limit to Reason; any limit comes only from the column itself.
    ''' </summary>
    Private m_Reason As String
    ''' <summary>
    ''' Public property exposing the CASED version
    ''' of the column Reason
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public Property Reason() As String
        Get
            If Not IsAffected Then
                Return m_Reason
            End If
            Throw New NoCurrentSupplierDCModifiedInformationException
        End Get
        Set(ByVal newvalue As String)

            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Reason") Then
                    Throw New ExpressionFoundException("Reason")
                Else
                    m_Reason = newvalue
                    DirtyFields.Item("Reason") = "Reason"
                    AssignmentParams.Item("@param_Reason") = newvalue
                End If
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException

            End If

        End Set
    End Property
    Private m_InvoiceSeries As String
    ''' <summary>
    ''' Public property exposing the CASED version
    ''' of the column InvoiceSeries
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public Property InvoiceSeries() As String
        Get
            If Not IsAffected Then
                Return m_InvoiceSeries
            End If
            Throw New NoCurrentSupplierDCModifiedInformationException
        End Get
        Set(ByVal newvalue As String)

            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
                    Throw New ExpressionFoundException("InvoiceSeries")
                Else
                    m_InvoiceSeries = newvalue
                    DirtyFields.Item("InvoiceSeries") = "InvoiceSeries"
                    AssignmentParams.Item("@param_InvoiceSeries") = newvalue
                End If
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException

            End If

        End Set
    End Property
    ''' <summary>
    ''' Held as a Byte, so SeriesTransID covers only 0 to 255; an assignment outside that range
    ''' fails in the caller's conversion before the setter runs.
    ''' </summary>
    Private m_SeriesTransID As Byte
    ''' <summary>
    ''' Public property exposing the CASED version
    ''' of the column SeriesTransID
    ''' </summary>
    ''' <value>Byte</value>
    ''' <returns>Byte</returns>
    Public Property SeriesTransID() As Byte
        Get
            If Not IsAffected Then
                Return m_SeriesTransID
            End If
            Throw New NoCurrentSupplierDCModifiedInformationException
        End Get
        Set(ByVal newvalue As Byte)

            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = newvalue
                    DirtyFields.Item("SeriesTransID") = "SeriesTransID"
                    AssignmentParams.Item("@param_SeriesTransID") = newvalue
                End If
            Else
                Throw New NoCurrentSupplierDCModifiedInformationException

            End If

        End Set
    End Property
#End Region

    ''' <summary>
    ''' Table is assigned after MyBase.New returns, so it holds "SupplierDCModifiedInformation" only
    ''' once the base constructor has finished with Connection and Transaction.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Table = "SupplierDCModifiedInformation"

    End Sub
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired reach GenericWrapper untouched; this constructor
    ''' only adds the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                      Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "SupplierDCModifiedInformation"

    End Sub

    '//  Generic Methods For SupplierDCModifiedInformation Object

    ''' <param name="Reader">Reader</param>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        ' Reads the current row column by column into the backing fields, skipping any DBNull, so
        ' that field keeps its earlier value. Because the setters are bypassed, loading marks no
        ' column dirty and ignores IsAffected and ExpressionParams. GetOrdinal is called twice per
        ' column and throws if the result set lacks that name.
        Try
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Dcnumber"))) Then
                m_Dcnumber = CType(Reader.GetValue(Reader.GetOrdinal("Dcnumber")), Integer)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Dcdate"))) Then
                m_Dcdate = CType(Reader.GetValue(Reader.GetOrdinal("Dcdate")), Date)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DCcount"))) Then
                m_DCcount = CType(Reader.GetValue(Reader.GetOrdinal("DCcount")), Integer)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifieddate"))) Then
                m_Lastmodifieddate = CType(Reader.GetValue(Reader.GetOrdinal("Lastmodifieddate")), Date)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifiedtime"))) Then
                m_Lastmodifiedtime = CType(Reader.GetValue(Reader.GetOrdinal("Lastmodifiedtime")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("User"))) Then
                m_User = CType(Reader.GetValue(Reader.GetOrdinal("User")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Reason"))) Then
                m_Reason = CType(Reader.GetValue(Reader.GetOrdinal("Reason")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries"))) Then
                m_InvoiceSeries = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID"))) Then
                ' CType narrows the boxed number at run time, so a column value of 300 raises an
                ' OverflowException, which the catch below passes on.
                m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
            End If

        Catch ex As Exception
            ' Sends the same exception object on to the caller, with its stack trace now beginning
            ' here.
            Throw ex
        End Try

    End Sub

End Class
