' Maps the SkinName and SkinID columns of the Skin table onto an abstract, serializable
' GenericWrapper subclass. Both properties refuse access while IsAffected is True. Their setters
' record assignments in DirtyFields and AssignmentParams unless ExpressionParams already holds the
' column. SetFieldValuesToFieldMembers loads the two fields from a reader row.
Imports System 
Imports Microsoft.VisualBasic 
Imports Fennoren 
Imports System.Data

<Serializable()> Public MustInherit Class GenericSkin 
       Inherits GenericWrapper

       ''' <summary>
       ''' Both fields keep their defaults, Nothing and 0, until assigned or read from a non-NULL
       ''' column.
       ''' </summary>
       Private m_SkinName As String ''' <Summary>Corresponds to column SkinName in table Skin</Summary>
       Private m_SkinID As Integer ''' <Summary>Corresponds to column SkinID in table Skin</Summary>

	Public Property SkinName() As String
           Get
               If Not IsAffected Then
                   Return Me.m_SkinName
               Else
                   Throw New NoCurrentSkinException()
               End If
           End Get
		Set(ByVal Value As String)
               ' IsAffected is checked before ExpressionParams, and either failure throws before
               ' any state changes.
               If Not IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_SkinName") Then
                       Throw New ExpressionFoundException("SkinName")
                   Else
                       Me.m_SkinName = Value
                       Me.DirtyFields.Item("SkinName") = "SkinName"
                       Me.AssignmentParams.Item("@param_SkinName") = value
                   End If
               Else
                   Throw New NoCurrentSkinException()
               End If
		End Set
	End Property

       Public Property SkinID() As Integer
           Get
               If Not IsAffected Then
                   Return Me.m_SkinID
               Else
                   Throw New NoCurrentSkinException()
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_SkinID") Then
                       Throw New ExpressionFoundException("SkinID")
                   Else
                       Me.m_SkinID = Value
                       Me.DirtyFields.Item("SkinID") = "SkinID"
                       Me.AssignmentParams.Item("@param_SkinID") = value
                   End If
               Else
                   Throw New NoCurrentSkinException()
               End If
           End Set
       End Property

       ''' <summary>
       ''' The table name "Skin" is assigned once the base constructor has returned.
       ''' </summary>
       Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
           MyBase.New(Connection, Transaction)
           MyBase.Table = "Skin"
       End Sub

       Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
           MyBase.New(Condition, Connection, Transaction, IsLockRequired)
           MyBase.Table = "Skin"
       End Sub

       ''' <summary>
       ''' Copies non-NULL SkinName and SkinID values from the current reader row without marking
       ''' them dirty. A missing column becomes an ApplicationException naming the table, and any
       ''' failure closes the reader first.
       ''' </summary>
       Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
           Try
               
               If Not (Reader.IsDBNull(Reader.GetOrdinal("SkinName"))) Then
                   Me.m_SkinName = CType(Reader.GetValue(Reader.GetOrdinal("SkinName")),String)
               End If
               
               If Not (Reader.IsDBNull(Reader.GetOrdinal("SkinID"))) Then
                   Me.m_SkinID = CType(Reader.GetValue(Reader.GetOrdinal("SkinID")),Integer)
               End If
               
           Catch ex As IndexOutOfRangeException
               Reader.Close()
               Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & MyBase.Table)
           Catch ex As Exception
               Reader.Close()
               Throw ex
           End Try
       End Sub
       
End Class
