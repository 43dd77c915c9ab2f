' Maps one row of the EMailAddressBook table onto eight fields (an Integer ID, five Strings and
' two Dates) for use by the GenericWrapper base. The constructors fix the table name.
' SetFieldValuesToFieldMembers loads the fields from a reader without flagging them as changed.
' Each property setter records its column in DirtyFields and its value under "@param_" plus the
' column name in AssignmentParams. All access is blocked with NoCurrentEMailAddressBookException
' while IsAffected is True, and a setter throws ExpressionFoundException if its parameter key is
' already in ExpressionParams.
Option Explicit On 

''' <summary>
''' Serializable, and MustInherit so that only derived classes create instances, through the
''' protected constructors.
''' </summary>
<System.Serializable()> _
Public MustInherit Class GenericEMailAddressBook

    Inherits GenericWrapper

#Region "Declarations"

    ''' <summary>
    ''' The Date fields default to midnight on 1 January 0001 and the Strings to Nothing; a NULL
    ''' column on load leaves them at whatever they held before.
    ''' </summary>
    Private m_ID As Integer
    Private m_FirstName As String
    Private m_LastName As String
    Private m_MailId As String
    Private m_CreatedOn As Date
    Private m_CreatedBy As String
    Private m_ModifiedOn As Date
    Private m_ModifiedBy As String


#End Region

#Region "Properties"

    ''' <summary>
    ''' Each property checks IsAffected first, and in the setter then checks ExpressionParams before
    ''' it assigns the field and writes DirtyFields and AssignmentParams.
    ''' </summary>
    Public Property ID() As Integer
        Get
            If Not Me.IsAffected Then

                Return m_ID

            Else

                Throw New NoCurrentEMailAddressBookException

            End If
        End Get

        Set(ByVal Value As Integer)

            If Not Me.IsAffected Then

                ' Because this test precedes the assignment, a rejected ID leaves m_ID and both
                ' collections unchanged.
                If ExpressionParams.ContainsKey("@param_ID") = True Then

                    Throw New ExpressionFoundException("ID")

                End If

                ' Example: setting ID to 42 gives m_ID = 42, DirtyFields("ID") = "ID" and
                ' AssignmentParams("@param_ID") = 42. Setting it again replaces the value under
                ' the same keys.
                Me.m_ID = Value
                DirtyFields("ID") = "ID"
                AssignmentParams("@param_ID") = Value

            Else

                Throw New NoCurrentEMailAddressBookException

            End If
        End Set

    End Property

    Public Property FirstName() As String
        Get
            If Not Me.IsAffected Then

                Return m_FirstName

            Else

                Throw New NoCurrentEMailAddressBookException

            End If
        End Get

        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_FirstName") = True Then

                    Throw New ExpressionFoundException("FirstName")

                End If

                Me.m_FirstName = Value
                DirtyFields("FirstName") = "FirstName"
                AssignmentParams("@param_FirstName") = Value

            Else

                Throw New NoCurrentEMailAddressBookException

            End If
        End Set

    End Property

    Public Property LastName() As String
        Get
            If Not Me.IsAffected Then

                Return m_LastName

            Else

                Throw New NoCurrentEMailAddressBookException

            End If
        End Get

        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_LastName") = True Then

                    Throw New ExpressionFoundException("LastName")

                End If

                Me.m_LastName = Value
                DirtyFields("LastName") = "LastName"
                AssignmentParams("@param_LastName") = Value

            Else

                Throw New NoCurrentEMailAddressBookException

            End If
        End Set

    End Property

    ''' <summary>
    ''' MailId is stored and recorded as given; nothing in this class checks its format, and a
    ''' Nothing value is accepted.
    ''' </summary>
    Public Property MailId() As String
        Get
            If Not Me.IsAffected Then

                Return m_MailId

            Else

                Throw New NoCurrentEMailAddressBookException

            End If
        End Get

        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_MailId") = True Then

                    Throw New ExpressionFoundException("MailId")

                End If

                Me.m_MailId = Value
                DirtyFields("MailId") = "MailId"
                AssignmentParams("@param_MailId") = Value

            Else

                Throw New NoCurrentEMailAddressBookException

            End If
        End Set

    End Property

    ''' <summary>
    ''' Nothing in this class fills CreatedOn, CreatedBy, ModifiedOn or ModifiedBy automatically.
    ''' Callers assign them like any other column, and a later assignment overwrites the earlier
    ''' parameter value.
    ''' </summary>
    Public Property CreatedOn() As Date
        Get
            If Not Me.IsAffected Then

                Return m_CreatedOn

            Else

                Throw New NoCurrentEMailAddressBookException

            End If
        End Get

        Set(ByVal Value As Date)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_CreatedOn") = True Then

                    Throw New ExpressionFoundException("CreatedOn")

                End If

                Me.m_CreatedOn = Value
                DirtyFields("CreatedOn") = "CreatedOn"
                AssignmentParams("@param_CreatedOn") = Value

            Else

                Throw New NoCurrentEMailAddressBookException

            End If
        End Set

    End Property

    Public Property CreatedBy() As String
        Get
            If Not Me.IsAffected Then

                Return m_CreatedBy

            Else

                Throw New NoCurrentEMailAddressBookException

            End If
        End Get

        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_CreatedBy") = True Then

                    Throw New ExpressionFoundException("CreatedBy")

                End If

                Me.m_CreatedBy = Value
                DirtyFields("CreatedBy") = "CreatedBy"
                AssignmentParams("@param_CreatedBy") = Value

            Else

                Throw New NoCurrentEMailAddressBookException

            End If
        End Set

    End Property

    Public Property ModifiedOn() As Date
        Get
            If Not Me.IsAffected Then

                Return m_ModifiedOn

            Else

                Throw New NoCurrentEMailAddressBookException

            End If
        End Get

        Set(ByVal Value As Date)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_ModifiedOn") = True Then

                    Throw New ExpressionFoundException("ModifiedOn")

                End If

                Me.m_ModifiedOn = Value
                DirtyFields("ModifiedOn") = "ModifiedOn"
                AssignmentParams("@param_ModifiedOn") = Value

            Else

                Throw New NoCurrentEMailAddressBookException

            End If
        End Set

    End Property

    Public Property ModifiedBy() As String
        Get
            If Not Me.IsAffected Then

                Return m_ModifiedBy

            Else

                Throw New NoCurrentEMailAddressBookException

            End If
        End Get

        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_ModifiedBy") = True Then

                    Throw New ExpressionFoundException("ModifiedBy")

                End If

                Me.m_ModifiedBy = Value
                DirtyFields("ModifiedBy") = "ModifiedBy"
                AssignmentParams("@param_ModifiedBy") = Value

            Else

                Throw New NoCurrentEMailAddressBookException

            End If
        End Set

    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Passes the connection and the optional transaction to the base wrapper, then sets Table once
    ''' the base constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Me.Table = "EMailAddressBook"

    End Sub

    ''' <summary>
    ''' Also forwards Condition and IsLockRequired unchanged to the base constructor. The
    ''' transaction defaults to Nothing and the lock flag to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "EMailAddressBook"

    End Sub

#End Region

#Region "Protected Functions"

    ''' <summary>
    ''' Fills the fields from the reader's current row by column name, so all eight columns must be
    ''' present and the reader must already be on a row. The setters are bypassed, which keeps a
    ''' freshly loaded object free of dirty fields and assignment parameters.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then

                Me.m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstName")) Then

                Me.m_FirstName = CType(Reader.GetValue(Reader.GetOrdinal("FirstName")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastName")) Then

                Me.m_LastName = CType(Reader.GetValue(Reader.GetOrdinal("LastName")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MailId")) Then

                Me.m_MailId = CType(Reader.GetValue(Reader.GetOrdinal("MailId")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedOn")) Then

                ' A non-NULL CreatedOn must convert to Date through CType; a NULL leaves
                ' m_CreatedOn at its prior value, such as the Date default on a new object.
                Me.m_CreatedOn = CType(Reader.GetValue(Reader.GetOrdinal("CreatedOn")), Date)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedBy")) Then

                Me.m_CreatedBy = CType(Reader.GetValue(Reader.GetOrdinal("CreatedBy")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedOn")) Then

                Me.m_ModifiedOn = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedOn")), Date)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedBy")) Then

                Me.m_ModifiedBy = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedBy")), String)

            End If

        Catch ex As System.Exception

            ' Any exception propagates to the caller, and fields assigned before it keep their new
            ' values.
            Throw ex

        End Try
    End Sub

#End Region

End Class
