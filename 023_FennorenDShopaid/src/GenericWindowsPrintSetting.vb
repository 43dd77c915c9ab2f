' Maps one row of the WindowsPrintSettings table onto typed private fields, on top of the
' Fennoren.GenericWrapper base class, which supplies the connection handling and the IsAffected,
' DirtyFields, AssignmentParams and ExpressionParams members used here. The constructors hand the
' connection, the optional transaction and, in one overload, a WHERE condition and a lock flag to
' the base class, then name the table. Each property getter returns its field, and each setter
' stores the value, marks the column dirty and records a named parameter "@param_<Column>". Both
' throw NoCurrentWindowsPrintSettingException while IsAffected is true.
' SetFieldValuesToFieldMembers fills the fields from an IDataReader row, column by column and by
' name, leaving fields untouched where the column is DBNull.
Imports System.Data
''' <summary>
''' The attribute lets the serializer copy the private fields below, so adding, removing or renaming
''' a field changes what a serialized instance contains.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericWindowsPrintSetting
  Inherits Fennoren.GenericWrapper

#Region " Member Variables "

  ''' <summary>
  ''' The backing fields hold the last value either read from the reader or assigned through a
  ''' setter. A column that was DBNull on load leaves its field unchanged, which on a fresh instance
  ''' means 0 for the numbers and Nothing for the strings.
  ''' </summary>
  Private m_SettingNo As Integer

  Private m_SettingName As String

  Private m_DocumentID As Integer

  Private m_SectionOrders As String

  Private m_SectionHeader As String

  Private m_SectionPrintTag As String

  ''' <summary>
  ''' Held as Byte, so any value stored here, whether read or assigned, must lie in 0 to 255.
  ''' </summary>
  Private m_IndicateCopy As Byte

  Private m_CopyMessage As String

  Private m_HeaderMessage1 As String

  Private m_HeaderMessage2 As String

  Private m_HeaderMessage3 As String

  Private m_FooterMessage1 As String

  Private m_FooterMessage2 As String

  Private m_FooterMessage3 As String

  Private m_DiscountCaption As String

  Private m_FreeRowColsWithCaption As String

  Private m_FreeRowColsWithBlank As String

  ''' <summary>
  ''' Also a Byte, with the same 0 to 255 range as IndicateCopy; no meaning is given to particular
  ''' values in this class.
  ''' </summary>
  Private m_IsDefault As Byte

#End Region

#Region " Constructors "

  '''-----------------------------------------------------------------------------
  ''' <summary>
  ''' Initializes new instance of the GenericWindowsPrintSetting class.
  ''' </summary>
  ''' <param name="Connection">
  ''' An instance of IDbConnection connection represents a connection to a database.
  ''' </param>
  ''' <param name="Transaction">
  ''' An optional instance of IDbTransaction
  ''' </param>
  ''' <remarks>
  ''' This constructor do not retrieve any records from the table in database.
  ''' </remarks>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    ' Visual Basic requires MyBase.New to be the first statement, so Table is set only after the
    ' base constructor returns, and anything the base constructor does runs before Table is
    ' assigned.
    MyBase.New(Connection, Transaction)
    ' This table name is the one the base class sees through Me.Table after construction; it must
    ' match the real table for the column names read in SetFieldValuesToFieldMembers to exist.
    Me.Table = "WindowsPrintSettings"
  End Sub

  '''-----------------------------------------------------------------------------
  ''' <summary>
  ''' Initializes new instance of the GenericWindowsPrintSetting class.
  ''' </summary>
  ''' <param name="Connection">
  ''' An instance of IDbconnection represents a connection to a database.
  ''' </param>
  ''' <param name="Condition">
  ''' String values used as record retrieval condition represents WHERE clause
  ''' of the SQL Select statement.
  ''' </param>
  ''' <param name="Transaction">
  ''' An optional parameter as instance of IDbTransaction
  ''' </param>
  ''' <param name="IsLockRequired">
  ''' An optional Boolean value indicates whether the record to be retrieved is locked from 
  ''' other transaction.
  ''' </param>
  ''' <remarks>
  ''' This constructor retrieve records based on the values of Condition parameter.
  ''' </remarks>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    ' Condition, Transaction and IsLockRequired go to the base constructor unchanged; this class
    ' adds no filtering or checking of the condition text.
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    ' As in the other constructor, Table is assigned only after the base constructor, and with it
    ' the handling of Condition, has finished.
    Me.Table = "WindowsPrintSettings"
  End Sub

#End Region

#Region " Properties "

  Public Property SettingNo() As Integer
    Get
      ' When IsAffected is true the instance is treated as having no current record, so even a
      ' read throws rather than returning a stale field value.
      If Not Me.IsAffected Then
        Return m_SettingNo
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Get
    Set(ByVal Value As Integer)
      ' The write is refused on the same IsAffected condition as the read, so a caller cannot
      ' stage changes while no current record exists.
      If Not Me.IsAffected Then
        ' A column already registered in ExpressionParams under this key cannot also receive a
        ' plain value through this setter.
        If Not ExpressionParams.ContainsKey("@param_SettingNo") Then
          ' The field, DirtyFields and AssignmentParams are all updated together. For example,
          ' setting SettingNo to 5 and then to 7 leaves the field at 7, one DirtyFields entry
          ' "SettingNo", and "@param_SettingNo" holding 7, because each keyed assignment replaces
          ' the earlier entry.
          m_SettingNo = Value
          DirtyFields("SettingNo") = "SettingNo"
          AssignmentParams("@param_SettingNo") = Value
        Else
          ' The setter throws before touching the field or either collection, so a refused
          ' assignment leaves the object exactly as it was.
          Throw New Fennoren.ExpressionFoundException("SettingNo")
        End If
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Set
  End Property

  Public Property SettingName() As String
    Get
      If Not Me.IsAffected Then
        Return m_SettingName
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        ' The key "@param_SettingName" must be spelled exactly as it is in AssignmentParams below,
        ' or the ExpressionParams check would look for a different entry than the one being
        ' written.
        If Not ExpressionParams.ContainsKey("@param_SettingName") Then
          m_SettingName = Value
          DirtyFields("SettingName") = "SettingName"
          AssignmentParams("@param_SettingName") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("SettingName")
        End If
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Set
  End Property

  Public Property DocumentID() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_DocumentID
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        ' The parameter key uses the same capitalisation, DocumentID, as the field, the
        ' DirtyFields entry and the reader column name.
        If Not ExpressionParams.ContainsKey("@param_DocumentID") Then
          m_DocumentID = Value
          DirtyFields("DocumentID") = "DocumentID"
          AssignmentParams("@param_DocumentID") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("DocumentID")
        End If
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Set
  End Property

  Public Property SectionOrders() As String
    Get
      If Not Me.IsAffected Then
        Return m_SectionOrders
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        ' The value is stored as given, with no trimming or format check, so any structure
        ' expected in SectionOrders is not enforced here.
        If Not ExpressionParams.ContainsKey("@param_SectionOrders") Then
          m_SectionOrders = Value
          DirtyFields("SectionOrders") = "SectionOrders"
          AssignmentParams("@param_SectionOrders") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("SectionOrders")
        End If
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Set
  End Property

  Public Property SectionHeader() As String
    Get
      If Not Me.IsAffected Then
        Return m_SectionHeader
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Not ExpressionParams.ContainsKey("@param_SectionHeader") Then
          m_SectionHeader = Value
          DirtyFields("SectionHeader") = "SectionHeader"
          AssignmentParams("@param_SectionHeader") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("SectionHeader")
        End If
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Set
  End Property

  Public Property SectionPrintTag() As String
    Get
      If Not Me.IsAffected Then
        Return m_SectionPrintTag
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Get
    Set(ByVal Value As String)
      ' Nothing (a null reference) is accepted like any other string; it is stored in the field
      ' and passed into AssignmentParams unchanged.
      If Not Me.IsAffected Then
        If Not ExpressionParams.ContainsKey("@param_SectionPrintTag") Then
          m_SectionPrintTag = Value
          DirtyFields("SectionPrintTag") = "SectionPrintTag"
          AssignmentParams("@param_SectionPrintTag") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("SectionPrintTag")
        End If
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Set
  End Property

  ''' <summary>
  ''' The setter takes a Byte, so a caller converting a larger number such as 256 fails with
  ''' OverflowException during the narrowing conversion, before this setter body runs.
  ''' </summary>
  Public Property IndicateCopy() As Byte
    Get
      If Not Me.IsAffected Then
        Return m_IndicateCopy
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Get
    Set(ByVal Value As Byte)
      If Not Me.IsAffected Then
        ' The check-then-write order is the same for a Byte as for the string columns; no range
        ' test is done beyond what the Byte type itself imposes.
        If Not ExpressionParams.ContainsKey("@param_IndicateCopy") Then
          m_IndicateCopy = Value
          DirtyFields("IndicateCopy") = "IndicateCopy"
          AssignmentParams("@param_IndicateCopy") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("IndicateCopy")
        End If
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Set
  End Property

  Public Property CopyMessage() As String
    Get
      If Not Me.IsAffected Then
        Return m_CopyMessage
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Not ExpressionParams.ContainsKey("@param_CopyMessage") Then
          m_CopyMessage = Value
          DirtyFields("CopyMessage") = "CopyMessage"
          AssignmentParams("@param_CopyMessage") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("CopyMessage")
        End If
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Set
  End Property

  Public Property HeaderMessage1() As String
    Get
      If Not Me.IsAffected Then
        Return m_HeaderMessage1
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        ' HeaderMessage1, 2 and 3 are independent columns, each with its own field, dirty entry
        ' and parameter; setting one does not clear or shift the others.
        If Not ExpressionParams.ContainsKey("@param_HeaderMessage1") Then
          m_HeaderMessage1 = Value
          DirtyFields("HeaderMessage1") = "HeaderMessage1"
          AssignmentParams("@param_HeaderMessage1") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("HeaderMessage1")
        End If
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Set
  End Property

  Public Property HeaderMessage2() As String
    Get
      If Not Me.IsAffected Then
        Return m_HeaderMessage2
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Not ExpressionParams.ContainsKey("@param_HeaderMessage2") Then
          m_HeaderMessage2 = Value
          DirtyFields("HeaderMessage2") = "HeaderMessage2"
          AssignmentParams("@param_HeaderMessage2") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("HeaderMessage2")
        End If
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Set
  End Property

  Public Property HeaderMessage3() As String
    Get
      If Not Me.IsAffected Then
        Return m_HeaderMessage3
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Not ExpressionParams.ContainsKey("@param_HeaderMessage3") Then
          m_HeaderMessage3 = Value
          DirtyFields("HeaderMessage3") = "HeaderMessage3"
          AssignmentParams("@param_HeaderMessage3") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("HeaderMessage3")
        End If
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Set
  End Property

  Public Property FooterMessage1() As String
    Get
      If Not Me.IsAffected Then
        Return m_FooterMessage1
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        ' The footer lines follow the same pattern as the header lines, and each is tracked
        ' separately in DirtyFields.
        If Not ExpressionParams.ContainsKey("@param_FooterMessage1") Then
          m_FooterMessage1 = Value
          DirtyFields("FooterMessage1") = "FooterMessage1"
          AssignmentParams("@param_FooterMessage1") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("FooterMessage1")
        End If
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Set
  End Property

  Public Property FooterMessage2() As String
    Get
      If Not Me.IsAffected Then
        Return m_FooterMessage2
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Not ExpressionParams.ContainsKey("@param_FooterMessage2") Then
          m_FooterMessage2 = Value
          DirtyFields("FooterMessage2") = "FooterMessage2"
          AssignmentParams("@param_FooterMessage2") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("FooterMessage2")
        End If
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Set
  End Property

  Public Property FooterMessage3() As String
    Get
      If Not Me.IsAffected Then
        Return m_FooterMessage3
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Not ExpressionParams.ContainsKey("@param_FooterMessage3") Then
          m_FooterMessage3 = Value
          DirtyFields("FooterMessage3") = "FooterMessage3"
          AssignmentParams("@param_FooterMessage3") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("FooterMessage3")
        End If
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Set
  End Property

  Public Property DiscountCaption() As String
    Get
      If Not Me.IsAffected Then
        Return m_DiscountCaption
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Not ExpressionParams.ContainsKey("@param_DiscountCaption") Then
          m_DiscountCaption = Value
          DirtyFields("DiscountCaption") = "DiscountCaption"
          AssignmentParams("@param_DiscountCaption") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("DiscountCaption")
        End If
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Set
  End Property

  ''' <summary>
  ''' The value is kept as an opaque string; this class does not split or interpret it.
  ''' </summary>
  Public Property FreeRowColsWithCaption() As String
    Get
      If Not Me.IsAffected Then
        Return m_FreeRowColsWithCaption
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Not ExpressionParams.ContainsKey("@param_FreeRowColsWithCaption") Then
          m_FreeRowColsWithCaption = Value
          DirtyFields("FreeRowColsWithCaption") = "FreeRowColsWithCaption"
          AssignmentParams("@param_FreeRowColsWithCaption") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("FreeRowColsWithCaption")
        End If
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Set
  End Property

  Public Property FreeRowColsWithBlank() As String
    Get
      If Not Me.IsAffected Then
        Return m_FreeRowColsWithBlank
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Not ExpressionParams.ContainsKey("@param_FreeRowColsWithBlank") Then
          m_FreeRowColsWithBlank = Value
          DirtyFields("FreeRowColsWithBlank") = "FreeRowColsWithBlank"
          AssignmentParams("@param_FreeRowColsWithBlank") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("FreeRowColsWithBlank")
        End If
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Like IndicateCopy, this is a Byte column, so only values from 0 to 255 can reach this setter.
  ''' </summary>
  Public Property IsDefault() As Byte
    Get
      If Not Me.IsAffected Then
        Return m_IsDefault
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Get
    Set(ByVal Value As Byte)
      If Not Me.IsAffected Then
        If Not ExpressionParams.ContainsKey("@param_IsDefault") Then
          m_IsDefault = Value
          DirtyFields("IsDefault") = "IsDefault"
          AssignmentParams("@param_IsDefault") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("IsDefault")
        End If
      Else
        Throw New NoCurrentWindowsPrintSettingException
      End If
    End Set
  End Property

#End Region

#Region " Protected Methods "

  '''-----------------------------------------------------------------------------
  ''' <summary>
  ''' Assigns values to Property Members from the current Data Reader.
  ''' </summary>
  ''' <param name="Reader">
  ''' An instance of IDataReader populated with records from the database.
  ''' </param>
  Protected Overridable Shadows Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

    ' Each column is looked up by name with GetOrdinal, so column order in the result set does not
    ' matter, but each of the eighteen names must be present. For a standard ADO.NET reader a
    ' missing name throws IndexOutOfRangeException, which reaches the Catch below. Fields assigned
    ' before the failing column keep their new values.
    Try

      ' GetOrdinal is called twice for each column, once for the null test and once for the read;
      ' IsDBNull guards only against DBNull, not against a value of the wrong type.
      If Not Reader.IsDBNull(Reader.GetOrdinal("SettingNo")) Then
        ' CType from Object follows Visual Basic conversion rules, so a numeric column of another
        ' type is rounded. For example, a boxed Decimal 2.5 becomes 2 and 3.5 becomes 4, since
        ' ties go to the even number.
        m_SettingNo = CType(Reader.GetValue(Reader.GetOrdinal("SettingNo")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("SettingName")) Then
        ' A non-string column value is converted to its text form. For example, an Integer 12
        ' becomes "12".
        m_SettingName = CType(Reader.GetValue(Reader.GetOrdinal("SettingName")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("DocumentID")) Then
        m_DocumentID = CType(Reader.GetValue(Reader.GetOrdinal("DocumentID")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("SectionOrders")) Then
        m_SectionOrders = CType(Reader.GetValue(Reader.GetOrdinal("SectionOrders")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("SectionHeader")) Then
        m_SectionHeader = CType(Reader.GetValue(Reader.GetOrdinal("SectionHeader")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("SectionPrintTag")) Then
        m_SectionPrintTag = CType(Reader.GetValue(Reader.GetOrdinal("SectionPrintTag")), String)
      End If
      ' A stored value outside 0 to 255, such as 300, makes this conversion throw
      ' OverflowException. The field stays at its earlier value, and the exception is passed on by
      ' the Catch below.
      If Not Reader.IsDBNull(Reader.GetOrdinal("IndicateCopy")) Then
        m_IndicateCopy = CType(Reader.GetValue(Reader.GetOrdinal("IndicateCopy")), Byte)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("CopyMessage")) Then
        m_CopyMessage = CType(Reader.GetValue(Reader.GetOrdinal("CopyMessage")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderMessage1")) Then
        m_HeaderMessage1 = CType(Reader.GetValue(Reader.GetOrdinal("HeaderMessage1")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderMessage2")) Then
        m_HeaderMessage2 = CType(Reader.GetValue(Reader.GetOrdinal("HeaderMessage2")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderMessage3")) Then
        m_HeaderMessage3 = CType(Reader.GetValue(Reader.GetOrdinal("HeaderMessage3")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("FooterMessage1")) Then
        m_FooterMessage1 = CType(Reader.GetValue(Reader.GetOrdinal("FooterMessage1")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("FooterMessage2")) Then
        m_FooterMessage2 = CType(Reader.GetValue(Reader.GetOrdinal("FooterMessage2")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("FooterMessage3")) Then
        m_FooterMessage3 = CType(Reader.GetValue(Reader.GetOrdinal("FooterMessage3")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountCaption")) Then
        m_DiscountCaption = CType(Reader.GetValue(Reader.GetOrdinal("DiscountCaption")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("FreeRowColsWithCaption")) Then
        m_FreeRowColsWithCaption = CType(Reader.GetValue(Reader.GetOrdinal("FreeRowColsWithCaption")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("FreeRowColsWithBlank")) Then
        m_FreeRowColsWithBlank = CType(Reader.GetValue(Reader.GetOrdinal("FreeRowColsWithBlank")), String)
      End If
      ' This is the last column read; the fields are only filled in, and nothing is added to
      ' DirtyFields or AssignmentParams, so a freshly loaded row reports no pending changes
      ' through this method.
      If Not Reader.IsDBNull(Reader.GetOrdinal("IsDefault")) Then
        m_IsDefault = CType(Reader.GetValue(Reader.GetOrdinal("IsDefault")), Byte)
      End If

    Catch x As Exception
      ' The same exception object goes to the caller, with its stack trace starting again from
      ' this line. The reader is not closed on this path, so closing it is left to whoever
      ' supplied it.
      Throw x
    End Try

  End Sub

#End Region

End Class
