Imports System.Data
''' <summary>
''' Data record for one row of the WPrintSetting table, linking a format name to the procedure that
''' prints it for a document, and its PrintOrder. Properties follow the same guarded pattern as
''' GenericWindowsPrintSetting, but throw NoCurrentWPrintSettingException.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericWPrintSetting
  Inherits Fennoren.GenericWrapper

#Region " Member Variables "

  Private m_Transid As Integer

  Private m_FormatName As String

  Private m_Licno As String

  Private m_ProcedureName As String

  Private m_DocumentId As Integer

  Private m_PrintOrder As Integer

#End Region

#Region " Constructors "

  '''-----------------------------------------------------------------------------
  ''' <summary>
  ''' Initializes new instance of the GenericWPrintSetting class.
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
    MyBase.New(Connection, Transaction)
    ' Must stay equal to the table name set by the other constructor.
    Me.Table = "WPrintSetting"
  End Sub

  '''-----------------------------------------------------------------------------
  ''' <summary>
  ''' Initializes new instance of the GenericWPrintSetting class.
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
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Me.Table = "WPrintSetting"
  End Sub

#End Region

#Region " Properties "

  Public Property Transid() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_Transid
      Else
        Throw New NoCurrentWPrintSettingException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        If Not ExpressionParams.ContainsKey("@param_Transid") Then
          m_Transid = Value
          DirtyFields("Transid") = "Transid"
          AssignmentParams("@param_Transid") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("Transid")
        End If
      Else
        Throw New NoCurrentWPrintSettingException
      End If
    End Set
  End Property

  Public Property FormatName() As String
    Get
      If Not Me.IsAffected Then
        Return m_FormatName
      Else
        Throw New NoCurrentWPrintSettingException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Not ExpressionParams.ContainsKey("@param_FormatName") Then
          m_FormatName = Value
          DirtyFields("FormatName") = "FormatName"
          AssignmentParams("@param_FormatName") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("FormatName")
        End If
      Else
        Throw New NoCurrentWPrintSettingException
      End If
    End Set
  End Property

  Public Property Licno() As String
    Get
      If Not Me.IsAffected Then
        Return m_Licno
      Else
        Throw New NoCurrentWPrintSettingException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Not ExpressionParams.ContainsKey("@param_Licno") Then
          m_Licno = Value
          DirtyFields("Licno") = "Licno"
          AssignmentParams("@param_Licno") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("Licno")
        End If
      Else
        Throw New NoCurrentWPrintSettingException
      End If
    End Set
  End Property

  Public Property ProcedureName() As String
    Get
      If Not Me.IsAffected Then
        Return m_ProcedureName
      Else
        Throw New NoCurrentWPrintSettingException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Not ExpressionParams.ContainsKey("@param_ProcedureName") Then
          m_ProcedureName = Value
          DirtyFields("ProcedureName") = "ProcedureName"
          AssignmentParams("@param_ProcedureName") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("ProcedureName")
        End If
      Else
        Throw New NoCurrentWPrintSettingException
      End If
    End Set
  End Property

  Public Property DocumentId() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_DocumentId
      Else
        Throw New NoCurrentWPrintSettingException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        If Not ExpressionParams.ContainsKey("@param_DocumentId") Then
          m_DocumentId = Value
          DirtyFields("DocumentId") = "DocumentId"
          AssignmentParams("@param_DocumentId") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("DocumentId")
        End If
      Else
        Throw New NoCurrentWPrintSettingException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Any Integer is accepted; nothing here checks that print orders are positive or unique within a
  ''' document.
  ''' </summary>
  Public Property PrintOrder() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_PrintOrder
      Else
        Throw New NoCurrentWPrintSettingException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        If Not ExpressionParams.ContainsKey("@param_PrintOrder") Then
          m_PrintOrder = Value
          DirtyFields("PrintOrder") = "PrintOrder"
          AssignmentParams("@param_PrintOrder") = Value
        Else
          Throw New Fennoren.ExpressionFoundException("PrintOrder")
        End If
      Else
        Throw New NoCurrentWPrintSettingException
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

    ' Members are written directly rather than through the setters, so loading marks nothing dirty
    ' and skips the IsAffected and expression checks. A NULL column keeps the member's current
    ' value.
    Try

      If Not Reader.IsDBNull(Reader.GetOrdinal("Transid")) Then
        m_Transid = CType(Reader.GetValue(Reader.GetOrdinal("Transid")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("FormatName")) Then
        m_FormatName = CType(Reader.GetValue(Reader.GetOrdinal("FormatName")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Licno")) Then
        m_Licno = CType(Reader.GetValue(Reader.GetOrdinal("Licno")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ProcedureName")) Then
        m_ProcedureName = CType(Reader.GetValue(Reader.GetOrdinal("ProcedureName")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("DocumentId")) Then
        m_DocumentId = CType(Reader.GetValue(Reader.GetOrdinal("DocumentId")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("PrintOrder")) Then
        m_PrintOrder = CType(Reader.GetValue(Reader.GetOrdinal("PrintOrder")), Integer)
      End If

    Catch x As IndexOutOfRangeException
      ' IDataReader.GetOrdinal reports an unknown column with IndexOutOfRangeException. The reader
      ' is closed before the clearer ApplicationException is raised, so the caller cannot keep
      ' reading rows from it.
      Reader.Close()
      ' The text joins the caught message with the table name, WPrintSetting, so a missing
      ' PrintOrder column is reported against that table.
      Throw New ApplicationException("The Field " & x.Message & " does not exist in table " & Me.Table)
    Catch x As Exception
      ' Every other failure also closes the reader before the same exception object is rethrown.
      Reader.Close()
      Throw x
    End Try

  End Sub

#End Region

End Class
