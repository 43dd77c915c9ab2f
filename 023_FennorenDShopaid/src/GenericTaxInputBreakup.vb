<Serializable()> _
Public MustInherit Class GenericTaxInputBreakup
	Inherits Fennoren.GenericWrapper

#Region "Generated properties"
    ''' <summary>
    ''' Backing store for ID. Only the ID setter and SetFieldValuesToFieldMembers write it. If no
    ''' row has been loaded and nothing has been assigned, it stays 0.
    ''' </summary>
    Private m_ID As Integer
    ''' <summary>
    ''' Every property below follows this pattern, differing only in the column name and the value
    ''' type. Reads and writes both fail while IsAffected is True, so none of these values can be
    ''' used in that state.
    ''' </summary>
    Public Property [ID]() As Integer
	  Get
		' The guard runs before the field is returned, so a caller can never read a leftover value
		' while IsAffected is set.
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_ID
		End If
	  End Get
	  Set(ByVal Value As Integer)
		If Not IsAffected Then
                    ' A key already in ExpressionParams means this column is bound to an
                    ' expression, not a literal. Accepting a plain value as well would give the
                    ' column two values, so the setter refuses and names the property in
                    ' ExpressionFoundException.
                    If ExpressionParams.ContainsKey("@param_ID") Then
                        Throw New Fennoren.ExpressionFoundException("ID")
                    End If
                    ' The checks above throw before anything is changed, so a rejected assignment
                    ' leaves the field, DirtyFields and AssignmentParams exactly as they were.
                    m_ID = Value
                    ' The key and the value are both the column name, so assigning the same
                    ' property twice keeps a single entry. For example, setting ID to 5 and then
                    ' to 7 leaves DirtyFields("ID") = "ID" and AssignmentParams("@param_ID") = 7.
                    Me.DirtyFields("ID") = "ID"
                    Me.AssignmentParams("@param_ID") = Value
                Else
                    ' Writes are refused under the same IsAffected condition that blocks reads.
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
    ''' <summary>
    ''' Filled from the SeriesTransID column as an Integer. It stays 0 when that column is null and
    ''' nothing has been assigned.
    ''' </summary>
    Private m_SeriesTransID As Integer
    Public Property [SeriesTransID]() As Integer
	  Get
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_SeriesTransID
		End If
	  End Get
	  Set(ByVal Value As Integer)
		If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                        Throw New Fennoren.ExpressionFoundException("SeriesTransID")
                    End If
                    m_SeriesTransID = Value
                    Me.DirtyFields("SeriesTransID") = "SeriesTransID"
                    Me.AssignmentParams("@param_SeriesTransID") = Value
                Else
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
    ''' <summary>
    ''' String fields start as Nothing. A null database value leaves them as Nothing, not as an
    ''' empty string.
    ''' </summary>
    Private m_SeriesName As String
    Public Property [SeriesName]() As String
	  Get
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_SeriesName
		End If
	  End Get
	  Set(ByVal Value As String)
		If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_SeriesName") Then
                        Throw New Fennoren.ExpressionFoundException("SeriesName")
                    End If
                    m_SeriesName = Value
                    Me.DirtyFields("SeriesName") = "SeriesName"
                    Me.AssignmentParams("@param_SeriesName") = Value
                Else
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
    Private m_TransactionNo As Integer
    Public Property [TransactionNo]() As Integer
	  Get
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_TransactionNo
		End If
	  End Get
	  Set(ByVal Value As Integer)
		If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_TransactionNo") Then
                        Throw New Fennoren.ExpressionFoundException("TransactionNo")
                    End If
                    m_TransactionNo = Value
                    Me.DirtyFields("TransactionNo") = "TransactionNo"
                    Me.AssignmentParams("@param_TransactionNo") = Value
                Else
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
    ''' <summary>
    ''' Starts at the default Date value. A null TransactionDate column leaves it there, so that
    ''' default cannot be told apart from a missing date.
    ''' </summary>
    Private m_TransactionDate As Date
    Public Property [TransactionDate]() As Date
	  Get
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_TransactionDate
		End If
	  End Get
	  Set(ByVal Value As Date)
		If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_TransactionDate") Then
                        Throw New Fennoren.ExpressionFoundException("TransactionDate")
                    End If
                    m_TransactionDate = Value
                    Me.DirtyFields("TransactionDate") = "TransactionDate"
                    Me.AssignmentParams("@param_TransactionDate") = Value
                Else
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
    ''' <summary>
    ''' Integer column, filled and tracked the same way as ID.
    ''' </summary>
    Private m_TaxCode As Integer
    Public Property [TaxCode]() As Integer
	  Get
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_TaxCode
		End If
	  End Get
	  Set(ByVal Value As Integer)
		If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_TaxCode") Then
                        Throw New Fennoren.ExpressionFoundException("TaxCode")
                    End If
                    m_TaxCode = Value
                    Me.DirtyFields("TaxCode") = "TaxCode"
                    Me.AssignmentParams("@param_TaxCode") = Value
                Else
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
    Private m_TaxDescription As String
    Public Property [TaxDescription]() As String
	  Get
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_TaxDescription
		End If
	  End Get
	  Set(ByVal Value As String)
		If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_TaxDescription") Then
                        Throw New Fennoren.ExpressionFoundException("TaxDescription")
                    End If
                    m_TaxDescription = Value
                    Me.DirtyFields("TaxDescription") = "TaxDescription"
                    Me.AssignmentParams("@param_TaxDescription") = Value
                Else
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
    Private m_ComputedVat As Double
    Public Property [ComputedVat]() As Double
	  Get
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_ComputedVat
		End If
	  End Get
	  Set(ByVal Value As Double)
		If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_ComputedVat") Then
                        Throw New Fennoren.ExpressionFoundException("ComputedVat")
                    End If
                    m_ComputedVat = Value
                    Me.DirtyFields("ComputedVat") = "ComputedVat"
                    Me.AssignmentParams("@param_ComputedVat") = Value
                Else
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
    ''' <summary>
    ''' Stored independently of ComputedVat and ComputedNet. Nothing in this class derives one of
    ''' these values from the others.
    ''' </summary>
    Private m_ComputedGross As Double
    Public Property [ComputedGross]() As Double
	  Get
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_ComputedGross
		End If
	  End Get
	  Set(ByVal Value As Double)
		If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_ComputedGross") Then
                        Throw New Fennoren.ExpressionFoundException("ComputedGross")
                    End If
                    m_ComputedGross = Value
                    Me.DirtyFields("ComputedGross") = "ComputedGross"
                    Me.AssignmentParams("@param_ComputedGross") = Value
                Else
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
    Private m_ComputedNet As Double
    Public Property [ComputedNet]() As Double
	  Get
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_ComputedNet
		End If
	  End Get
	  Set(ByVal Value As Double)
		If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_ComputedNet") Then
                        Throw New Fennoren.ExpressionFoundException("ComputedNet")
                    End If
                    m_ComputedNet = Value
                    Me.DirtyFields("ComputedNet") = "ComputedNet"
                    Me.AssignmentParams("@param_ComputedNet") = Value
                Else
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
    ''' <summary>
    ''' Each payable amount is its own column. Setting one does not change the other two.
    ''' </summary>
    Private m_VatPayable As Double
    Public Property [VatPayable]() As Double
	  Get
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_VatPayable
		End If
	  End Get
	  Set(ByVal Value As Double)
		If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_VatPayable") Then
                        Throw New Fennoren.ExpressionFoundException("VatPayable")
                    End If
                    m_VatPayable = Value
                    Me.DirtyFields("VatPayable") = "VatPayable"
                    Me.AssignmentParams("@param_VatPayable") = Value
                Else
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
    Private m_GrossPayable As Double
    Public Property [GrossPayable]() As Double
	  Get
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_GrossPayable
		End If
	  End Get
	  Set(ByVal Value As Double)
		If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_GrossPayable") Then
                        Throw New Fennoren.ExpressionFoundException("GrossPayable")
                    End If
                    m_GrossPayable = Value
                    Me.DirtyFields("GrossPayable") = "GrossPayable"
                    Me.AssignmentParams("@param_GrossPayable") = Value
                Else
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
    Private m_NetPayable As Double
    Public Property [NetPayable]() As Double
	  Get
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_NetPayable
		End If
	  End Get
	  Set(ByVal Value As Double)
		If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_NetPayable") Then
                        Throw New Fennoren.ExpressionFoundException("NetPayable")
                    End If
                    m_NetPayable = Value
                    Me.DirtyFields("NetPayable") = "NetPayable"
                    Me.AssignmentParams("@param_NetPayable") = Value
                Else
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
    ''' <summary>
    ''' Kept separately from the Integer TransactionNo. The two values are read from different
    ''' columns and never linked here.
    ''' </summary>
    Private m_TransNo As String
    Public Property [TransNo]() As String
	  Get
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_TransNo
		End If
	  End Get
	  Set(ByVal Value As String)
		If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_TransNo") Then
                        Throw New Fennoren.ExpressionFoundException("TransNo")
                    End If
                    m_TransNo = Value
                    Me.DirtyFields("TransNo") = "TransNo"
                    Me.AssignmentParams("@param_TransNo") = Value
                Else
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
    ''' <summary>
    ''' Defaults to False. A null TransactionValidity column is therefore indistinguishable from a
    ''' stored False.
    ''' </summary>
    Private m_TransactionValidity As Boolean
    Public Property [TransactionValidity]() As Boolean
	  Get
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_TransactionValidity
		End If
	  End Get
	  Set(ByVal Value As Boolean)
		If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                        Throw New Fennoren.ExpressionFoundException("TransactionValidity")
                    End If
                    m_TransactionValidity = Value
                    Me.DirtyFields("TransactionValidity") = "TransactionValidity"
                    Me.AssignmentParams("@param_TransactionValidity") = Value
                Else
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
    Private m_CSTAmount As Double
    Public Property [CSTAmount]() As Double
	  Get
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_CSTAmount
		End If
	  End Get
	  Set(ByVal Value As Double)
		If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_CSTAmount") Then
                        Throw New Fennoren.ExpressionFoundException("CSTAmount")
                    End If
                    m_CSTAmount = Value
                    Me.DirtyFields("CSTAmount") = "CSTAmount"
                    Me.AssignmentParams("@param_CSTAmount") = Value
                Else
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
    Private m_ProductDiscount As Double
    Public Property [ProductDiscount]() As Double
	  Get
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_ProductDiscount
		End If
	  End Get
	  Set(ByVal Value As Double)
		If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_ProductDiscount") Then
                        Throw New Fennoren.ExpressionFoundException("ProductDiscount")
                    End If
                    m_ProductDiscount = Value
                    Me.DirtyFields("ProductDiscount") = "ProductDiscount"
                    Me.AssignmentParams("@param_ProductDiscount") = Value
                Else
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
    ''' <summary>
    ''' Tracked separately from ProductDiscount. Each discount has its own DirtyFields entry and
    ''' parameter.
    ''' </summary>
    Private m_OverallDiscount As Double
    Public Property [OverallDiscount]() As Double
	  Get
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_OverallDiscount
		End If
	  End Get
	  Set(ByVal Value As Double)
		If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_OverallDiscount") Then
                        Throw New Fennoren.ExpressionFoundException("OverallDiscount")
                    End If
                    m_OverallDiscount = Value
                    Me.DirtyFields("OverallDiscount") = "OverallDiscount"
                    Me.AssignmentParams("@param_OverallDiscount") = Value
                Else
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
    Private m_SupplierCode As String
    Public Property [SupplierCode]() As String
	  Get
		If IsAffected Then
		  Throw New NoCurrentTaxInputBreakupException
		Else
		  Return m_SupplierCode
		End If
	  End Get
	  Set(ByVal Value As String)
		If Not IsAffected Then
                    If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                        Throw New Fennoren.ExpressionFoundException("SupplierCode")
                    End If
                    m_SupplierCode = Value
                    Me.DirtyFields("SupplierCode") = "SupplierCode"
                    Me.AssignmentParams("@param_SupplierCode") = Value
                Else
                    Throw New NoCurrentTaxInputBreakupException()
                End If
	  End Set
	End Property
#End Region

    ''' <summary>
    ''' Gives the connection and optional transaction to the base class. Table is assigned only
    ''' after MyBase.New returns.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "TaxInputBreakup"
    End Sub
	''' <summary>
	''' Passes the condition, connection, transaction and lock flag to the base constructor
	''' unchanged. As in the other constructor, Table is assigned only after MyBase.New returns.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
	  MyBase.new(Condition, Connection, Transaction, IsLockRequired)
            MyBase.Table = "TaxInputBreakup"
    End Sub

    ''' <summary>
    ''' Copies one reader row into the backing fields, bypassing the property setters. This skips
    ''' the IsAffected check, adds no DirtyFields entries and fills no AssignmentParams. Columns are
    ''' found by name, so their order in the reader does not matter, but every column listed here
    ''' must exist in the result set. The method is Overridable, so subclasses can extend or replace
    ''' the mapping.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Conversions run in sequence. If one column fails, every field assigned before it keeps
        ' its new value.
        Try

            ' A DBNull column skips its assignment instead of resetting the field. If an instance
            ' is loaded with a second row, a null column keeps the value from the earlier row.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                Me.m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                Me.m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                Me.m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionNo")) Then
                Me.m_TransactionNo = CType(Reader.GetValue(Reader.GetOrdinal("TransactionNo")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionDate")) Then
                Me.m_TransactionDate = CType(Reader.GetValue(Reader.GetOrdinal("TransactionDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxCode")) Then
                Me.m_TaxCode = CType(Reader.GetValue(Reader.GetOrdinal("TaxCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxDescription")) Then
                Me.m_TaxDescription = CType(Reader.GetValue(Reader.GetOrdinal("TaxDescription")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ComputedVat")) Then
                Me.m_ComputedVat = CType(Reader.GetValue(Reader.GetOrdinal("ComputedVat")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ComputedGross")) Then
                Me.m_ComputedGross = CType(Reader.GetValue(Reader.GetOrdinal("ComputedGross")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ComputedNet")) Then
                Me.m_ComputedNet = CType(Reader.GetValue(Reader.GetOrdinal("ComputedNet")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VatPayable")) Then
                Me.m_VatPayable = CType(Reader.GetValue(Reader.GetOrdinal("VatPayable")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossPayable")) Then
                Me.m_GrossPayable = CType(Reader.GetValue(Reader.GetOrdinal("GrossPayable")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NetPayable")) Then
                Me.m_NetPayable = CType(Reader.GetValue(Reader.GetOrdinal("NetPayable")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                Me.m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                ' The value must convert to Boolean. A bit column, for example, arrives as a
                ' Boolean.
                Me.m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CSTAmount")) Then
                Me.m_CSTAmount = CType(Reader.GetValue(Reader.GetOrdinal("CSTAmount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscount")) Then
                Me.m_ProductDiscount = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscount")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscount")) Then
                Me.m_OverallDiscount = CType(Reader.GetValue(Reader.GetOrdinal("OverallDiscount")), Double)
            End If
            ' Last mapped column. If the copy reaches here without throwing, every field has
            ' either been updated or left alone because its column was null.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                Me.m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If

        Catch ae As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException when a named column is missing. The
            ' reader is closed before the replacement exception is raised, so the caller gets back
            ' a reader that is already closed.
            Reader.Close()
            ' The exception text is joined with the table name. For example, a missing CSTAmount
            ' column reads "The Field CSTAmount does not exist in table TaxInputBreakup" when the
            ' provider's message is just the column name.
            Throw New ApplicationException("The Field " & ae.Message & " does not exist in table " & Me.Table)

        Catch e As Exception
            ' Any other failure, such as a bad cast, also closes the reader before the exception
            ' is thrown again. Both catch paths therefore end with the reader closed.
            Reader.Close()
            Throw e

        End Try

    End Sub

End Class
