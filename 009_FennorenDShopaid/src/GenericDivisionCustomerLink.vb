''' <summary>
''' Generated Wrapper for the dbo.DivisionCustomerLink table of DShop DB
''' </summary>
''' <remarks>
''' Do not alter the contents of this file,
''' edit the custom file which inherits from this file instead
''' </remarks>

<Serializable()> _
Public MustInherit Class GenericDivisionCustomerLink

  Inherits GenericWrapper

  Private m_CustomerCode As Int32

  Private m_DivisionCode As String

  Private m_MaxNoOfBillsAllowed As Byte

  Private m_MaxValueInSingleBill As Double

  Private m_Creditlimit As Double

  Private m_Creditdays As Int32

  Private m_Discountpercent As Double

  Private m_AllowBilling As Boolean

  Private m_SalesRepCode As Int32

  ''' <summary>
  ''' Property accessor for CustomerCode of DivisionCustomerLink
  ''' </summary>
  Public Property CustomerCode() As Int32
    Get
      ' Reads are allowed only while IsAffected is False. Otherwise every getter in this class
      ' throws NoCurrentDivisionCustomerLinkException instead of returning the field.
      If Not IsAffected Then Return m_CustomerCode
      Throw New NoCurrentDivisionCustomerLinkException
    End Get
    Set(ByVal Value As Int32)
      If Not IsAffected Then

        ' A column can carry an expression or a plain value, not both. The check runs before
        ' anything is written, so a rejected assignment leaves the field, DirtyFields and
        ' AssignmentParams unchanged.
        If ExpressionParams.ContainsKey("@param_CustomerCode") Then
          Throw New ExpressionFoundException("CustomerCode")
        End If

        m_CustomerCode = Value
        ' Keyed by column name, so setting the same property twice keeps one DirtyFields entry and
        ' only the last value in AssignmentParams.
        DirtyFields("CustomerCode") = "CustomerCode"
        ' "@param_CustomerCode" is the same key tested against ExpressionParams above. Both
        ' strings must stay identical for that check to catch a clash.
        AssignmentParams("@param_CustomerCode") = Value
      Else
        Throw New NoCurrentDivisionCustomerLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for DivisionCode of DivisionCustomerLink
  ''' </summary>
  Public Property DivisionCode() As String
    Get
      If Not IsAffected Then Return m_DivisionCode
      Throw New NoCurrentDivisionCustomerLinkException
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_DivisionCode") Then
          Throw New ExpressionFoundException("DivisionCode")
        End If

        m_DivisionCode = Value
        DirtyFields("DivisionCode") = "DivisionCode"
        AssignmentParams("@param_DivisionCode") = Value
      Else
        Throw New NoCurrentDivisionCustomerLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for MaxNoOfBillsAllowed of DivisionCustomerLink
  ''' </summary>
  Public Property MaxNoOfBillsAllowed() As Byte
    Get
      If Not IsAffected Then Return m_MaxNoOfBillsAllowed
      Throw New NoCurrentDivisionCustomerLinkException
    End Get
    Set(ByVal Value As Byte)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_MaxNoOfBillsAllowed") Then
          Throw New ExpressionFoundException("MaxNoOfBillsAllowed")
        End If

        m_MaxNoOfBillsAllowed = Value
        DirtyFields("MaxNoOfBillsAllowed") = "MaxNoOfBillsAllowed"
        AssignmentParams("@param_MaxNoOfBillsAllowed") = Value
      Else
        Throw New NoCurrentDivisionCustomerLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for MaxValueInSingleBill of DivisionCustomerLink
  ''' </summary>
  Public Property MaxValueInSingleBill() As Double
    Get
      If Not IsAffected Then Return m_MaxValueInSingleBill
      Throw New NoCurrentDivisionCustomerLinkException
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_MaxValueInSingleBill") Then
          Throw New ExpressionFoundException("MaxValueInSingleBill")
        End If

        m_MaxValueInSingleBill = Value
        DirtyFields("MaxValueInSingleBill") = "MaxValueInSingleBill"
        AssignmentParams("@param_MaxValueInSingleBill") = Value
      Else
        Throw New NoCurrentDivisionCustomerLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for Creditlimit of DivisionCustomerLink
  ''' </summary>
  Public Property Creditlimit() As Double
    Get
      If Not IsAffected Then Return m_Creditlimit
      Throw New NoCurrentDivisionCustomerLinkException
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_Creditlimit") Then
          Throw New ExpressionFoundException("Creditlimit")
        End If

        m_Creditlimit = Value
        DirtyFields("Creditlimit") = "Creditlimit"
        AssignmentParams("@param_Creditlimit") = Value
      Else
        Throw New NoCurrentDivisionCustomerLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for Creditdays of DivisionCustomerLink
  ''' </summary>
  Public Property Creditdays() As Int32
    Get
      If Not IsAffected Then Return m_Creditdays
      Throw New NoCurrentDivisionCustomerLinkException
    End Get
    Set(ByVal Value As Int32)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_Creditdays") Then
          Throw New ExpressionFoundException("Creditdays")
        End If

        m_Creditdays = Value
        DirtyFields("Creditdays") = "Creditdays"
        AssignmentParams("@param_Creditdays") = Value
      Else
        Throw New NoCurrentDivisionCustomerLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for Discountpercent of DivisionCustomerLink
  ''' </summary>
  Public Property Discountpercent() As Double
    Get
      If Not IsAffected Then Return m_Discountpercent
      Throw New NoCurrentDivisionCustomerLinkException
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_Discountpercent") Then
          Throw New ExpressionFoundException("Discountpercent")
        End If

        m_Discountpercent = Value
        DirtyFields("Discountpercent") = "Discountpercent"
        AssignmentParams("@param_Discountpercent") = Value
      Else
        Throw New NoCurrentDivisionCustomerLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for AllowBilling of DivisionCustomerLink
  ''' </summary>
  Public Property AllowBilling() As Boolean
    Get
      If Not IsAffected Then Return m_AllowBilling
      Throw New NoCurrentDivisionCustomerLinkException
    End Get
    Set(ByVal Value As Boolean)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_AllowBilling") Then
          Throw New ExpressionFoundException("AllowBilling")
        End If

        m_AllowBilling = Value
        DirtyFields("AllowBilling") = "AllowBilling"
        AssignmentParams("@param_AllowBilling") = Value
      Else
        Throw New NoCurrentDivisionCustomerLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for SalesRepCode of DivisionCustomerLink
  ''' </summary>
  Public Property SalesRepCode() As Int32
    Get
      If Not IsAffected Then Return m_SalesRepCode
      Throw New NoCurrentDivisionCustomerLinkException
    End Get
    Set(ByVal Value As Int32)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_SalesRepCode") Then
          Throw New ExpressionFoundException("SalesRepCode")
        End If

        m_SalesRepCode = Value
        DirtyFields("SalesRepCode") = "SalesRepCode"
        AssignmentParams("@param_SalesRepCode") = Value
      Else
        Throw New NoCurrentDivisionCustomerLinkException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Constructor that creates a new DivisionCustomerLink object, to be inserted into the table
  ''' </summary>
  ''' <param name="Connection">Connection to the database to which this table belongs</param>
  ''' <param name="Transaction">Transaction to which this object will be bound.
  ''' This is an optional argument, and can be passed as Nothing in VB.NET or NULL in 
  ''' C++/C#, if a transaction is not desired</param>
  Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
    ' Table is assigned only after the base constructor returns, so whatever the base constructor
    ' does runs before Table names this table.
    MyBase.New(Connection, Transaction)
    Table = "DivisionCustomerLink"


  End Sub

  ''' <summary>
  ''' Constructor that creates an existing DivisionCustomerLink object,
  ''' </summary>
  ''' <param name="Condition">Condition that specifies a single DivisionCustomerLink object</param>
  ''' <param name="Connection">Connection to the database to which this table belongs</param>
  ''' <param name="Transaction">Transaction to which this object will be bound.
  ''' This is an optional argument, and can be passed as Nothing in VB.NET or NULL in 
  ''' C++/C#, if a transaction is not desired</param>
  ''' <param name="IsLockRequired">Used to specify that the database record this object represents should be locked. 
  ''' Should be used when the record is expected to be updated. This is an optional argument, if not passed, it will
  ''' default to false</param>
  Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    ' As in the other constructor, the base constructor runs before Table is set to
    ' "DivisionCustomerLink".
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Table = "DivisionCustomerLink"


  End Sub

  ''' <summary>
  ''' Copies one reader row into the fields without touching DirtyFields or AssignmentParams, so
  ''' loaded values are not counted as pending changes. Every column named here must be in the
  ''' reader, since GetOrdinal throws IndexOutOfRangeException for a missing name.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
    Try

      ' A DBNull column is skipped, and the field keeps what it held before. On a fresh object
      ' that is 0, False or Nothing. On an object read earlier it is the earlier row's value.
      If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Int32)
      If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
      ' CType converts the boxed value at run time. A number outside 0 to 255 throws
      ' OverflowException rather than being truncated.
      If Not Reader.IsDBNull(Reader.GetOrdinal("MaxNoOfBillsAllowed")) Then m_MaxNoOfBillsAllowed = CType(Reader.GetValue(Reader.GetOrdinal("MaxNoOfBillsAllowed")), Byte)
      If Not Reader.IsDBNull(Reader.GetOrdinal("MaxValueInSingleBill")) Then m_MaxValueInSingleBill = CType(Reader.GetValue(Reader.GetOrdinal("MaxValueInSingleBill")), Double)
      If Not Reader.IsDBNull(Reader.GetOrdinal("Creditlimit")) Then m_Creditlimit = CType(Reader.GetValue(Reader.GetOrdinal("Creditlimit")), Double)
      If Not Reader.IsDBNull(Reader.GetOrdinal("Creditdays")) Then m_Creditdays = CType(Reader.GetValue(Reader.GetOrdinal("Creditdays")), Int32)
      If Not Reader.IsDBNull(Reader.GetOrdinal("Discountpercent")) Then m_Discountpercent = CType(Reader.GetValue(Reader.GetOrdinal("Discountpercent")), Double)
      If Not Reader.IsDBNull(Reader.GetOrdinal("AllowBilling")) Then m_AllowBilling = CType(Reader.GetValue(Reader.GetOrdinal("AllowBilling")), Boolean)
      If Not Reader.IsDBNull(Reader.GetOrdinal("SalesRepCode")) Then m_SalesRepCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesRepCode")), Int32)

    Catch ex As Exception

      ' A failure on one column leaves the columns before it already overwritten, so the object
      ' may hold a mix of old and new values when this throws.
      Throw ex

    End Try
  End Sub

End Class
