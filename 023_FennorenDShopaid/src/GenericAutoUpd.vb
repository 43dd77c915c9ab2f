' Wraps one row of the AutoUpd table as typed properties on a GenericWrapper subclass. Values
' assigned through setters are cached in private fields and also registered with the base class:
' the column name goes into DirtyFields and the value into AssignmentParams under "@param_" plus
' the column name. SetFieldValuesToFieldMembers fills the same fields from an IDataReader without
' registering anything. All accessors throw NoCurrentAutoUpdException while IsAffected is true.
Imports System
Imports System.Data
Imports Fennoren

''' <summary>
''' Abstract, with Protected constructors only, so a derived class is needed to create an instance.
''' </summary>
<Serializable()> Public MustInherit Class GenericAutoUpd
    Inherits GenericWrapper
  Const S_SystemName As String = "SystemName"
  Const S_ApplicationPath As String = "ApplicationPath"
  Const S_LastLoginUser As String = "LastLoginUser"
  Const S_LastLoginDate As String = "LastLoginDate"
  Const S_LastLoginVersion As String = "LastLoginVersion"
  Const S_CurrentVersion As String = "CurrentVersion"
  Const S_AutoUpdDate As String = "AutoUpdDate"
  Const S_ApplicationDate As String = "ApplicationDate"

  ''' <summary>
  ''' The three DateTime fields default to DateTime.MinValue and the two Integer fields to 0. A row
  ''' whose column is DBNull leaves them at those values.
  ''' </summary>
  Private m_SystemName As String
  Private m_ApplicationPath As String
  Private m_LastLoginUser As String
  Private m_LastLoginDate As System.DateTime
  Private m_LastLoginVersion As Integer
  Private m_CurrentVersion As Integer
  Private m_AutoUpdDate As System.DateTime
  Private m_ApplicationDate As System.DateTime


  ''' <summary>
  ''' The getter returns the cached value. The setter refuses a value when an expression is already
  ''' registered for the column in ExpressionParams, throwing ExpressionFoundException with the
  ''' column name. Otherwise it caches the value and marks it as a pending assignment.
  ''' </summary>
  Public Property SystemName() As String
    Get
      If Not Me.IsAffected Then
        Return m_SystemName
      Else
        Throw New NoCurrentAutoUpdException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        ' The check happens before any field or collection is touched, so a refused assignment has
        ' no side effects.
        If Me.ExpressionParams.ContainsKey("@param_" & S_SystemName) Then
          Throw New Fennoren.ExpressionFoundException(S_SystemName)
        End If

        m_SystemName = Value
        Me.DirtyFields.Item(S_SystemName) = S_SystemName
        Me.AssignmentParams.Item("@param_" & S_SystemName) = Value
      Else
        Throw New NoCurrentAutoUpdException
      End If
    End Set
  End Property

  Public Property ApplicationPath() As String
    Get
      If Not Me.IsAffected Then
        Return m_ApplicationPath
      Else
        Throw New NoCurrentAutoUpdException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_ApplicationPath) Then
          Throw New Fennoren.ExpressionFoundException(S_ApplicationPath)
        End If

        m_ApplicationPath = Value
        Me.DirtyFields.Item(S_ApplicationPath) = S_ApplicationPath
        Me.AssignmentParams.Item("@param_" & S_ApplicationPath) = Value
      Else
        Throw New NoCurrentAutoUpdException
      End If
    End Set
  End Property

  Public Property LastLoginUser() As String
    Get
      If Not Me.IsAffected Then
        Return m_LastLoginUser
      Else
        Throw New NoCurrentAutoUpdException
      End If
    End Get
    Set(ByVal Value As String)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_LastLoginUser) Then
          Throw New Fennoren.ExpressionFoundException(S_LastLoginUser)
        End If

        m_LastLoginUser = Value
        Me.DirtyFields.Item(S_LastLoginUser) = S_LastLoginUser
        Me.AssignmentParams.Item("@param_" & S_LastLoginUser) = Value
      Else
        Throw New NoCurrentAutoUpdException
      End If
    End Set
  End Property

  Public Property LastLoginDate() As System.DateTime
    Get
      If Not Me.IsAffected Then
        Return m_LastLoginDate
      Else
        Throw New NoCurrentAutoUpdException
      End If
    End Get
    Set(ByVal Value As System.DateTime)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_LastLoginDate) Then
          Throw New Fennoren.ExpressionFoundException(S_LastLoginDate)
        End If

        ' The DateTime is stored as given. Kind and time-zone handling are left to whatever later
        ' consumes AssignmentParams.
        m_LastLoginDate = Value
        Me.DirtyFields.Item(S_LastLoginDate) = S_LastLoginDate
        Me.AssignmentParams.Item("@param_" & S_LastLoginDate) = Value
      Else
        Throw New NoCurrentAutoUpdException
      End If
    End Set
  End Property

  Public Property LastLoginVersion() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_LastLoginVersion
      Else
        Throw New NoCurrentAutoUpdException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_LastLoginVersion) Then
          Throw New Fennoren.ExpressionFoundException(S_LastLoginVersion)
        End If

        m_LastLoginVersion = Value
        Me.DirtyFields.Item(S_LastLoginVersion) = S_LastLoginVersion
        Me.AssignmentParams.Item("@param_" & S_LastLoginVersion) = Value
      Else
        Throw New NoCurrentAutoUpdException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Both version properties are plain Integers with no range or ordering check between
  ''' LastLoginVersion and CurrentVersion.
  ''' </summary>
  Public Property CurrentVersion() As Integer
    Get
      If Not Me.IsAffected Then
        Return m_CurrentVersion
      Else
        Throw New NoCurrentAutoUpdException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_CurrentVersion) Then
          Throw New Fennoren.ExpressionFoundException(S_CurrentVersion)
        End If

        m_CurrentVersion = Value
        Me.DirtyFields.Item(S_CurrentVersion) = S_CurrentVersion
        Me.AssignmentParams.Item("@param_" & S_CurrentVersion) = Value
      Else
        Throw New NoCurrentAutoUpdException
      End If
    End Set
  End Property

  Public Property AutoUpdDate() As System.DateTime
    Get
      If Not Me.IsAffected Then
        Return m_AutoUpdDate
      Else
        Throw New NoCurrentAutoUpdException
      End If
    End Get
    Set(ByVal Value As System.DateTime)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_AutoUpdDate) Then
          Throw New Fennoren.ExpressionFoundException(S_AutoUpdDate)
        End If

        m_AutoUpdDate = Value
        Me.DirtyFields.Item(S_AutoUpdDate) = S_AutoUpdDate
        Me.AssignmentParams.Item("@param_" & S_AutoUpdDate) = Value
      Else
        Throw New NoCurrentAutoUpdException
      End If
    End Set
  End Property

  Public Property ApplicationDate() As System.DateTime
    Get
      If Not Me.IsAffected Then
        Return m_ApplicationDate
      Else
        Throw New NoCurrentAutoUpdException
      End If
    End Get
    Set(ByVal Value As System.DateTime)
      If Not Me.IsAffected Then
        If Me.ExpressionParams.ContainsKey("@param_" & S_ApplicationDate) Then
          Throw New Fennoren.ExpressionFoundException(S_ApplicationDate)
        End If

        m_ApplicationDate = Value
        Me.DirtyFields.Item(S_ApplicationDate) = S_ApplicationDate
        Me.AssignmentParams.Item("@param_" & S_ApplicationDate) = Value
      Else
        Throw New NoCurrentAutoUpdException
      End If
    End Set
  End Property


  ''' <summary>
  ''' Table is set after MyBase.New completes, so the base constructor runs before Table contains
  ''' "AutoUpd".
  ''' </summary>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    Me.Table = "AutoUpd"
  End Sub

  ''' <summary>
  ''' Forwards the condition, connection, optional transaction and IsLockRequired to the base
  ''' constructor. IsLockRequired defaults to False when omitted.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As Idbtransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Me.Table = "AutoUpd"
  End Sub

  ''' <summary>
  ''' Reads the current reader row into the private fields. It bypasses the setters, so loading
  ''' neither checks IsAffected nor records anything in DirtyFields or AssignmentParams.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    Try
      ' A DBNull column is skipped, so the previous field value survives instead of being reset.
      If Not Reader.IsDBNull(Reader.GetOrdinal(S_SystemName)) Then
        Me.m_SystemName = CStr(Reader.GetValue(Reader.GetOrdinal(S_SystemName)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_ApplicationPath)) Then
        Me.m_ApplicationPath = CStr(Reader.GetValue(Reader.GetOrdinal(S_ApplicationPath)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_LastLoginUser)) Then
        Me.m_LastLoginUser = CStr(Reader.GetValue(Reader.GetOrdinal(S_LastLoginUser)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_LastLoginDate)) Then
        ' CDate accepts a DateTime directly. A string column would be parsed using the current
        ' culture, so the same text can yield different dates on differently configured machines.
        Me.m_LastLoginDate = CDate(Reader.GetValue(Reader.GetOrdinal(S_LastLoginDate)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_LastLoginVersion)) Then
        ' CInt rounds fractional values to the nearest even integer, e.g. 2.5 becomes 2. It raises
        ' OverflowException beyond the Integer range.
        Me.m_LastLoginVersion = CInt(Reader.GetValue(Reader.GetOrdinal(S_LastLoginVersion)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_CurrentVersion)) Then
        Me.m_CurrentVersion = CInt(Reader.GetValue(Reader.GetOrdinal(S_CurrentVersion)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_AutoUpdDate)) Then
        Me.m_AutoUpdDate = CDate(Reader.GetValue(Reader.GetOrdinal(S_AutoUpdDate)))
      End If

      If Not Reader.IsDBNull(Reader.GetOrdinal(S_ApplicationDate)) Then
        Me.m_ApplicationDate = CDate(Reader.GetValue(Reader.GetOrdinal(S_ApplicationDate)))
      End If
    Catch e As System.IndexOutOfRangeException
      Reader.Close()
      Throw New ApplicationException("The Field " & e.Message & " does not exist in table " & Me.Table)
    Catch e As Exception
      Reader.Close()
      Throw e
    End Try
  End Sub

End Class
