<Serializable()> Public MustInherit Class GenericExpiryReplacementItem
    Inherits Fennoren.GenericWrapper

    Private m_ClaimNumber As String
    ''' <summary>
    ''' ClaimNumber is a String with no null or length check, so Nothing and an empty string are
    ''' both stored and queued as given.
    ''' </summary>
    Public Property ClaimNumber() As String
        Get
            ' While IsAffected is True, both get and set throw, so check IsAffected before reading
            ' a loaded record.
            If Me.IsAffected = False Then
                Return m_ClaimNumber
            Else
                ' The exception is created without arguments, so it does not say which property
                ' was touched, whereas ExpressionFoundException receives the column name.
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Get
        Set(ByVal Value As String)
            ' IsAffected is tested before ExpressionParams, so while IsAffected is True this
            ' throws NoCurrentExpiryReplacementItemException even for a column that has an
            ' expression.
            If Me.IsAffected = False Then
                ' A column whose key is already in ExpressionParams cannot also take a plain
                ' value. The throw comes before the member, DirtyFields or AssignmentParams is
                ' touched.
                If ExpressionParams.ContainsKey("@param_ClaimNumber") = True Then
                    ' The name passed is the bare column, "ClaimNumber", while the dictionary key
                    ' tested above carries the "@param_" prefix.
                    Throw New ExpressionFoundException("ClaimNumber")
                Else
                    Me.m_ClaimNumber = Value
                    ' Both collections are keyed by column name. Setting twice keeps one entry
                    ' each, and the last value wins. Setting the value already held still marks
                    ' the column dirty.
                    DirtyFields("ClaimNumber") = "ClaimNumber"
                    ' The key has the same "@param_" plus column form as the ExpressionParams
                    ' check, so the refusal above and this entry both use the name
                    ' @param_ClaimNumber.
                    AssignmentParams("@param_ClaimNumber") = Value
                End If
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date is a value type, so m_ClaimDate never holds Nothing; before any load or set it reads
    ''' back as Date.MinValue, and assigning Nothing in VB also gives Date.MinValue.
    ''' </summary>
    Private m_ClaimDate As Date
    Public Property ClaimDate() As Date
        Get
            If Me.IsAffected = False Then
                Return m_ClaimDate
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ClaimDate") = True Then
                    Throw New ExpressionFoundException("ClaimDate")
                Else
                    Me.m_ClaimDate = Value
                    DirtyFields("ClaimDate") = "ClaimDate"
                    AssignmentParams("@param_ClaimDate") = Value
                End If
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProductCode takes any Integer; the setter does no range or existence check before queuing
    ''' it.
    ''' </summary>
    Private m_ProductCode As Integer
    Public Property ProductCode() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_ProductCode
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ProductCode") = True Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    Me.m_ProductCode = Value
                    DirtyFields("ProductCode") = "ProductCode"
                    AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Qty and FreeQty are Double, so fractional and negative quantities pass the setter unchanged.
    ''' </summary>
    Private m_Qty As Double
    Public Property Qty() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Qty
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Qty") = True Then
                    Throw New ExpressionFoundException("Qty")
                Else
                    Me.m_Qty = Value
                    DirtyFields("Qty") = "Qty"
                    AssignmentParams("@param_Qty") = Value
                End If
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Set
    End Property

    Private m_FreeQty As Double
    Public Property FreeQty() As Double
        Get
            If Me.IsAffected = False Then
                Return m_FreeQty
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FreeQty") = True Then
                    Throw New ExpressionFoundException("FreeQty")
                Else
                    Me.m_FreeQty = Value
                    DirtyFields("FreeQty") = "FreeQty"
                    AssignmentParams("@param_FreeQty") = Value
                End If
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Set
    End Property

    Private m_Id As Integer
    Public Property Id() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_Id
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Id") = True Then
                    Throw New ExpressionFoundException("Id")
                Else
                    Me.m_Id = Value
                    DirtyFields("Id") = "Id"
                    AssignmentParams("@param_Id") = Value
                End If
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Here CustomerCode is a String, whereas the Extend_CCLimit wrapper holds CustomerCode as an
    ''' Integer.
    ''' </summary>
    Private m_CustomerCode As String
    Public Property CustomerCode() As String
        Get
            If Me.IsAffected = False Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Get
        Set(ByVal Value As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CustomerCode") = True Then
                    Throw New ExpressionFoundException("CustomerCode")
                Else
                    Me.m_CustomerCode = Value
                    DirtyFields("CustomerCode") = "CustomerCode"
                    AssignmentParams("@param_CustomerCode") = Value
                End If
            Else
                Throw New NoCurrentExpiryReplacementItemException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Both constructors are Protected and the class is MustInherit, so only a subclass can create
    ''' one. Transaction is Nothing when omitted.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned after the base constructor returns. Here it feeds the missing-column
        ' error text.
        Table = "ExpiryReplacementItems"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition and IsLockRequired go to the base constructor unchanged; this class reads
        ' neither. Whatever the base constructor does with Table happens before Table is assigned
        ' here.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ExpiryReplacementItems"
    End Sub

    ''' <summary>
    ''' Copies one reader row straight into the m_ members and skips the setters, so a loaded record
    ''' has nothing in DirtyFields or AssignmentParams. An override that skips MyBase leaves these
    ''' seven members unfilled.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Each column has its own Try, so a missing column is reported with this table's name, and
        ' the load stops at the first failing column; members filled before it keep their new
        ' values.
        Try
            ' A NULL column is skipped, so the member keeps what it already held. On a first load
            ' that is Nothing, 0 or Date.MinValue; on a reused object it is the previous row's
            ' value.
            If Reader.IsDBNull(Reader.GetOrdinal("ClaimNumber")) = False Then
                m_ClaimNumber = CType(Reader.GetValue(Reader.GetOrdinal("ClaimNumber")), String)
            End If
        Catch ex As IndexOutOfRangeException
            ' VB runs the first Catch whose type matches, so this IndexOutOfRangeException handler
            ' has to stay above the general one; reversed, a missing column would come back as the
            ' bare exception. On either path the reader is closed before the throw.
            Reader.Close()
            ' The exception's own Message is placed between two fixed texts, so for a missing
            ' column the result reads "The Field " + message + " does not exist in table
            ' ExpiryReplacementItems".
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            Reader.Close()
            ' Any other failure, such as an InvalidCastException when CType cannot convert a
            ' column's value, is rethrown after the reader is closed.
            Throw ex
        End Try
        Try
            If Reader.IsDBNull(Reader.GetOrdinal("ClaimDate")) = False Then
                m_ClaimDate = CType(Reader.GetValue(Reader.GetOrdinal("ClaimDate")), Date)
            End If
        Catch ex As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
        Try
            If Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) = False Then
                ' CType to Integer rounds half to even, so a stored 2.5 becomes 2 and 3.5 becomes
                ' 4. A value beyond the Integer range throws OverflowException, and the general
                ' catch closes the reader and rethrows it.
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            End If
        Catch ex As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
        Try
            If Reader.IsDBNull(Reader.GetOrdinal("Qty")) = False Then
                ' A Decimal column is converted to Double here, so values with more significant
                ' digits than a Double holds are rounded on load.
                m_Qty = CType(Reader.GetValue(Reader.GetOrdinal("Qty")), Double)
            End If
        Catch ex As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
        Try
            If Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) = False Then
                m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
            End If
        Catch ex As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
        Try
            If Reader.IsDBNull(Reader.GetOrdinal("Id")) = False Then
                m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
            End If
        Catch ex As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
        Try
            If Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) = False Then
                ' When all seven columns load, the method returns with the reader still open. It
                ' closes the reader only on a failure, so after a good load the caller still owns
                ' it.
                m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), String)
            End If
        Catch ex As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
