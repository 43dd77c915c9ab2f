' Holds one row of the CreditDebitMaster table as typed fields and records each change for the
' GenericWrapper base. Each property works only while IsAffected is False. Each setter refuses a
' column whose "@param_" key is already in ExpressionParams. Otherwise it stores the value, marks
' the column in DirtyFields and puts the value into AssignmentParams under "@param_" plus the
' column name. SetFieldValuesToFieldMembers fills the fields from a data reader row and skips NULL
' columns. SetProperties and GetProperties move values by name through a Hashtable: SetProperties
' writes straight into the change lists, and GetProperties reads through the property getters by
' reflection.
Option Explicit On

Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.DataAccess

Imports Fennoren.DShopaid.Utilities

''' <summary>
''' Only a derived class can be created, through the Protected constructors below; the Serializable
''' attribute lets the runtime's serializers process instances of the class.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCreditDebitMaster
    Inherits GenericWrapper

    ''' <summary>
    ''' Each m_ field mirrors the column of the same name. In this class only the property setters
    ''' and SetFieldValuesToFieldMembers write these fields, so SetProperties leaves them unchanged.
    ''' </summary>
    Private m_CreditDebitId As Integer
    Private m_Narration As String
    Private m_AccountType As String
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedByUser As String
    Private m_ModifiedByUser As String
    Private m_isActive As Boolean
    Private m_Mode As String
    Private m_ModifyinTransaction As Boolean

    Public Property CreditDebitId() As Integer

        Get
            If Not Me.IsAffected Then
                Return m_CreditDebitId
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' The key tested here must match the AssignmentParams key written below character
                ' for character; otherwise the check no longer guards the same parameter.
                If Me.ExpressionParams.ContainsKey("@param_CreditDebitId") Then
                    Throw New ExpressionFoundException("CreditDebitId")
                Else
                    m_CreditDebitId = Value
                    ' Both collections are written by key assignment, so setting the property
                    ' twice leaves one entry per column, and the second value replaces the first
                    ' in AssignmentParams.
                    Me.DirtyFields("CreditDebitId") = "CreditDebitId"

                    Me.AssignmentParams("@param_CreditDebitId") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If

        End Set

    End Property
    Public Property Narration() As String

        Get
            If Not Me.IsAffected Then
                Return m_Narration
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Narration") Then
                    Throw New ExpressionFoundException("Narration")
                Else
                    m_Narration = Value
                    Me.DirtyFields("Narration") = "Narration"

                    Me.AssignmentParams("@param_Narration") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If

        End Set

    End Property
    Public Property AccountType() As String

        Get
            If Not Me.IsAffected Then
                Return m_AccountType
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AccountType") Then
                    Throw New ExpressionFoundException("AccountType")
                Else
                    m_AccountType = Value
                    Me.DirtyFields("AccountType") = "AccountType"

                    Me.AssignmentParams("@param_AccountType") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If

        End Set

    End Property
    Public Property CreationDate() As DateTime

        Get
            If Not Me.IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    Me.DirtyFields("CreationDate") = "CreationDate"

                    Me.AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If

        End Set

    End Property
    Public Property ModifiedDate() As DateTime

        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    Me.DirtyFields("ModifiedDate") = "ModifiedDate"

                    Me.AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If

        End Set

    End Property
    Public Property CreatedByUser() As String

        Get
            If Not Me.IsAffected Then
                Return m_CreatedByUser
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedByUser") Then
                    Throw New ExpressionFoundException("CreatedByUser")
                Else
                    m_CreatedByUser = Value
                    Me.DirtyFields("CreatedByUser") = "CreatedByUser"

                    Me.AssignmentParams("@param_CreatedByUser") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If

        End Set

    End Property
    Public Property ModifiedByUser() As String

        Get
            If Not Me.IsAffected Then
                Return m_ModifiedByUser
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedByUser") Then
                    Throw New ExpressionFoundException("ModifiedByUser")
                Else
                    m_ModifiedByUser = Value
                    Me.DirtyFields("ModifiedByUser") = "ModifiedByUser"

                    Me.AssignmentParams("@param_ModifiedByUser") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If

        End Set

    End Property
    ''' <summary>
    ''' The lower-case name matters, because GetProperties looks names up with case-sensitive
    ''' reflection: a Hashtable key "IsActive" does not find this property, but "isActive" does.
    ''' </summary>
    Public Property isActive() As Boolean

        Get
            If Not Me.IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    Me.DirtyFields("isActive") = "isActive"

                    Me.AssignmentParams("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If

        End Set

    End Property
    Public Property Mode() As String

        Get
            If Not Me.IsAffected Then
                Return m_Mode
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Mode") Then
                    Throw New ExpressionFoundException("Mode")
                Else
                    m_Mode = Value
                    Me.DirtyFields("Mode") = "Mode"

                    Me.AssignmentParams("@param_Mode") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If

        End Set

    End Property
    Public Property ModifyinTransaction() As Boolean

        Get
            If Not Me.IsAffected Then
                Return m_ModifyinTransaction
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifyinTransaction") Then
                    Throw New ExpressionFoundException("ModifyinTransaction")
                Else
                    m_ModifyinTransaction = Value
                    Me.DirtyFields("ModifyinTransaction") = "ModifyinTransaction"

                    Me.AssignmentParams("@param_ModifyinTransaction") = Value
                End If
            Else
                Throw New NoCurrentCreditDebitMasterException()
            End If

        End Set

    End Property

    ''' <summary>
    ''' Table is assigned only after the base constructor returns, so any work done inside that
    ''' constructor runs before the table name is set. A derived constructor runs later and can
    ''' assign Table again.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "CreditDebitMaster"
    End Sub
    ''' <summary>
    ''' Condition and IsLockRequired are passed unchanged to GenericWrapper; as in the other
    ''' constructor, Table is set after the base constructor finishes.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "CreditDebitMaster"

    End Sub
    ''' <summary>
    ''' Copies the reader's current row into the m_ fields by column name. It writes the fields
    ''' directly, so nothing is added to DirtyFields or AssignmentParams and IsAffected is not
    ''' checked. All ten columns must be in the result set, because GetOrdinal fails on an unknown
    ''' name. A derived class that overrides this should call MyBase so these fields are still
    ''' loaded.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' A NULL column leaves its field untouched rather than clearing it. A value from an
            ' earlier row survives, and a field that was never set keeps its type default: 0,
            ' False, Nothing or DateTime.MinValue.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditDebitId")) Then
                ' CType converts the boxed value, so a compatible numeric column also loads. A
                ' value that cannot become an Integer raises an exception, which the Catch below
                ' passes on.
                m_CreditDebitId = CType(Reader.GetValue(Reader.GetOrdinal("CreditDebitId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Narration")) Then
                m_Narration = CType(Reader.GetValue(Reader.GetOrdinal("Narration")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AccountType")) Then
                m_AccountType = CType(Reader.GetValue(Reader.GetOrdinal("AccountType")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) Then
                m_CreatedByUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedByUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then
                m_ModifiedByUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                ' A SQL bit column arrives as Boolean. CType also turns a numeric 0 into False and
                ' any other number into True.
                m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Mode")) Then
                m_Mode = CType(Reader.GetValue(Reader.GetOrdinal("Mode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifyinTransaction")) Then
                m_ModifyinTransaction = CType(Reader.GetValue(Reader.GetOrdinal("ModifyinTransaction")), Boolean)
            End If


        Catch ex As Exception

            ' Fields assigned before the failing column keep their new values; nothing is undone
            ' before the exception leaves.
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Marks each Hashtable key as changed and queues its value, without touching the m_ fields,
    ''' IsAffected or ExpressionParams. The getters therefore still return the old values, and an
    ''' existing expression for the column is not refused. Keys are not checked against the class's
    ''' properties.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim PropName As String
            For Each PropName In PropertyTable.Keys
                ' The DirtyFields key keeps any spaces, but the parameter name drops them. For the
                ' key "Account Type", DirtyFields gets "Account Type" and AssignmentParams gets
                ' "@param_AccountType".
                Me.DirtyFields(PropName) = PropName & ""
                ' The value is stored as given, with no conversion to the property's type. For
                ' example, a string "5" for CreditDebitId stays a string in AssignmentParams.
                Me.AssignmentParams("@param_" & Replace(PropName.ToString, " ", "")) = PropertyTable(PropName)
            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' The caller lists the wanted names as keys of PropertyTable. Each value is replaced in place
    ''' with the result of the matching public property getter, so the same Hashtable comes back
    ''' holding the current values.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim ht As New Hashtable
        Dim PropName As String
        Try
            Dim mytype As Type = Me.GetType
            ' Keys are copied to a second Hashtable first, because assigning into PropertyTable
            ' while enumerating its own Keys would invalidate that enumerator.
            For Each PropName In PropertyTable.Keys
                ht.Add(PropName, PropertyTable(PropName))
            Next
            For Each PropName In ht.Keys
                ' Spaces are stripped and the name is matched case-sensitively on Me.GetType, so
                ' "Account Type" finds AccountType, and public properties declared by a derived
                ' class are found too.
                Dim myProp As System.Reflection.PropertyInfo = mytype.GetProperty(Replace(PropName, " ", ""))
                If Not myProp Is Nothing Then
                    ' The getter runs here, so while IsAffected is True this throws
                    ' NoCurrentCreditDebitMasterException. Hashtable order is not defined, so
                    ' which keys were already updated is not predictable.
                    PropertyTable(PropName) = myProp.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop and leaves PropertyTable partly updated. The
                    ' message names CreditDebitMaster even when Me is a derived type.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropName, " ", "") & " in type CreditDebitMaster" _
                                                       , Replace(PropName, " ", ""), "CreditDebitMaster")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
