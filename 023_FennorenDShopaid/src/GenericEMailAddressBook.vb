' An abstract record wrapper over GenericWrapper maps rows of the EMailAddressBook table: an ID,
' FirstName, LastName, MailId, and created and modified stamps with their users. The constructors
' pass the connection, the optional transaction and, in the second form, a condition and a lock
' flag to the base class, then set table. SetFieldValuesToFieldMembers copies non-null columns
' from an IDataReader row into the fields. Each setter stores its value and records the column in
' DirtyFields and the value under an "@param_" key in AssignmentParams, unless ExpressionParams
' already holds that key. All accessors throw NoCurrentEMailAddressBookException once IsAffected
' is True.
Option Strict Off
Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren
Imports System
Imports System.ComponentModel

'**************************************************************************
'*                    Code Generator
'*
'* Class Name      : GenericEMailAddressBook
'* Timestamp       : 22-05-2024 20:27:02
'* Date Format     : dd-MM-yyyy
'**************************************************************************
'*************** Abstract class GenericEMailAddressBook *************
'<summary>
'This class is an abstract class and as such cannot be instantiated. Therefore it mandates inheritance and overriding of methods by its subclasses.
'It provides the Basic Wrapper Template Methods implementation for the subclass to override.
'</summary>
<Serializable()> _
Public MustInherit Class GenericEMailAddressBook
	Inherits Fennoren.GenericWrapper


    ' Data Field(s) Declaration


    Private m_ID As Integer


 
    Private m_FirstName As String


 
    Private m_LastName As String


 
    Private m_MailId As String


 
    ''' <summary>
    ''' DateTime is a value type, so a NULL CreatedOn column leaves DateTime.MinValue on a new
    ''' instance rather than Nothing; the same holds for m_ModifiedOn.
    ''' </summary>
    Private m_CreatedOn As DateTime


 
    Private m_CreatedBy As String


 
    Private m_ModifiedOn As DateTime


 
    Private m_ModifiedBy As String


    ' Property Section

    Public Property ID() As Integer
        Get
            ' The ID is returned only while IsAffected is False. Otherwise
            ' NoCurrentEMailAddressBookException is thrown.
            If Not IsAffected Then Return m_ID
            Throw New NoCurrentEMailAddressBookException
        End Get
        Set (ByVal Value As Integer)
            If Not IsAffected Then
                ' The expression check comes first, so a rejected assignment changes neither m_ID
                ' nor the DirtyFields and AssignmentParams entries.
                If ExpressionParams.ContainsKey("@param_ID") Then Throw New ExpressionFoundException("ID")
                m_ID = value
                DirtyFields.Item("ID") = "ID"
                ' Because the key matches the one tested above, a column gets either a plain value
                ' or an expression through this wrapper, never both via the setter.
                AssignmentParams.Item("@param_ID") = value
            Else
                Throw New NoCurrentEMailAddressBookException
            End If
        End Set
    End Property

 
    Public Property FirstName() As String
        Get
            If Not IsAffected Then Return m_FirstName
            Throw New NoCurrentEMailAddressBookException
        End Get
        Set (ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FirstName") Then Throw New ExpressionFoundException("FirstName")
                m_FirstName = value
                DirtyFields.Item("FirstName") = "FirstName"
                AssignmentParams.Item("@param_FirstName") = value
            Else
                Throw New NoCurrentEMailAddressBookException
            End If
        End Set
    End Property

 
    Public Property LastName() As String
        Get
            If Not IsAffected Then Return m_LastName
            Throw New NoCurrentEMailAddressBookException
        End Get
        Set (ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastName") Then Throw New ExpressionFoundException("LastName")
                m_LastName = value
                DirtyFields.Item("LastName") = "LastName"
                AssignmentParams.Item("@param_LastName") = value
            Else
                Throw New NoCurrentEMailAddressBookException
            End If
        End Set
    End Property

 
    Public Property MailId() As String
        Get
            If Not IsAffected Then Return m_MailId
            Throw New NoCurrentEMailAddressBookException
        End Get
        Set (ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MailId") Then Throw New ExpressionFoundException("MailId")
                ' MailId is stored as given; no format check on the text is made here.
                m_MailId = value
                DirtyFields.Item("MailId") = "MailId"
                AssignmentParams.Item("@param_MailId") = value
            Else
                Throw New NoCurrentEMailAddressBookException
            End If
        End Set
    End Property

 
    Public Property CreatedOn() As DateTime
        Get
            If Not IsAffected Then Return m_CreatedOn
            Throw New NoCurrentEMailAddressBookException
        End Get
        Set (ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedOn") Then Throw New ExpressionFoundException("CreatedOn")
                ' The DateTime is kept exactly as passed, with no rounding or time-zone change
                ' before it reaches AssignmentParams.
                m_CreatedOn = value
                DirtyFields.Item("CreatedOn") = "CreatedOn"
                AssignmentParams.Item("@param_CreatedOn") = value
            Else
                Throw New NoCurrentEMailAddressBookException
            End If
        End Set
    End Property

 
    Public Property CreatedBy() As String
        Get
            If Not IsAffected Then Return m_CreatedBy
            Throw New NoCurrentEMailAddressBookException
        End Get
        Set (ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedBy") Then Throw New ExpressionFoundException("CreatedBy")
                m_CreatedBy = value
                DirtyFields.Item("CreatedBy") = "CreatedBy"
                AssignmentParams.Item("@param_CreatedBy") = value
            Else
                Throw New NoCurrentEMailAddressBookException
            End If
        End Set
    End Property

 
    Public Property ModifiedOn() As DateTime
        Get
            If Not IsAffected Then Return m_ModifiedOn
            Throw New NoCurrentEMailAddressBookException
        End Get
        Set (ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedOn") Then Throw New ExpressionFoundException("ModifiedOn")
                m_ModifiedOn = value
                DirtyFields.Item("ModifiedOn") = "ModifiedOn"
                AssignmentParams.Item("@param_ModifiedOn") = value
            Else
                Throw New NoCurrentEMailAddressBookException
            End If
        End Set
    End Property

 
    Public Property ModifiedBy() As String
        Get
            If Not IsAffected Then Return m_ModifiedBy
            Throw New NoCurrentEMailAddressBookException
        End Get
        Set (ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedBy") Then Throw New ExpressionFoundException("ModifiedBy")
                ' ModifiedBy is set only when assigned. Nothing in this class updates it or
                ' ModifiedOn automatically when other properties change.
                m_ModifiedBy = value
                DirtyFields.Item("ModifiedBy") = "ModifiedBy"
                AssignmentParams.Item("@param_ModifiedBy") = value
            Else
                Throw New NoCurrentEMailAddressBookException
            End If
        End Set
    End Property


    ' Constructors

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New (Connection, Transaction)
        ' table is assigned after MyBase.New returns and names the EMailAddressBook table used in
        ' the missing-field message.
        table = "EMailAddressBook"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New (Condition, Connection, Transaction, IsLockRequired)
        table = "EMailAddressBook"
    End Sub


    ' Template Method Overridden Section


    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' All eight column names must exist in the reader. Fields are written directly, so loading
        ' marks nothing dirty and skips the IsAffected check.
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                m_ID = CType (Reader.GetValue(Reader.GetOrdinal("ID")), Integer)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstName")) Then
                m_FirstName = CType (Reader.GetValue(Reader.GetOrdinal("FirstName")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastName")) Then
                m_LastName = CType (Reader.GetValue(Reader.GetOrdinal("LastName")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MailId")) Then
                m_MailId = CType (Reader.GetValue(Reader.GetOrdinal("MailId")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedOn")) Then
                ' CType turns the boxed value into a DateTime. A value that cannot be converted
                ' raises InvalidCastException, and the general handler closes the reader for it.
                m_CreatedOn = CType (Reader.GetValue(Reader.GetOrdinal("CreatedOn")), DateTime)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedBy")) Then
                m_CreatedBy = CType (Reader.GetValue(Reader.GetOrdinal("CreatedBy")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedOn")) Then
                m_ModifiedOn = CType (Reader.GetValue(Reader.GetOrdinal("ModifiedOn")), DateTime)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedBy")) Then
                m_ModifiedBy = CType (Reader.GetValue(Reader.GetOrdinal("ModifiedBy")), String)

            End If
        Catch ex As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for an unknown column. The reader is
            ' closed first, then the failure is rethrown as an ApplicationException naming the
            ' table.
            Reader.Close()
            Throw New ApplicationException ("The Field " & ex.Message & " does not exist in table " & table)
        Catch ex As Exception
            ' Other exceptions also close the reader before being passed on, so the reader is
            ' closed after any failure in this method.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
'********************************************************************************************
