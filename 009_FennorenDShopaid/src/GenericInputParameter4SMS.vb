' Holds one row of the InputParameter4SMS table as typed members, built on the GenericWrapper
' state that every property shares: IsAffected, ExpressionParams, DirtyFields and
' AssignmentParams. SetFieldValuesToFieldMembers loads a reader row into the members. After that,
' each getter returns its member, and each setter updates the member and records the column as
' changed, with the new value stored under an "@param_" name. Every accessor refuses to work while
' IsAffected is True. A setter also refuses a column that already has an entry in
' ExpressionParams. The class is MustInherit, so a subclass calls one of the two protected
' constructors, and both of them name the table.
Imports Fennoren.GlobalDefaults
Imports System.Data.SqlClient
<Serializable()> _
Public MustInherit Class GenericInputParameter4SMS
  Inherits GenericWrapper

#Region "Member Variables"
  ''' <summary>
  ''' Backing members for the properties below. Each keeps its type default until the reader or a
  ''' setter assigns it, and a null column leaves it untouched.
  ''' </summary>
  Private m_ParameterCode  as Int32
  Private m_ParameterDescription  as String
  Private m_ParameterName  as String
  Private m_LastModifiedUser  as String
  Private m_LastModifiedDate  as DateTime
  Private m_ProcedureParameter  as String
  Private m_Datatype  as Int32
#End Region

#Region "Public Properties"
Public Property ParameterCode() As Int32
  Get
    If Not IsAffected Then
      Return m_ParameterCode
    Else
            Throw (New NoCurrentInputParameter4SMSException())
    End If
  End Get
  
  Set(ByVal Value As Int32)
    If Not IsAffected Then
      ' A column that already holds an expression in ExpressionParams cannot also take a plain
      ' value. The setter therefore throws before anything changes, and the member, DirtyFields
      ' and AssignmentParams keep their old contents.
      If ExpressionParams.ContainsKey("@param_ParameterCode") Then
        Throw New ExpressionFoundException("ParameterCode")
      End If
      m_ParameterCode = Value
      ' Setting the same property twice leaves one DirtyFields entry, because the key is the
      ' column name, and AssignmentParams keeps only the last value.
      DirtyFields.Item("ParameterCode") = "ParameterCode"
      AssignmentParams.Item("@param_ParameterCode") = Value
    Else
            Throw (New NoCurrentInputParameter4SMSException())
    End If
  End Set
  
End Property
    
Public Property ParameterDescription() As String
  Get
    If Not IsAffected Then
      Return m_ParameterDescription
    Else
            Throw (New NoCurrentInputParameter4SMSException())
    End If
  End Get
  
  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ParameterDescription") Then
        Throw New ExpressionFoundException("ParameterDescription")
      End If
      m_ParameterDescription = Value
      DirtyFields.Item("ParameterDescription") = "ParameterDescription"
      AssignmentParams.Item("@param_ParameterDescription") = Value
    Else
            Throw (New NoCurrentInputParameter4SMSException())
    End If
  End Set
  
End Property
    
Public Property ParameterName() As String
  Get
    If Not IsAffected Then
      Return m_ParameterName
    Else
            Throw (New NoCurrentInputParameter4SMSException())
    End If
  End Get
  
  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ParameterName") Then
        Throw New ExpressionFoundException("ParameterName")
      End If
      m_ParameterName = Value
      DirtyFields.Item("ParameterName") = "ParameterName"
      AssignmentParams.Item("@param_ParameterName") = Value
    Else
            Throw (New NoCurrentInputParameter4SMSException())
    End If
  End Set
  
End Property
    
Public Property LastModifiedUser() As String
  Get
    If Not IsAffected Then
      Return m_LastModifiedUser
    Else
            Throw (New NoCurrentInputParameter4SMSException())
    End If
  End Get
  
  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_LastModifiedUser") Then
        Throw New ExpressionFoundException("LastModifiedUser")
      End If
      m_LastModifiedUser = Value
      DirtyFields.Item("LastModifiedUser") = "LastModifiedUser"
      AssignmentParams.Item("@param_LastModifiedUser") = Value
    Else
            Throw (New NoCurrentInputParameter4SMSException())
    End If
  End Set
  
End Property
    
Public Property LastModifiedDate() As DateTime
  Get
    If Not IsAffected Then
      Return m_LastModifiedDate
    Else
            Throw (New NoCurrentInputParameter4SMSException())
    End If
  End Get
  
  Set(ByVal Value As DateTime)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_LastModifiedDate") Then
        Throw New ExpressionFoundException("LastModifiedDate")
      End If
      m_LastModifiedDate = Value
      DirtyFields.Item("LastModifiedDate") = "LastModifiedDate"
      AssignmentParams.Item("@param_LastModifiedDate") = Value
    Else
            Throw (New NoCurrentInputParameter4SMSException())
    End If
  End Set
  
End Property
    
Public Property ProcedureParameter() As String
  Get
    If Not IsAffected Then
      Return m_ProcedureParameter
    Else
            Throw (New NoCurrentInputParameter4SMSException())
    End If
  End Get
  
  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ProcedureParameter") Then
        Throw New ExpressionFoundException("ProcedureParameter")
      End If
      m_ProcedureParameter = Value
      DirtyFields.Item("ProcedureParameter") = "ProcedureParameter"
      AssignmentParams.Item("@param_ProcedureParameter") = Value
    Else
            Throw (New NoCurrentInputParameter4SMSException())
    End If
  End Set
  
End Property
    
Public Property Datatype() As Int32
  Get
    If Not IsAffected Then
      Return m_Datatype
    Else
            Throw (New NoCurrentInputParameter4SMSException())
    End If
  End Get
  
  Set(ByVal Value As Int32)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_Datatype") Then
        Throw New ExpressionFoundException("Datatype")
      End If
      m_Datatype = Value
      DirtyFields.Item("Datatype") = "Datatype"
      AssignmentParams.Item("@param_Datatype") = Value
    Else
            Throw (New NoCurrentInputParameter4SMSException())
    End If
  End Set
  
End Property
    
#End Region

#Region "Constructors"
  ''' <summary>
  ''' Creates an instance without a row condition. The base constructor must run first in VB, so
  ''' Table is set only after it returns.
  ''' </summary>
  Protected Sub New( ByVal Connection as IDbConnection, Optional ByVal Transaction as IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    Table = "InputParameter4SMS"
  End Sub
  
  ''' <summary>
  ''' Condition, Transaction and IsLockRequired go to the base constructor unchanged, so how a row
  ''' is selected or locked is decided there; the table name matches the other constructor.
  ''' </summary>
  Protected Sub New(ByVal Condition as String, _
                    ByVal Connection as IDbConnection, _
                    Optional ByVal Transaction as IDbTransaction = Nothing, _
                    Optional ByVal IsLockRequired as Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Table = "InputParameter4SMS"
  End Sub
#End Region

#Region "Rather Frightening"
  ''' <summary>
  ''' Copies the reader's current row into the members, looking up each column by name. A column
  ''' missing from the result set makes GetOrdinal throw IndexOutOfRangeException. A DBNull column
  ''' is skipped, so its member keeps its previous value. Each Object from GetValue is converted to
  ''' the member's type at run time, so a value that cannot convert raises InvalidCastException.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers( ByVal Reader as IDataReader)
    Try
      
      If (Not Reader.IsDBNull(Reader.GetOrdinal ("ParameterCode"))) Then
        ' For example, a bigint value of 3000000000 does not fit in Int32 and raises
        ' OverflowException here.
        m_ParameterCode = Reader.GetValue(Reader.GetOrdinal ("ParameterCode") )
      End If
            
      If (Not Reader.IsDBNull(Reader.GetOrdinal ("ParameterDescription"))) Then
        m_ParameterDescription = Reader.GetValue(Reader.GetOrdinal ("ParameterDescription") )
      End If
            
      If (Not Reader.IsDBNull(Reader.GetOrdinal ("ParameterName"))) Then
        m_ParameterName = Reader.GetValue(Reader.GetOrdinal ("ParameterName") )
      End If
            
      If (Not Reader.IsDBNull(Reader.GetOrdinal ("LastModifiedUser"))) Then
        m_LastModifiedUser = Reader.GetValue(Reader.GetOrdinal ("LastModifiedUser") )
      End If
            
      If (Not Reader.IsDBNull(Reader.GetOrdinal ("LastModifiedDate"))) Then
        ' If this column is null and the member was never set, the member stays at
        ' DateTime.MinValue.
        m_LastModifiedDate = Reader.GetValue(Reader.GetOrdinal ("LastModifiedDate") )
      End If
            
      If (Not Reader.IsDBNull(Reader.GetOrdinal ("ProcedureParameter"))) Then
        m_ProcedureParameter = Reader.GetValue(Reader.GetOrdinal ("ProcedureParameter") )
      End If
            
      If (Not Reader.IsDBNull(Reader.GetOrdinal ("Datatype"))) Then
        m_Datatype = Reader.GetValue(Reader.GetOrdinal ("Datatype") )
      End If
            
    Catch ex As Exception
      ' Any failure reaches the caller. Members read before the failing column keep their new
      ' values, so a partial row can remain.
      Throw ex
    End Try
  End Sub
#End Region

END Class
