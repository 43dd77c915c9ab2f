' Holds one ReasonMaster row as typed properties and records edits in the inherited DirtyFields
' and AssignmentParams tables for GenericWrapper. Values arrive from an IDataReader through
' SetFieldValuesToFieldMembers, from individual setters, or in bulk through SetProperties.
' GetProperties reads them back out through reflection. All property access requires the inherited
' IsAffected flag to be False.
Option Explicit On
Option Strict On

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.data
Imports System.text

Imports Fennoren

<Serializable()> Public MustInherit Class GenericReasonMaster
   Inherits GenericWrapper


#Region " Class Member Declarations "
   ''' <summary>
   ''' Id stays 0 until it is set or loaded, and a null Id column leaves it at that value.
   ''' </summary>
   Private m_Id As Integer
   Private m_Reason, m_CreatedbyUser, m_ModifiedbyUser As String
   Private m_isActive As Boolean
   Private m_CreationDate, m_ModifiedDate As Date
#End Region 'Class Member Declarations


   Public Property Id() As Integer
      Get
         If IsAffected = False Then
            Return m_Id
         Else
           Throw New NoCurrentReasonMasterException
         End If
      End Get
      Set(ByVal Value As Integer)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_Id")) Then
               Throw New ExpressionFoundException("Id")
            End If
            m_Id = Value
            ' Writing the same DirtyFields key again simply overwrites the entry, so repeated
            ' assignments never create duplicates.
            DirtyFields("Id") = "Id"
            AssignmentParams("@param_Id") = Value
         Else
             Throw New NoCurrentReasonMasterException
         End If
      End Set
   End Property


   Public Property Reason() As String
      Get
         If IsAffected = False Then
            Return m_Reason
         Else
           Throw New NoCurrentReasonMasterException
         End If
      End Get
      Set(ByVal Value As String)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_Reason")) Then
               Throw New ExpressionFoundException("Reason")
            End If
            m_Reason = Value
            DirtyFields("Reason") = "Reason"
            AssignmentParams("@param_Reason") = Value
         Else
             Throw New NoCurrentReasonMasterException
         End If
      End Set
   End Property


   Public Property CreatedbyUser() As String
      Get
         If IsAffected = False Then
            Return m_CreatedbyUser
         Else
           Throw New NoCurrentReasonMasterException
         End If
      End Get
      Set(ByVal Value As String)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_CreatedbyUser")) Then
               Throw New ExpressionFoundException("CreatedbyUser")
            End If
            m_CreatedbyUser = Value
            DirtyFields("CreatedbyUser") = "CreatedbyUser"
            AssignmentParams("@param_CreatedbyUser") = Value
         Else
             Throw New NoCurrentReasonMasterException
         End If
      End Set
   End Property


   Public Property CreationDate() As Date
      Get
         If IsAffected = False Then
            Return m_CreationDate
         Else
           Throw New NoCurrentReasonMasterException
         End If
      End Get
      Set(ByVal Value As Date)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_CreationDate")) Then
               Throw New ExpressionFoundException("CreationDate")
            End If
            m_CreationDate = Value
            DirtyFields("CreationDate") = "CreationDate"
            AssignmentParams("@param_CreationDate") = Value
         Else
             Throw New NoCurrentReasonMasterException
         End If
      End Set
   End Property


   Public Property ModifiedbyUser() As String
      Get
         If IsAffected = False Then
            Return m_ModifiedbyUser
         Else
           Throw New NoCurrentReasonMasterException
         End If
      End Get
      Set(ByVal Value As String)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_ModifiedbyUser")) Then
               Throw New ExpressionFoundException("ModifiedbyUser")
            End If
            m_ModifiedbyUser = Value
            DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
            AssignmentParams("@param_ModifiedbyUser") = Value
         Else
             Throw New NoCurrentReasonMasterException
         End If
      End Set
   End Property


   Public Property ModifiedDate() As Date
      Get
         If IsAffected = False Then
            Return m_ModifiedDate
         Else
           Throw New NoCurrentReasonMasterException
         End If
      End Get
      Set(ByVal Value As Date)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_ModifiedDate")) Then
               Throw New ExpressionFoundException("ModifiedDate")
            End If
            m_ModifiedDate = Value
            DirtyFields("ModifiedDate") = "ModifiedDate"
            AssignmentParams("@param_ModifiedDate") = Value
         Else
             Throw New NoCurrentReasonMasterException
         End If
      End Set
   End Property


   Public Property isActive() As Boolean
      Get
         If IsAffected = False Then
            Return m_isActive
         Else
           Throw New NoCurrentReasonMasterException
         End If
      End Get
      Set(ByVal Value As Boolean)
         If (IsAffected = False) Then
            If (ExpressionParams.ContainsKey("@param_isActive")) Then
               Throw New ExpressionFoundException("isActive")
            End If
            m_isActive = Value
            DirtyFields("isActive") = "isActive"
            AssignmentParams("@param_isActive") = Value
         Else
             Throw New NoCurrentReasonMasterException
         End If
      End Set
   End Property


   ''' <summary>
   ''' Both overloads set the same table name. The second one hands Condition and IsLockRequired to
   ''' GenericWrapper unchanged.
   ''' </summary>
   Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
      MyBase.New(Connection, Transaction)
      Table = "ReasonMaster"
   End Sub

   Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
      MyBase.New(Condition, Connection, Transaction, IsLockRequired)
      Table = "ReasonMaster"
   End sub


   ''' <summary>
   ''' Loads the seven columns one after another. The first missing or unconvertible column stops
   ''' the load, so earlier fields are already updated and later ones keep their old values.
   ''' </summary>
   Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
      Try
         If (Reader.IsDBNull(Reader.GetOrdinal("Id")) = False) Then
            m_Id = CInt(Reader.GetValue(Reader.GetOrdinal("Id")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("Reason")) = False) Then
            m_Reason = CStr(Reader.GetValue(Reader.GetOrdinal("Reason")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) = False) Then
            m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) = False) Then
            ' CDate only unboxes a value that is already a DateTime, but a string column would be
            ' parsed using the current culture.
            m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) = False) Then
            m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) = False) Then
            m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
         End If
         If (Reader.IsDBNull(Reader.GetOrdinal("isActive")) = False) Then
            m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
         End If
      Catch e As IndexOutOfRangeException
         ' The reader is closed on both failure paths before the exception leaves, so a caller
         ' looping over rows cannot call Read on it afterwards.
         Reader.close()
         ' The new exception carries only this text; the original IndexOutOfRangeException is not
         ' attached as its inner exception.
         Throw New ApplicationException("The Field " & e.Message & " does not exist in table " & Table)
     Catch ex As Exception
         Reader.close()
         Throw ex
      End Try
   End Sub

   ''' <summary>
   ''' This is the bulk counterpart of the setters. Keys with spaces are accepted, and values go
   ''' straight into the change tables without any type check. The backing fields, IsAffected and
   ''' ExpressionParams are neither consulted nor updated, so the getter for a column still returns
   ''' its old field value.
   ''' </summary>
   Public Sub SetProperties(ByVal PropertyTable As Hashtable)
      Try
         Dim strKey As String
         For Each strKey In PropertyTable.Keys
            ' Spaces are removed from both the parameter name and the dirty field. Key "Modified
            ' Date" gives dirty field "ModifiedDate" and parameter "@param_ModifiedDate".
            DirtyFields(Replace(strKey.ToString(), " ", "")) = String.Concat("", Replace(strKey.ToString(), " ", ""), "")
            ' A Nothing value in the Hashtable is stored in AssignmentParams as it is.
            AssignmentParams("@param_" & Replace(strKey.ToString(), " ", "")) = PropertyTable(strKey)
         Next
      Catch ex As Exception
         Throw ex
      End Try
   End Sub


   ''' <summary>
   ''' Works the same way as the reflection-based reader on the Reason wrapper, but an unknown key
   ''' is reported against ReasonMaster. Spaces are stripped only for the lookup, and results go
   ''' back under the original key.
   ''' </summary>
   Public Sub GetProperties(ByRef PropertyTable As Hashtable)
      Try
         Dim strKey As String
         Dim PropInfo As System.Reflection.PropertyInfo
         Dim TypeInfo As System.Type
         Dim KeyTable As New Hashtable
         TypeInfo = Me.GetType()

         ' Takes a snapshot of the keys so that the next loop can update PropertyTable without
         ' breaking an active enumeration.
         For Each strKey In PropertyTable.Keys
            KeyTable.Add(strKey, PropertyTable(strKey))
         Next
         For Each strKey In KeyTable.Keys
            ' The lookup is case-sensitive. A key such as "Is Active" becomes "IsActive" and finds
            ' nothing, because the property is spelled isActive.
            PropInfo = TypeInfo.GetProperty(Replace(strKey, " ", ""))
            If PropInfo Is Nothing = False Then
               PropertyTable(strKey) = PropInfo.GetValue(Me, Nothing)
            Else
               ' The message, the property name and the type name all use the space-free key. For
               ' example, "Created by User" is reported as "CreatedbyUser".
               Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(strKey, " ", "") & " in type ReasonMaster", Replace(strKey, " ", ""), "ReasonMaster")
            End If
         Next
      Catch ex As Exception
         Throw ex
      End Try
   End Sub

End Class
