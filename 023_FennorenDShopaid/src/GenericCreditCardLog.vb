Imports System.Reflection

Imports Fennoren
Imports Fennoren.ShopAidExceptions


''' <exclude/>
<Serializable()> _
Public MustInherit Class GenericCreditCardLog
  Inherits Fennoren.GenericWrapper

#Region " Field Members "

  ''' <summary>
  ''' Each field holds the value last loaded from a row by SetFieldValuesToFieldMembers or last
  ''' assigned through its property setter; SetProperties records changes without touching these
  ''' fields, so a getter can return an older value than the one queued for the database.
  ''' </summary>
  Private m_ID As Integer

  Private m_LogDate As DateTime

  Private m_XMLData As String

  Private m_ProviderName As String

  Private m_ResponseData As String

  Private m_StoreCode As Integer

  Private m_CustomerCode As Integer

  Private m_IsBillRaised As Boolean

  Private m_BillDate As DateTime

  Private m_BillTime As DateTime

  Private m_BillSeries As String

  Private m_BillNumber As Integer

  Private m_TerminalNumber As Integer

  Private m_PaymentAmount As Double

  Private m_CardType As String

  Private m_CardBankName As String

#End Region


#Region " Public Properties "

  ''' <summary>
  ''' Every property below follows the same pattern: reads and writes are allowed only while
  ''' IsAffected is False, and a write both updates the field and queues the new value under the
  ''' column's name for the base wrapper.
  ''' </summary>
  Public Property ID() As Integer
    Get
      ' When IsAffected is True the getter throws NoCurrentCreditCardLogException instead of
      ' returning the field, so callers cannot read a stale value from the object.
      If Me.IsAffected = False Then
        Return m_ID
      Else
        Throw New NoCurrentCreditCardLogException
      End If
    End Get
    Set(ByVal Value As Integer)

      If Me.IsAffected = False Then
        ' A column that already has an entry under the same "@param_" key in ExpressionParams
        ' cannot also take a plain value; the setter throws ExpressionFoundException before
        ' changing anything, so the field stays as it was.
        If Me.ExpressionParams.ContainsKey("@param_ID") Then Throw New Fennoren.ExpressionFoundException("ID")
        m_ID = Value
        ' DirtyFields uses the column name as both key and value, so setting ID twice overwrites
        ' one entry rather than adding a second.
        DirtyFields("ID") = "ID"
        ' The "@param_" prefix plus the column name is the key convention shared with the
        ' ExpressionParams check above and with SetProperties; keep them identical when renaming a
        ' column.
        AssignmentParams("@param_ID") = Value
      Else
        Throw New NoCurrentCreditCardLogException
      End If

    End Set
  End Property

  Public Property LogDate() As DateTime
    Get
      If Me.IsAffected = False Then
        Return m_LogDate
      Else
        Throw New NoCurrentCreditCardLogException
      End If
    End Get
    Set(ByVal Value As DateTime)

      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_LogDate") Then Throw New Fennoren.ExpressionFoundException("LogDate")
        m_LogDate = Value
        DirtyFields("LogDate") = "LogDate"
        AssignmentParams("@param_LogDate") = Value
      Else
        Throw New NoCurrentCreditCardLogException
      End If

    End Set
  End Property

  ''' <summary>
  ''' XMLData and ResponseData are stored exactly as given; the setter does no parsing or length
  ''' checks, and Nothing is accepted.
  ''' </summary>
  Public Property XMLData() As String
    Get
      If Me.IsAffected = False Then
        Return m_XMLData
      Else
        Throw New NoCurrentCreditCardLogException
      End If
    End Get
    Set(ByVal Value As String)

      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_XMLData") Then Throw New Fennoren.ExpressionFoundException("XMLData")
        m_XMLData = Value
        DirtyFields("XMLData") = "XMLData"
        AssignmentParams("@param_XMLData") = Value
      Else
        Throw New NoCurrentCreditCardLogException
      End If

    End Set
  End Property

  Public Property ProviderName() As String
    Get
      If Me.IsAffected = False Then
        Return m_ProviderName
      Else
        Throw New NoCurrentCreditCardLogException
      End If
    End Get
    Set(ByVal Value As String)

      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_ProviderName") Then Throw New Fennoren.ExpressionFoundException("ProviderName")
        m_ProviderName = Value
        DirtyFields("ProviderName") = "ProviderName"
        AssignmentParams("@param_ProviderName") = Value
      Else
        Throw New NoCurrentCreditCardLogException
      End If

    End Set
  End Property

  Public Property ResponseData() As String
    Get
      If Me.IsAffected = False Then
        Return m_ResponseData
      Else
        Throw New NoCurrentCreditCardLogException
      End If
    End Get
    Set(ByVal Value As String)

      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_ResponseData") Then Throw New Fennoren.ExpressionFoundException("ResponseData")
        m_ResponseData = Value
        DirtyFields("ResponseData") = "ResponseData"
        AssignmentParams("@param_ResponseData") = Value
      Else
        Throw New NoCurrentCreditCardLogException
      End If

    End Set
  End Property

  Public Property StoreCode() As Integer
    Get
      If Me.IsAffected = False Then
        Return m_StoreCode
      Else
        Throw New NoCurrentCreditCardLogException
      End If
    End Get
    Set(ByVal Value As Integer)

      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_StoreCode") Then Throw New Fennoren.ExpressionFoundException("StoreCode")
        m_StoreCode = Value
        DirtyFields("StoreCode") = "StoreCode"
        AssignmentParams("@param_StoreCode") = Value
      Else
        Throw New NoCurrentCreditCardLogException
      End If

    End Set
  End Property

  Public Property CustomerCode() As Integer
    Get
      If Me.IsAffected = False Then
        Return m_CustomerCode
      Else
        Throw New NoCurrentCreditCardLogException
      End If
    End Get
    Set(ByVal Value As Integer)

      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_CustomerCode") Then Throw New Fennoren.ExpressionFoundException("CustomerCode")
        m_CustomerCode = Value
        DirtyFields("CustomerCode") = "CustomerCode"
        AssignmentParams("@param_CustomerCode") = Value
      Else
        Throw New NoCurrentCreditCardLogException
      End If

    End Set
  End Property

  ''' <summary>
  ''' IsBillRaised has no link to BillDate, BillTime, BillSeries or BillNumber in this class;
  ''' setting one does not set or clear the others.
  ''' </summary>
  Public Property IsBillRaised() As Boolean
    Get
      If Me.IsAffected = False Then
        Return m_IsBillRaised
      Else
        Throw New NoCurrentCreditCardLogException
      End If
    End Get
    Set(ByVal Value As Boolean)

      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_IsBillRaised") Then Throw New Fennoren.ExpressionFoundException("IsBillRaised")
        m_IsBillRaised = Value
        DirtyFields("IsBillRaised") = "IsBillRaised"
        AssignmentParams("@param_IsBillRaised") = Value
      Else
        Throw New NoCurrentCreditCardLogException
      End If

    End Set
  End Property

  Public Property BillDate() As DateTime
    Get
      If Me.IsAffected = False Then
        Return m_BillDate
      Else
        Throw New NoCurrentCreditCardLogException
      End If
    End Get
    Set(ByVal Value As DateTime)

      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_BillDate") Then Throw New Fennoren.ExpressionFoundException("BillDate")
        m_BillDate = Value
        DirtyFields("BillDate") = "BillDate"
        AssignmentParams("@param_BillDate") = Value
      Else
        Throw New NoCurrentCreditCardLogException
      End If

    End Set
  End Property

  ''' <summary>
  ''' BillTime is a full DateTime kept apart from BillDate; neither setter trims or combines date
  ''' and time parts, so each keeps whatever the caller passes.
  ''' </summary>
  Public Property BillTime() As DateTime
    Get
      If Me.IsAffected = False Then
        Return m_BillTime
      Else
        Throw New NoCurrentCreditCardLogException
      End If
    End Get
    Set(ByVal Value As DateTime)

      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_BillTime") Then Throw New Fennoren.ExpressionFoundException("BillTime")
        m_BillTime = Value
        DirtyFields("BillTime") = "BillTime"
        AssignmentParams("@param_BillTime") = Value
      Else
        Throw New NoCurrentCreditCardLogException
      End If

    End Set
  End Property

  Public Property BillSeries() As String
    Get
      If Me.IsAffected = False Then
        Return m_BillSeries
      Else
        Throw New NoCurrentCreditCardLogException
      End If
    End Get
    Set(ByVal Value As String)

      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_BillSeries") Then Throw New Fennoren.ExpressionFoundException("BillSeries")
        m_BillSeries = Value
        DirtyFields("BillSeries") = "BillSeries"
        AssignmentParams("@param_BillSeries") = Value
      Else
        Throw New NoCurrentCreditCardLogException
      End If

    End Set
  End Property

  Public Property BillNumber() As Integer
    Get
      If Me.IsAffected = False Then
        Return m_BillNumber
      Else
        Throw New NoCurrentCreditCardLogException
      End If
    End Get
    Set(ByVal Value As Integer)

      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_BillNumber") Then Throw New Fennoren.ExpressionFoundException("BillNumber")
        m_BillNumber = Value
        DirtyFields("BillNumber") = "BillNumber"
        AssignmentParams("@param_BillNumber") = Value
      Else
        Throw New NoCurrentCreditCardLogException
      End If

    End Set
  End Property

  Public Property TerminalNumber() As Integer
    Get
      If Me.IsAffected = False Then
        Return m_TerminalNumber
      Else
        Throw New NoCurrentCreditCardLogException
      End If
    End Get
    Set(ByVal Value As Integer)

      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_TerminalNumber") Then Throw New Fennoren.ExpressionFoundException("TerminalNumber")
        m_TerminalNumber = Value
        DirtyFields("TerminalNumber") = "TerminalNumber"
        AssignmentParams("@param_TerminalNumber") = Value
      Else
        Throw New NoCurrentCreditCardLogException
      End If

    End Set
  End Property

  ''' <summary>
  ''' PaymentAmount is a Double taken as given, with no rounding or range check; zero and negative
  ''' amounts are stored and queued unchanged.
  ''' </summary>
  Public Property PaymentAmount() As Double
    Get
      If Me.IsAffected = False Then
        Return m_PaymentAmount
      Else
        Throw New NoCurrentCreditCardLogException
      End If
    End Get
    Set(ByVal Value As Double)

      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_PaymentAmount") Then Throw New Fennoren.ExpressionFoundException("PaymentAmount")
        m_PaymentAmount = Value
        DirtyFields("PaymentAmount") = "PaymentAmount"
        AssignmentParams("@param_PaymentAmount") = Value
      Else
        Throw New NoCurrentCreditCardLogException
      End If

    End Set
  End Property

  Public Property CardType() As String
    Get
      If Me.IsAffected = False Then
        Return m_CardType
      Else
        Throw New NoCurrentCreditCardLogException
      End If
    End Get
    Set(ByVal Value As String)

      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_CardType") Then Throw New Fennoren.ExpressionFoundException("CardType")
        m_CardType = Value
        DirtyFields("CardType") = "CardType"
        AssignmentParams("@param_CardType") = Value
      Else
        Throw New NoCurrentCreditCardLogException
      End If

    End Set
  End Property

  ''' <summary>
  ''' Same guard, expression check and dirty tracking as the other properties; CardBankName is the
  ''' last column handled by both the setters and SetFieldValuesToFieldMembers.
  ''' </summary>
  Public Property CardBankName() As String
    Get
      If Me.IsAffected = False Then
        Return m_CardBankName
      Else
        Throw New NoCurrentCreditCardLogException
      End If
    End Get
    Set(ByVal Value As String)

      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_CardBankName") Then Throw New Fennoren.ExpressionFoundException("CardBankName")
        m_CardBankName = Value
        DirtyFields("CardBankName") = "CardBankName"
        AssignmentParams("@param_CardBankName") = Value
      Else
        Throw New NoCurrentCreditCardLogException
      End If

    End Set
  End Property

#End Region


#Region " Constructors "

  ''' <summary>
  ''' Builds a wrapper with no condition; the table name is assigned only after the base constructor
  ''' returns.
  ''' </summary>
  Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

    MyBase.New(Connection, Transaction)
    ' "CreditCardLog" is the same table name hard-coded in DeleteAll and in the
    ' PropertyNotFoundException text.
    Me.Table = "CreditCardLog"

  End Sub


  ''' <summary>
  ''' Passes the condition, transaction and lock flag straight to the base constructor, then sets
  ''' the table name exactly as the other constructor does.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Me.Table = "CreditCardLog"

  End Sub

#End Region


  ''' <summary>
  ''' Copies one reader row into the field members directly, bypassing the setters, so nothing is
  ''' added to DirtyFields or AssignmentParams and the IsAffected and expression checks are not
  ''' applied.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

    Try

      ' Each column is found by name through GetOrdinal, so column order in the query does not
      ' matter, but every one of the sixteen names must be present in the result set or the lookup
      ' throws.
      If Reader.IsDBNull(Reader.GetOrdinal("ID")) = False Then
        ' A NULL column is skipped and its field keeps its previous value; on a new object a NULL
        ' ID stays 0 and a NULL XMLData stays Nothing.
        Me.m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
      End If

      If Reader.IsDBNull(Reader.GetOrdinal("LogDate")) = False Then
        Me.m_LogDate = Reader.GetValue(Reader.GetOrdinal("LogDate"))
      End If

      If Reader.IsDBNull(Reader.GetOrdinal("XMLData")) = False Then
        Me.m_XMLData = Reader.GetValue(Reader.GetOrdinal("XMLData"))
      End If

      If Reader.IsDBNull(Reader.GetOrdinal("ProviderName")) = False Then
        Me.m_ProviderName = Reader.GetValue(Reader.GetOrdinal("ProviderName"))
      End If

      If Reader.IsDBNull(Reader.GetOrdinal("ResponseData")) = False Then
        Me.m_ResponseData = Reader.GetValue(Reader.GetOrdinal("ResponseData"))
      End If

      If Reader.IsDBNull(Reader.GetOrdinal("StoreCode")) = False Then
        Me.m_StoreCode = Reader.GetValue(Reader.GetOrdinal("StoreCode"))
      End If

      If Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) = False Then
        Me.m_CustomerCode = Reader.GetValue(Reader.GetOrdinal("CustomerCode"))
      End If

      If Reader.IsDBNull(Reader.GetOrdinal("IsBillRaised")) = False Then
        ' GetValue returns Object and the assignment relies on implicit conversion, so a value
        ' that cannot convert to the field's type raises an exception here and leaves the fields
        ' after it unset.
        Me.m_IsBillRaised = Reader.GetValue(Reader.GetOrdinal("IsBillRaised"))
      End If

      If Reader.IsDBNull(Reader.GetOrdinal("BillDate")) = False Then
        Me.m_BillDate = Reader.GetValue(Reader.GetOrdinal("BillDate"))
      End If

      If Reader.IsDBNull(Reader.GetOrdinal("BillTime")) = False Then
        Me.m_BillTime = Reader.GetValue(Reader.GetOrdinal("BillTime"))
      End If

      If Reader.IsDBNull(Reader.GetOrdinal("BillSeries")) = False Then
        Me.m_BillSeries = Reader.GetValue(Reader.GetOrdinal("BillSeries"))
      End If

      If Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) = False Then
        Me.m_BillNumber = Reader.GetValue(Reader.GetOrdinal("BillNumber"))
      End If

      If Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) = False Then
        Me.m_TerminalNumber = Reader.GetValue(Reader.GetOrdinal("TerminalNumber"))
      End If

      If Reader.IsDBNull(Reader.GetOrdinal("PaymentAmount")) = False Then
        Me.m_PaymentAmount = Reader.GetValue(Reader.GetOrdinal("PaymentAmount"))
      End If

      If Reader.IsDBNull(Reader.GetOrdinal("CardType")) = False Then
        Me.m_CardType = Reader.GetValue(Reader.GetOrdinal("CardType"))
      End If

      If Reader.IsDBNull(Reader.GetOrdinal("CardBankName")) = False Then
        Me.m_CardBankName = Reader.GetValue(Reader.GetOrdinal("CardBankName"))
      End If


    Catch ex As Exception

      Throw ex

    End Try

  End Sub


  ''' <summary>
  ''' Queues updates by column name without going through the typed setters: no IsAffected or
  ''' ExpressionParams check, no type check, and names that match no property are accepted.
  ''' </summary>
  Public Sub SetProperties(ByVal PropertyTable As Hashtable)

    Dim PropertyName As String

    Try

      ' Keys are read as strings, so a key of another type makes the loop throw.
      For Each PropertyName In PropertyTable.Keys

        ' Spaces are removed from the key, so "Bill Number" becomes DirtyFields("BillNumber") =
        ' "BillNumber", matching what the BillNumber setter records.
        Me.DirtyFields(Replace(PropertyName.ToString, " ", "")) = "" & Replace(PropertyName.ToString, " ", "") & ""
        ' The value goes under "@param_BillNumber" for that example, but m_BillNumber is left
        ' unchanged, so reading BillNumber afterwards still returns the old field value.
        Me.AssignmentParams("@param_" + Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)

      Next

    Catch ex As Exception

      Throw ex

    End Try

  End Sub


  ''' <summary>
  ''' Fills the caller's table in place: each key names a property, spaces allowed, and its value is
  ''' replaced by that property's current value.
  ''' </summary>
  Public Sub GetProperties(ByRef PropertyTable As Hashtable)

    ' The keys are copied into Props first because PropertyTable is written to inside the second
    ' loop, and changing a Hashtable while enumerating its own Keys throws
    ' InvalidOperationException.
    Dim Props As Hashtable = New Hashtable

    Try

      Dim Type As System.Type = Me.GetType()
      Dim PropertyName As String
      Dim AProperty As PropertyInfo

      For Each PropertyName In PropertyTable.Keys
        Props.Add(PropertyName, PropertyTable(PropertyName))
      Next

      For Each PropertyName In Props.Keys

        ' The lookup uses the runtime type and the key with spaces removed, and is case-sensitive,
        ' so "payment amount" finds nothing while "Payment Amount" finds PaymentAmount.
        AProperty = Type.GetProperty(Replace(PropertyName, " ", ""))

        If AProperty Is Nothing = False Then
          ' The value is read through the public getter, so a wrapper whose IsAffected is True
          ' throws NoCurrentCreditCardLogException here; the result is stored under the original
          ' key, for example "Payment Amount".
          PropertyTable(PropertyName) = AProperty.GetValue(Me, Nothing)
        Else
          ' An unknown name stops the loop with PropertyNotFoundException; entries handled earlier
          ' in the Hashtable's enumeration order have already been overwritten.
          Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type CreditCardLog", Replace(PropertyName, " ", ""), "CreditCardLog")
        End If
      Next

    Catch ex As Exception

      Throw ex

    End Try

  End Sub


  ''' <summary>
  ''' Removes every row of the table and returns the row count reported by ExecuteNonQuery.
  ''' </summary>
  Public Shared Function DeleteAll(ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer

    Try

      Dim Query As String = "DELETE FROM CreditCardLog"

      With Cmd
        ' The caller's command is changed in place: its connection, text and transaction are
        ' replaced, and a Trans of Nothing runs the statement outside any transaction.
        .Connection = Con
        .CommandText = Query
        .Transaction = Trans

        Return .ExecuteNonQuery()

      End With

    Catch ex As Exception

      Throw ex

    End Try

  End Function


  ''' <summary>
  ''' Deletes only the rows matching Condition and returns the number of rows affected.
  ''' </summary>
  Public Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer

    Try

      ' Condition is appended verbatim after WHERE, so it must be a complete SQL predicate in the
      ' database's own dialect; an empty string leaves a bare WHERE, which the database rejects.
      Dim Query As String = "DELETE FROM CreditCardLog WHERE " & Condition

      With Cmd
        .Connection = Con
        .CommandText = Query
        ' As in the overload above, the passed command is reused and keeps this connection, text
        ' and transaction after the call.
        .Transaction = Trans

        Return .ExecuteNonQuery()

      End With

    Catch ex As Exception

      Throw ex

    End Try

  End Function

End Class
