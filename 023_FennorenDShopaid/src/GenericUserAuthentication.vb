' Maps one row of the UserAuthentication table onto an abstract, serializable entity built on
' GenericWrapper, with the fifteen column values held in private members. Rows come in through
' SetFieldValuesToFieldMembers, which copies reader columns straight into the members. Each public
' property setter records a change by adding the property name to DirtyFields and the new value to
' AssignmentParams under an "@param_" key. Every getter and setter first checks the inherited
' IsAffected flag and throws NoCurrentUserAuthenticationException when it is True, and a setter
' also refuses a column that already has an entry in ExpressionParams. Both constructors set
' Table, which the loader's error message uses.
Option Strict On
Option Explicit On
Imports System.Data
Imports Fennoren

''' <summary>
''' Because the class is MustInherit, only a derived class can be created, and its Protected
''' constructors are reached only from subclasses; the Serializable attribute lets the private
''' members travel with serialization.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericUserAuthentication
  Inherits GenericWrapper

  ''' <summary>
  ''' Backing members, one per column. They start at their type's default (Nothing for strings, zero
  ''' for numbers, the default Date) and keep their current value when the row holds NULL for that
  ''' column.
  ''' </summary>
  Private m_UserName As String
  Private m_AccessDate As Date
  Private m_AccessTime As Date
  Private m_Loginuser As String
  Private m_Remarks As String
  Private m_ModuleId As Short
  Private m_Reason As Short
  Private m_RefNo As String
  Private m_RefDate As Date
  Private m_MasterType As Integer
  Private m_MasterCode As String
  Private m_MasterName As String
  Private m_SeriesTransID As Integer
  Private m_OptionGroupID As Integer
  Private m_ParameterID As Integer

  ''' <summary>
  ''' Every property below follows this same pattern; only the member, the key strings and the type
  ''' change.
  ''' </summary>
  Public Property UserName() As String
    Get
      ' Whenever IsAffected is True, reading is refused with NoCurrentUserAuthenticationException
      ' instead of returning the member.
      If Not IsAffected Then
        Return m_UserName
      Else
        Throw New NoCurrentUserAuthenticationException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        ' A column that already has an entry in ExpressionParams under the same "@param_" key
        ' cannot also take a plain value. The check runs before anything changes, so on this
        ' exception the member, DirtyFields and AssignmentParams keep their old contents.
        If ExpressionParams.ContainsKey("@param_UserName") Then
          Throw New ExpressionFoundException("UserName")
        End If
        m_UserName = Value
        ' The member is updated first. Then the column name goes into DirtyFields, keyed by
        ' itself. Both keys are fixed for each property, so setting UserName to "a" and then to
        ' "b" writes twice under "UserName" and "@param_UserName".
        DirtyFields("UserName") = "UserName"
        ' The parameter name is "@param_" followed by the column name. This is the same string
        ' checked in ExpressionParams above, which is what ties the expression check to the
        ' assignment.
        AssignmentParams("@param_UserName") = Value
      Else
        ' The setter throws the same exception as the getter, so no member, DirtyFields entry or
        ' AssignmentParams entry changes while IsAffected is True.
        Throw New NoCurrentUserAuthenticationException
      End If

    End Set
  End Property

  Public Property AccessDate() As Date
    Get
      If Not IsAffected Then
        Return m_AccessDate
      Else
        Throw New NoCurrentUserAuthenticationException
      End If
    End Get
    Set(ByVal Value As Date)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_AccessDate") Then
          Throw New ExpressionFoundException("AccessDate")
        End If
        m_AccessDate = Value
        DirtyFields("AccessDate") = "AccessDate"
        AssignmentParams("@param_AccessDate") = Value
      Else
        Throw New NoCurrentUserAuthenticationException
      End If

    End Set
  End Property

  Public Property AccessTime() As Date
    Get
      If Not IsAffected Then
        Return m_AccessTime
      Else
        Throw New NoCurrentUserAuthenticationException
      End If
    End Get
    Set(ByVal Value As Date)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_AccessTime") Then
          Throw New ExpressionFoundException("AccessTime")
        End If
        m_AccessTime = Value
        DirtyFields("AccessTime") = "AccessTime"
        AssignmentParams("@param_AccessTime") = Value
      Else
        Throw New NoCurrentUserAuthenticationException
      End If

    End Set
  End Property

  Public Property Loginuser() As String
    Get
      If Not IsAffected Then
        Return m_Loginuser
      Else
        Throw New NoCurrentUserAuthenticationException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Loginuser") Then
          Throw New ExpressionFoundException("Loginuser")
        End If
        m_Loginuser = Value
        DirtyFields("Loginuser") = "Loginuser"
        AssignmentParams("@param_Loginuser") = Value
      Else
        Throw New NoCurrentUserAuthenticationException
      End If

    End Set
  End Property

  Public Property Remarks() As String
    Get
      If Not IsAffected Then
        Return m_Remarks
      Else
        Throw New NoCurrentUserAuthenticationException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Remarks") Then
          Throw New ExpressionFoundException("Remarks")
        End If
        m_Remarks = Value
        DirtyFields("Remarks") = "Remarks"
        AssignmentParams("@param_Remarks") = Value
      Else
        Throw New NoCurrentUserAuthenticationException
      End If

    End Set
  End Property

  ''' <summary>
  ''' ModuleId and Reason are Short, so the loader converts their column values to 16-bit integers
  ''' with CType.
  ''' </summary>
  Public Property ModuleId() As Short
    Get
      If Not IsAffected Then
        Return m_ModuleId
      Else
        Throw New NoCurrentUserAuthenticationException
      End If
    End Get
    Set(ByVal Value As Short)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_ModuleId") Then
          Throw New ExpressionFoundException("ModuleId")
        End If
        m_ModuleId = Value
        DirtyFields("ModuleId") = "ModuleId"
        AssignmentParams("@param_ModuleId") = Value
      Else
        Throw New NoCurrentUserAuthenticationException
      End If

    End Set
  End Property

  Public Property Reason() As Short
    Get
      If Not IsAffected Then
        Return m_Reason
      Else
        Throw New NoCurrentUserAuthenticationException
      End If
    End Get
    Set(ByVal Value As Short)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Reason") Then
          Throw New ExpressionFoundException("Reason")
        End If
        m_Reason = Value
        DirtyFields("Reason") = "Reason"
        AssignmentParams("@param_Reason") = Value
      Else
        Throw New NoCurrentUserAuthenticationException
      End If

    End Set
  End Property

  Public Property RefNo() As String
    Get
      If Not IsAffected Then
        Return m_RefNo
      Else
        Throw New NoCurrentUserAuthenticationException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_RefNo") Then
          Throw New ExpressionFoundException("RefNo")
        End If
        m_RefNo = Value
        DirtyFields("RefNo") = "RefNo"
        AssignmentParams("@param_RefNo") = Value
      Else
        Throw New NoCurrentUserAuthenticationException
      End If

    End Set
  End Property

  ''' <summary>
  ''' RefDate follows the same pattern, and its AssignmentParams entry holds a Date value.
  ''' </summary>
  Public Property RefDate() As Date
    Get
      If Not IsAffected Then
        Return m_RefDate
      Else
        Throw New NoCurrentUserAuthenticationException
      End If
    End Get
    Set(ByVal Value As Date)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_RefDate") Then
          Throw New ExpressionFoundException("RefDate")
        End If
        m_RefDate = Value
        DirtyFields("RefDate") = "RefDate"
        AssignmentParams("@param_RefDate") = Value
      Else
        Throw New NoCurrentUserAuthenticationException
      End If

    End Set
  End Property

  ''' <summary>
  ''' MasterType, SeriesTransID, OptionGroupID and ParameterID are Integer members. On a new object,
  ''' a NULL column leaves them at zero, which the getter cannot tell apart from a stored zero.
  ''' </summary>
  Public Property MasterType() As Integer
    Get
      If Not IsAffected Then
        Return m_MasterType
      Else
        Throw New NoCurrentUserAuthenticationException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_MasterType") Then
          Throw New ExpressionFoundException("MasterType")
        End If
        m_MasterType = Value
        DirtyFields("MasterType") = "MasterType"
        AssignmentParams("@param_MasterType") = Value
      Else
        Throw New NoCurrentUserAuthenticationException
      End If

    End Set
  End Property

  Public Property MasterCode() As String
    Get
      If Not IsAffected Then
        Return m_MasterCode
      Else
        Throw New NoCurrentUserAuthenticationException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_MasterCode") Then
          Throw New ExpressionFoundException("MasterCode")
        End If
        m_MasterCode = Value
        DirtyFields("MasterCode") = "MasterCode"
        AssignmentParams("@param_MasterCode") = Value
      Else
        Throw New NoCurrentUserAuthenticationException
      End If

    End Set
  End Property

  Public Property MasterName() As String
    Get
      If Not IsAffected Then
        Return m_MasterName
      Else
        Throw New NoCurrentUserAuthenticationException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_MasterName") Then
          Throw New ExpressionFoundException("MasterName")
        End If
        m_MasterName = Value
        DirtyFields("MasterName") = "MasterName"
        AssignmentParams("@param_MasterName") = Value
      Else
        Throw New NoCurrentUserAuthenticationException
      End If

    End Set
  End Property

  Public Property SeriesTransID() As Integer
    Get
      If Not IsAffected Then
        Return m_SeriesTransID
      Else
        Throw New NoCurrentUserAuthenticationException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
          Throw New ExpressionFoundException("SeriesTransID")
        End If
        m_SeriesTransID = Value
        DirtyFields("SeriesTransID") = "SeriesTransID"
        AssignmentParams("@param_SeriesTransID") = Value
      Else
        Throw New NoCurrentUserAuthenticationException
      End If

    End Set
  End Property

  Public Property OptionGroupID() As Integer
    Get
      If Not IsAffected Then
        Return m_OptionGroupID
      Else
        Throw New NoCurrentUserAuthenticationException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_OptionGroupID") Then
          Throw New ExpressionFoundException("OptionGroupID")
        End If
        m_OptionGroupID = Value
        DirtyFields("OptionGroupID") = "OptionGroupID"
        AssignmentParams("@param_OptionGroupID") = Value
      Else
        Throw New NoCurrentUserAuthenticationException
      End If

    End Set
  End Property

  ''' <summary>
  ''' Last property in the pattern. Like the others, it checks only IsAffected and ExpressionParams
  ''' and does not validate the value itself.
  ''' </summary>
  Public Property ParameterID() As Integer
    Get
      If Not IsAffected Then
        Return m_ParameterID
      Else
        Throw New NoCurrentUserAuthenticationException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_ParameterID") Then
          Throw New ExpressionFoundException("ParameterID")
        End If
        m_ParameterID = Value
        DirtyFields("ParameterID") = "ParameterID"
        AssignmentParams("@param_ParameterID") = Value
      Else
        Throw New NoCurrentUserAuthenticationException
      End If

    End Set
  End Property

  ''' <summary>
  ''' Creates an instance bound to a connection and an optional transaction, without a Condition.
  ''' Table is assigned only after the base constructor has returned.
  ''' </summary>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

    MyBase.New(Connection, Transaction)
    ' Once construction finishes, every instance reports Table as "UserAuthentication", unless a
    ' subclass constructor changes it afterwards.
    Me.Table = "UserAuthentication"

  End Sub

  ''' <summary>
  ''' Passes the Condition, connection, transaction and lock flag to the base constructor unchanged;
  ''' the lock flag is False when omitted.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Me.Table = "UserAuthentication"
  End Sub


  ''' <summary>
  ''' Copies the reader's current row into the members by column name, bypassing the setters. As a
  ''' result nothing is added to DirtyFields or AssignmentParams, and no IsAffected or
  ''' ExpressionParams check runs. The reader must already be positioned on a row. The method is
  ''' Overridable, so a subclass may replace it.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    Try
      ' Each column is looked up by name with GetOrdinal, and a NULL value is skipped. The member
      ' then keeps whatever it held before, so on a reused instance a NULL column keeps the
      ' earlier row's value.
      If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
        ' CType converts the boxed column value to the member's type. A value that cannot be
        ' converted raises an exception that falls to the general Catch below.
        m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("AccessDate")) Then
        m_AccessDate = CType(Reader.GetValue(Reader.GetOrdinal("AccessDate")), Date)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("AccessTime")) Then
        m_AccessTime = CType(Reader.GetValue(Reader.GetOrdinal("AccessTime")), Date)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Loginuser")) Then
        m_Loginuser = CType(Reader.GetValue(Reader.GetOrdinal("Loginuser")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
        m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then
        m_ModuleId = CType(Reader.GetValue(Reader.GetOrdinal("ModuleId")), Short)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Reason")) Then
        m_Reason = CType(Reader.GetValue(Reader.GetOrdinal("Reason")), Short)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("RefNo")) Then
        m_RefNo = CType(Reader.GetValue(Reader.GetOrdinal("RefNo")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("RefDate")) Then
        m_RefDate = CType(Reader.GetValue(Reader.GetOrdinal("RefDate")), Date)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("MasterType")) Then
        m_MasterType = CType(Reader.GetValue(Reader.GetOrdinal("MasterType")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("MasterCode")) Then
        m_MasterCode = CType(Reader.GetValue(Reader.GetOrdinal("MasterCode")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("MasterName")) Then
        m_MasterName = CType(Reader.GetValue(Reader.GetOrdinal("MasterName")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
        m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("OptionGroupID")) Then
        m_OptionGroupID = CType(Reader.GetValue(Reader.GetOrdinal("OptionGroupID")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterID")) Then
        m_ParameterID = CType(Reader.GetValue(Reader.GetOrdinal("ParameterID")), Integer)
      End If
    Catch ex As System.IndexOutOfRangeException
      ' GetOrdinal raises IndexOutOfRangeException when a column name is absent, so a row from a
      ' query without, for example, MasterName ends up here. The reader is closed before the
      ' ApplicationException is raised.
      Reader.Close()
      ' The message joins the caught exception's own text with the value of Table.
      Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
    Catch ex As System.Exception
      ' Any other failure also closes the reader before the exception is passed on. The reader is
      ' therefore closed on both error paths and left open on success.
      Reader.Close()
      Throw ex
    End Try
  End Sub
End Class
