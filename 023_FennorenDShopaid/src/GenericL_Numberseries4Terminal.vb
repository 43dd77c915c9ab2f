' Holds one row of the L_Numberseries4Terminal table as four typed fields on top of
' Fennoren.GenericWrapper, which receives the connection, the optional transaction and the table
' name. A row comes in through SetFieldValuesToFieldMembers, which fills the private fields from a
' data reader. Changes go out through the property setters or SetProperties, which record each
' changed column in DirtyFields and queue its value in AssignmentParams under "@param_" plus the
' column name. GetProperties reads the current values back by reflection, and every property
' accessor works only while IsAffected is false.
Imports System.Reflection
Imports Fennoren


<Serializable()> _
Public MustInherit Class GenericL_Numberseries4Terminal

    Inherits Fennoren.GenericWrapper
    
#Region "Generated Properties - L_Numberseries4Terminal"
    ''' <summary>
    ''' Backs TerminalNo. The public accessors reach it only through the IsAffected guard, while
    ''' SetFieldValuesToFieldMembers writes it directly and marks nothing dirty.
    ''' </summary>
    Private m_TerminalNo As Int32
    Public Property TerminalNo() As Int32
        Get
            If Not IsAffected Then
                Return m_TerminalNo
            End If
            Throw New NoCurrentL_Numberseries4TerminalException
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                ' A column already present in ExpressionParams under the same parameter name is
                ' rejected here, so one column never carries both an expression and a plain value.
                If ExpressionParams.ContainsKey("@param_TerminalNo") Then
                    Throw New Fennoren.ExpressionFoundException("TerminalNo")
                End If
                
                m_TerminalNo = Value
                
                ' DirtyFields and AssignmentParams are written through their indexers, so setting
                ' TerminalNo twice replaces the earlier entry instead of adding a second one.
                DirtyFields("TerminalNo") = "TerminalNo"
                AssignmentParams.Item("@param_TerminalNo") = Value
                
            Else
                Throw New NoCurrentL_Numberseries4TerminalException
            End If
        End Set
    End Property

    Private m_SeriesName As String
    Public Property SeriesName() As String
        Get
            If Not IsAffected Then
                Return m_SeriesName
            End If
            Throw New NoCurrentL_Numberseries4TerminalException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New Fennoren.ExpressionFoundException("SeriesName")
                End If
                
                m_SeriesName = Value
                
                DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams.Item("@param_SeriesName") = Value
                
            Else
                Throw New NoCurrentL_Numberseries4TerminalException
            End If
        End Set
    End Property

    Private m_LastBillNo As Int32
    Public Property LastBillNo() As Int32
        Get
            If Not IsAffected Then
                Return m_LastBillNo
            End If
            Throw New NoCurrentL_Numberseries4TerminalException
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillNo") Then
                    Throw New Fennoren.ExpressionFoundException("LastBillNo")
                End If
                
                m_LastBillNo = Value
                
                DirtyFields("LastBillNo") = "LastBillNo"
                AssignmentParams.Item("@param_LastBillNo") = Value
                
            Else
                Throw New NoCurrentL_Numberseries4TerminalException
            End If
        End Set
    End Property

    Private m_OrgCode As Int32
    Public Property OrgCode() As Int32
        Get
            If Not IsAffected Then
                Return m_OrgCode
            End If
            Throw New NoCurrentL_Numberseries4TerminalException
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrgCode") Then
                    Throw New Fennoren.ExpressionFoundException("OrgCode")
                End If
                
                m_OrgCode = Value
                
                DirtyFields("OrgCode") = "OrgCode"
                AssignmentParams.Item("@param_OrgCode") = Value
                
            Else
                Throw New NoCurrentL_Numberseries4TerminalException
            End If
        End Set
    End Property

#End Region
#Region "Properties"
#End Region
 
 #Region "Constructors and Members"
    ''' <summary>
    ''' Table is set only after the base constructor has returned, so anything the base constructor
    ''' does runs before Table holds "L_Numberseries4Terminal".
    ''' </summary>
    Protected Sub New(ByVal Connection as IDbConnection, Optional ByVal Transaction as IDbTransaction = nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "L_Numberseries4Terminal"
        
    End Sub
Protected Sub New(ByVal Condition As String, ByVal Connection as IDbConnection, Optional ByVal Transaction as IDbTransaction = nothing, Optional ByVal IsLockRequired as Boolean = false)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "L_Numberseries4Terminal"
        
    End Sub

#End Region

    ''' <summary>
    ''' Copies the reader's current row into the private fields and bypasses the setters, so nothing
    ''' is marked dirty. A NULL column leaves its field unchanged, which on a fresh instance means 0
    ''' or Nothing. Each named column must exist in the reader, because GetOrdinal fails for an
    ''' unknown name.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not (Reader).IsDBNull((Reader).GetOrdinal("TerminalNo")) Then
                Me.m_TerminalNo = CInt((Reader).GetValue((Reader).GetOrdinal("TerminalNo")))
            End If
            
            If Not (Reader).IsDBNull((Reader).GetOrdinal("SeriesName")) Then
                Me.m_SeriesName = CStr((Reader).GetValue((Reader).GetOrdinal("SeriesName")))
            End If
            
            If Not (Reader).IsDBNull((Reader).GetOrdinal("LastBillNo")) Then
                Me.m_LastBillNo = CInt((Reader).GetValue((Reader).GetOrdinal("LastBillNo")))
            End If
            
            If Not (Reader).IsDBNull((Reader).GetOrdinal("OrgCode")) Then
                Me.m_OrgCode = CInt((Reader).GetValue((Reader).GetOrdinal("OrgCode")))
            End If
            
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    
    ''' <summary>
    ''' Marks and queues every key of PropertyTable, but skips the setters' IsAffected and
    ''' ExpressionParams checks and leaves the private fields alone. A getter therefore still
    ''' returns the old value afterwards. An empty table changes nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String
        Try
        
            For Each PropertyName In PropertyTable.Keys
                
                Me.DirtyFields(Replace(PropertyName.ToString, " ", "")) = "" & Replace(PropertyName.ToString, " ", "") & ""
                ' Spaces are stripped from both the DirtyFields key and the parameter name. A key
                ' "Last Bill No" is recorded dirty as "LastBillNo" and queued as
                ' "@param_LastBillNo".
                Me.AssignmentParams.Item("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
                
            Next
             
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    
    ''' <summary>
    ''' Fills in the values of PropertyTable by reflection on the runtime type, so properties
    ''' declared in a subclass are found too. Type.GetProperty matches names case-sensitively, so
    ''' "terminalno" is not found.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String
        Dim [Property] As PropertyInfo
        Dim Instance As Type
        Dim LookupTable As New Hashtable
        Try
            Instance = Me.GetType
            
            ' The keys are copied first so that the loop below can write into PropertyTable
            ' without enumerating the same table it is changing.
            For Each PropertyName In PropertyTable.Keys
                LookupTable.Add(PropertyName, PropertyTable(PropertyName))
            Next
            
            For Each PropertyName In LookupTable.Keys
                [Property] = Instance.GetProperty(Replace(PropertyName, " ", ""))
                If [Property] IsNot Nothing Then
                    ' The value is stored under the caller's original key, spaces included. "Last
                    ' Bill No" is looked up as LastBillNo, but its value is written back under
                    ' "Last Bill No".
                    PropertyTable(PropertyName) = [Property].GetValue(Me, Nothing)
                Else
                    ' The first unknown name stops the loop, and any keys handled before it keep
                    ' the values already written.
                    Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type L_Numberseries4Terminal", Replace(PropertyName, " ", ""), "L_Numberseries4Terminal")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    
End Class
