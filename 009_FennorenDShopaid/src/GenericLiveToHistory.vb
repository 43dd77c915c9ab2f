' Maps one row of the LiveToHistory table onto four typed members, using the shared GenericWrapper
' state. IsAffected gates every accessor, and ExpressionParams blocks plain assignment to a column
' that holds an expression. DirtyFields and AssignmentParams collect each column a setter changed
' together with its "@param_" value. SetFieldValuesToFieldMembers fills the members from a reader
' row, and the setters then record edits on top of it.
Imports Fennoren.GlobalDefaults
Imports System.Data.SqlClient
<Serializable()> _
Public MustInherit Class GenericLiveToHistory
  Inherits GenericWrapper

#Region "Member Variables"
  ''' <summary>
  ''' Backing members. Each stays at its type default until a reader row or a setter assigns it.
  ''' </summary>
  Private m_Id  as Int32
  Private m_FromDate  as DateTime
  Private m_ToDate  as DateTime
  Private m_UserName  as String
#End Region

#Region "Public Properties"
''' <summary>
''' Same accessor pattern as the other wrappers: both getter and setter throw
''' NoCurrentLiveToHistoryException while IsAffected is True.
''' </summary>
Public Property Id() As Int32
  Get
    If Not IsAffected Then
      Return m_Id
    Else
            Throw (New NoCurrentLiveToHistoryException())
    End If
  End Get
  
  Set(ByVal Value As Int32)
    If Not IsAffected Then
      ' A pending expression for Id makes the setter throw before the member or either collection
      ' changes.
      If ExpressionParams.ContainsKey("@param_Id") Then
        Throw New ExpressionFoundException("Id")
      End If
      m_Id = Value
      ' The column name is the key, so repeated sets keep one DirtyFields entry and the last value
      ' in AssignmentParams.
      DirtyFields.Item("Id") = "Id"
      AssignmentParams.Item("@param_Id") = Value
    Else
            Throw (New NoCurrentLiveToHistoryException())
    End If
  End Set
  
End Property
    
Public Property FromDate() As DateTime
  Get
    If Not IsAffected Then
      Return m_FromDate
    Else
            Throw (New NoCurrentLiveToHistoryException())
    End If
  End Get
  
  Set(ByVal Value As DateTime)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_FromDate") Then
        Throw New ExpressionFoundException("FromDate")
      End If
      m_FromDate = Value
      DirtyFields.Item("FromDate") = "FromDate"
      AssignmentParams.Item("@param_FromDate") = Value
    Else
            Throw (New NoCurrentLiveToHistoryException())
    End If
  End Set
  
End Property
    
Public Property ToDate() As DateTime
  Get
    If Not IsAffected Then
      Return m_ToDate
    Else
            Throw (New NoCurrentLiveToHistoryException())
    End If
  End Get
  
  Set(ByVal Value As DateTime)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_ToDate") Then
        Throw New ExpressionFoundException("ToDate")
      End If
      m_ToDate = Value
      DirtyFields.Item("ToDate") = "ToDate"
      AssignmentParams.Item("@param_ToDate") = Value
    Else
            Throw (New NoCurrentLiveToHistoryException())
    End If
  End Set
  
End Property
    
Public Property UserName() As String
  Get
    If Not IsAffected Then
      Return m_UserName
    Else
            Throw (New NoCurrentLiveToHistoryException())
    End If
  End Get
  
  Set(ByVal Value As String)
    If Not IsAffected Then
      If ExpressionParams.ContainsKey("@param_UserName") Then
        Throw New ExpressionFoundException("UserName")
      End If
      m_UserName = Value
      DirtyFields.Item("UserName") = "UserName"
      AssignmentParams.Item("@param_UserName") = Value
    Else
            Throw (New NoCurrentLiveToHistoryException())
    End If
  End Set
  
End Property
    
#End Region

#Region "Constructors"
  ''' <summary>
  ''' Both constructors bind the wrapper to the LiveToHistory table once the base constructor has
  ''' returned.
  ''' </summary>
  Protected Sub New( ByVal Connection as IDbConnection, Optional ByVal Transaction as IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    Table = "LiveToHistory"
  End Sub
  
  Protected Sub New(ByVal Condition as String, _
                    ByVal Connection as IDbConnection, _
                    Optional ByVal Transaction as IDbTransaction = Nothing, _
                    Optional ByVal IsLockRequired as Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Table = "LiveToHistory"
  End Sub
#End Region

#Region "Rather Frightening"
  ''' <summary>
  ''' Reads Id, FromDate, ToDate and UserName from the reader's current row by column name. DBNull
  ''' columns are skipped, so those members keep what they held. Values are converted to the member
  ''' types at run time.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers( ByVal Reader as IDataReader)
    Try
      
      If (Not Reader.IsDBNull(Reader.GetOrdinal ("Id"))) Then
        m_Id = Reader.GetValue(Reader.GetOrdinal ("Id") )
      End If
            
      If (Not Reader.IsDBNull(Reader.GetOrdinal ("FromDate"))) Then
        m_FromDate = Reader.GetValue(Reader.GetOrdinal ("FromDate") )
      End If
            
      If (Not Reader.IsDBNull(Reader.GetOrdinal ("ToDate"))) Then
        m_ToDate = Reader.GetValue(Reader.GetOrdinal ("ToDate") )
      End If
            
      If (Not Reader.IsDBNull(Reader.GetOrdinal ("UserName"))) Then
        m_UserName = Reader.GetValue(Reader.GetOrdinal ("UserName") )
      End If
      
    Catch ex As Exception
      ' Failures such as a missing column or an unconvertible value propagate to the caller, and
      ' any members already read stay updated.
      Throw ex
    End Try
  End Sub
#End Region
  
END Class
