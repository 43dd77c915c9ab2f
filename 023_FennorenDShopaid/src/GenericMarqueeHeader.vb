' Maps one row of the MarqueeHeader table onto an integer Id and four string fields, and records
' which columns a caller changes. Row data is loaded from a data reader by
' SetFieldValuesToFieldMembers. Property setters write the field and register the column in the
' inherited DirtyFields and AssignmentParams collections. All accessors depend on IsAffected being
' False and throw NoCurrentMarqueeHeaderException otherwise.
Imports Fennoren.ShopaidExceptions.DShopaidExceptions
Imports System.Data.OleDb
<Serializable()> Public MustInherit Class GenericMarqueeHeader
  Inherits GenericWrapper

  Private m_Id As Integer
  Private m_MarqueeName As String
  Private m_SPName As String
  Private m_SPParameter As String
  Private m_ParamMode As String

  Public Property Id() As Integer
    Get
      If (Not IsAffected) Then
        Return m_Id
      Else
        Throw New NoCurrentMarqueeHeaderException
      End If
    End Get
    Set(ByVal Value As Integer)
      If (Not IsAffected) Then
        ' A column that already has an expression parameter cannot also take a direct value, so
        ' this set throws ExpressionFoundException instead of overwriting it.
        If (Me.ExpressionParams.ContainsKey("@param_Id")) Then
          Throw New ExpressionFoundException("Id")
        Else
          m_Id = Value
          Me.DirtyFields("Id") = "Id"
          Me.AssignmentParams.Item("@param_Id") = Value
        End If
      Else
        Throw New NoCurrentMarqueeHeaderException
      End If
    End Set
  End Property

  Public Property MarqueeName() As String
    Get
      If (Not IsAffected) Then
        Return m_MarqueeName
      Else
        Throw New NoCurrentMarqueeHeaderException
      End If
    End Get
    Set(ByVal Value As String)
      If (Not IsAffected) Then
        If (Me.ExpressionParams.ContainsKey("@param_MarqueeName")) Then
          Throw New ExpressionFoundException("MarqueeName")
        Else
          m_MarqueeName = Value
          Me.DirtyFields("MarqueeName") = "MarqueeName"
          Me.AssignmentParams.Item("@param_MarqueeName") = Value
        End If
      Else
        Throw New NoCurrentMarqueeHeaderException
      End If
    End Set
  End Property

  Public Property SPName() As String
    Get
      If (Not IsAffected) Then
        Return m_SPName
      Else
        Throw New NoCurrentMarqueeHeaderException
      End If
    End Get
    Set(ByVal Value As String)
      If (Not IsAffected) Then
        If (Me.ExpressionParams.ContainsKey("@param_SPName")) Then
          Throw New ExpressionFoundException("SPName")
        Else
          m_SPName = Value
          Me.DirtyFields("SPName") = "SPName"
          Me.AssignmentParams.Item("@param_SPName") = Value
        End If
      Else
        Throw New NoCurrentMarqueeHeaderException
      End If
    End Set
  End Property

  Public Property SPParameter() As String
    Get
      If (Not IsAffected) Then
        Return m_SPParameter
      Else
        Throw New NoCurrentMarqueeHeaderException
      End If
    End Get
    Set(ByVal Value As String)
      If (Not IsAffected) Then
        If (Me.ExpressionParams.ContainsKey("@param_SPParameter")) Then
          Throw New ExpressionFoundException("SPParameter")
        Else
          m_SPParameter = Value
          Me.DirtyFields("SPParameter") = "SPParameter"
          Me.AssignmentParams.Item("@param_SPParameter") = Value
        End If
      Else
        Throw New NoCurrentMarqueeHeaderException
      End If
    End Set
  End Property

  Public Property ParamMode() As String
    Get
      If (Not IsAffected) Then
        Return m_ParamMode
      Else
        Throw New NoCurrentMarqueeHeaderException
      End If
    End Get
    Set(ByVal Value As String)
      If (Not IsAffected) Then
        If (Me.ExpressionParams.ContainsKey("@param_ParamMode")) Then
          Throw New ExpressionFoundException("ParamMode")
        Else
          m_ParamMode = Value
          Me.DirtyFields("ParamMode") = "ParamMode"
          Me.AssignmentParams.Item("@param_ParamMode") = Value
        End If
      Else
        Throw New NoCurrentMarqueeHeaderException
      End If
    End Set
  End Property

  ''' <summary>
  ''' The table name is fixed after the base constructor returns and is used in the missing-field
  ''' error message.
  ''' </summary>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    Table = "MarqueeHeader"
  End Sub

  ''' <summary>
  ''' The condition and lock flag are handed unchanged to GenericWrapper.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Table = "MarqueeHeader"
  End Sub

  ''' <summary>
  ''' A column holding DBNull leaves its field untouched, so a null SPParameter keeps any earlier
  ''' value rather than becoming Nothing.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
    Try
      If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
        ' CType converts a narrower stored integer type to Integer, so a smallint 7 becomes 7.
        m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("MarqueeName")) Then
        m_MarqueeName = CType(Reader.GetValue(Reader.GetOrdinal("MarqueeName")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("SPName")) Then
        m_SPName = CType(Reader.GetValue(Reader.GetOrdinal("SPName")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("SPParameter")) Then
        m_SPParameter = CType(Reader.GetValue(Reader.GetOrdinal("SPParameter")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ParamMode")) Then
        m_ParamMode = CType(Reader.GetValue(Reader.GetOrdinal("ParamMode")), String)
      End If
    Catch ex As IndexOutOfRangeException
      ' The reader is closed before either exception leaves. A column missing from the reader,
      ' reported by GetOrdinal, is rethrown as an ApplicationException naming the field and this
      ' table.
      Reader.Close()
      Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
    Catch ex As Exception
      Reader.Close()
      Throw ex
    End Try
  End Sub

End Class
