' Maps one row of the CallEntryDetails table onto typed fields that derived classes use through
' the GenericWrapper base. Rows come in through SetFieldValuesToFieldMembers, which copies each
' non-null column from an IDataReader into its backing field and marks nothing as changed. Writes
' go through the property setters instead. Each setter stores the value and records the column in
' DirtyFields, with its value in AssignmentParams under an "@param_" key. Both of these are
' members inherited from GenericWrapper. Every getter and setter first checks IsAffected and
' throws NoCurrentCallEntryDetailException when it is True, and a setter refuses a column that
' already has an entry in ExpressionParams.
Imports Fennoren
Imports System.Data

''' <summary>
''' Represents a logical, programming view of information stored in the CallEntryDetails table
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCallEntryDetail
    Inherits GenericWrapper

#Region " Private Variables "
    ''' <summary>
    ''' Backing fields, one per column, filled by SetFieldValuesToFieldMembers or by the setters. A
    ''' column read as DBNull leaves its field unchanged, so on a fresh instance it keeps the type
    ''' default: 0, Nothing, False, or the default Date.
    ''' </summary>
    Private m_VisitNo As Integer
    Private m_VisitDate As Date
    Private m_ExecutiveName As String
    Private m_TimeIn As Date
    Private m_TimeOut As Date
    Private m_VisitType As Integer
    Private m_PurposeOfVisit As String
    Private m_Solutiongiven As String
    Private m_WorkStatus As Integer
    Private m_FeedBack As String
    Private m_PaymentDetails As String
    Private m_CDIssued As Boolean
    Private m_UserName As String
    Private m_LastModifiedDate As Date
    Private m_LastModifedUser As String
#End Region

    ''' <summary>
    ''' Gets or sets the value of VisitNo
    ''' </summary>
    ''' <value>An Integer value</value>
    Public Property VisitNo() As Integer
        Get
            ' The same guard opens every getter and setter in this class. While IsAffected is
            ' True, no column can be read or written, and callers get
            ' NoCurrentCallEntryDetailException instead of a stale field value.
            If Not Me.IsAffected Then
                Return Me.m_VisitNo

            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The IsAffected check comes before the ExpressionParams check, so a blocked instance
            ' always reports NoCurrentCallEntryDetailException even when an expression exists for
            ' the column.
            If Not Me.IsAffected Then
                ' A column registered in ExpressionParams under the same "@param_" key cannot also
                ' take a plain value. The setter throws ExpressionFoundException with the column
                ' name and leaves the field, DirtyFields and AssignmentParams untouched.
                If Me.ExpressionParams.ContainsKey("@param_VisitNo") Then
                    Throw New ExpressionFoundException("VisitNo")
                Else
                    Me.m_VisitNo = Value

                    ' Both entries are keyed so that repeat assignments overwrite rather than add.
                    ' Setting VisitNo to 5 and then to 7 leaves one DirtyFields entry "VisitNo"
                    ' and AssignmentParams("@param_VisitNo") = 7. The three strings (the reader
                    ' column name, the DirtyFields key and the "@param_" key) must stay in step if
                    ' a column is renamed.
                    Me.DirtyFields("VisitNo") = "VisitNo"
                    Me.AssignmentParams("@param_VisitNo") = Value
                End If
            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of VisitDate
    ''' </summary>
    ''' <value>An Date value</value>
    Public Property VisitDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_VisitDate

            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_VisitDate") Then
                    Throw New ExpressionFoundException("VisitDate")
                Else
                    ' The full Date is stored, time part included; nothing here truncates it to a
                    ' day.
                    Me.m_VisitDate = Value

                    Me.DirtyFields("VisitDate") = "VisitDate"
                    Me.AssignmentParams("@param_VisitDate") = Value
                End If
            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of ExecutiveName
    ''' </summary>
    ''' <value>An String value</value>
    Public Property ExecutiveName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ExecutiveName

            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ExecutiveName") Then
                    Throw New ExpressionFoundException("ExecutiveName")
                Else
                    ' Any string is accepted, including Nothing and the empty string; no length or
                    ' content check is made before it is recorded.
                    Me.m_ExecutiveName = Value

                    Me.DirtyFields("ExecutiveName") = "ExecutiveName"
                    Me.AssignmentParams("@param_ExecutiveName") = Value
                End If
            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of TimeIn
    ''' </summary>
    ''' <value>An Date value</value>
    Public Property TimeIn() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_TimeIn

            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TimeIn") Then
                    Throw New ExpressionFoundException("TimeIn")
                Else
                    Me.m_TimeIn = Value

                    Me.DirtyFields("TimeIn") = "TimeIn"
                    Me.AssignmentParams("@param_TimeIn") = Value
                End If
            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of TimeOut
    ''' </summary>
    ''' <value>An Date value</value>
    Public Property TimeOut() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_TimeOut

            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_TimeOut") Then
                    Throw New ExpressionFoundException("TimeOut")
                Else
                    ' The value is stored as given and is not compared with TimeIn.
                    Me.m_TimeOut = Value

                    Me.DirtyFields("TimeOut") = "TimeOut"
                    Me.AssignmentParams("@param_TimeOut") = Value
                End If
            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of VisitType
    ''' </summary>
    ''' <value>An Integer value</value>
    Public Property VisitType() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_VisitType

            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_VisitType") Then
                    Throw New ExpressionFoundException("VisitType")
                Else
                    ' Any Integer is accepted, including zero and negative numbers; the setter
                    ' applies no range check.
                    Me.m_VisitType = Value

                    Me.DirtyFields("VisitType") = "VisitType"
                    Me.AssignmentParams("@param_VisitType") = Value
                End If
            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of PurposeOfVisit
    ''' </summary>
    ''' <value>An String value</value>
    Public Property PurposeOfVisit() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_PurposeOfVisit

            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PurposeOfVisit") Then
                    Throw New ExpressionFoundException("PurposeOfVisit")
                Else
                    Me.m_PurposeOfVisit = Value

                    Me.DirtyFields("PurposeOfVisit") = "PurposeOfVisit"
                    Me.AssignmentParams("@param_PurposeOfVisit") = Value
                End If
            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of Solutiongiven
    ''' </summary>
    ''' <value>An String value</value>
    Public Property Solutiongiven() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Solutiongiven

            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Solutiongiven") Then
                    Throw New ExpressionFoundException("Solutiongiven")
                Else
                    Me.m_Solutiongiven = Value

                    Me.DirtyFields("Solutiongiven") = "Solutiongiven"
                    Me.AssignmentParams("@param_Solutiongiven") = Value
                End If
            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of WorkStatus
    ''' </summary>
    ''' <value>An Integer value</value>
    Public Property WorkStatus() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_WorkStatus

            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_WorkStatus") Then
                    Throw New ExpressionFoundException("WorkStatus")
                Else
                    Me.m_WorkStatus = Value

                    Me.DirtyFields("WorkStatus") = "WorkStatus"
                    Me.AssignmentParams("@param_WorkStatus") = Value
                End If
            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of FeedBack
    ''' </summary>
    ''' <value>An String value</value>
    Public Property FeedBack() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_FeedBack

            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FeedBack") Then
                    Throw New ExpressionFoundException("FeedBack")
                Else
                    Me.m_FeedBack = Value

                    Me.DirtyFields("FeedBack") = "FeedBack"
                    Me.AssignmentParams("@param_FeedBack") = Value
                End If
            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of PaymentDetails
    ''' </summary>
    ''' <value>An String value</value>
    Public Property PaymentDetails() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_PaymentDetails

            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PaymentDetails") Then
                    Throw New ExpressionFoundException("PaymentDetails")
                Else
                    Me.m_PaymentDetails = Value

                    Me.DirtyFields("PaymentDetails") = "PaymentDetails"
                    Me.AssignmentParams("@param_PaymentDetails") = Value
                End If
            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of CDIssued
    ''' </summary>
    ''' <value>An Boolean value</value>
    Public Property CDIssued() As Boolean
        Get
            If Not Me.IsAffected Then
                Return Me.m_CDIssued

            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CDIssued") Then
                    Throw New ExpressionFoundException("CDIssued")
                Else
                    ' The Boolean goes into AssignmentParams as a boxed Boolean, like the other
                    ' value types here.
                    Me.m_CDIssued = Value

                    Me.DirtyFields("CDIssued") = "CDIssued"
                    Me.AssignmentParams("@param_CDIssued") = Value
                End If
            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of UserName
    ''' </summary>
    ''' <value>An String value</value>
    Public Property UserName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_UserName

            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    Me.m_UserName = Value

                    Me.DirtyFields("UserName") = "UserName"
                    Me.AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of LastModifiedDate
    ''' </summary>
    ''' <value>An Date value</value>
    Public Property LastModifiedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return Me.m_LastModifiedDate

            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LastModifiedDate") Then
                    Throw New ExpressionFoundException("LastModifiedDate")
                Else
                    Me.m_LastModifiedDate = Value

                    ' LastModifiedDate is written only when a caller sets it; no code in this
                    ' class sets it automatically on a change.
                    Me.DirtyFields("LastModifiedDate") = "LastModifiedDate"
                    Me.AssignmentParams("@param_LastModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of LastModifedUser
    ''' </summary>
    ''' <value>An String value</value>
    Public Property LastModifedUser() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_LastModifedUser

            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LastModifedUser") Then
                    Throw New ExpressionFoundException("LastModifedUser")
                Else
                    ' The property, field, reader column and parameter key all use the spelling
                    ' LastModifedUser, and all four must match for loading and assignment to line
                    ' up.
                    Me.m_LastModifedUser = Value

                    Me.DirtyFields("LastModifedUser") = "LastModifedUser"
                    Me.AssignmentParams("@param_LastModifedUser") = Value
                End If
            Else
                Throw New NoCurrentCallEntryDetailException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Initializes a new instance of the GenericCallEntryDetail class
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Table is assigned only after the base constructor has returned, so the base constructor
        ' itself runs before Table holds "CallEntryDetails". Every later call on the instance sees
        ' the table name.
        MyBase.New(Connection, Transaction)
        Me.Table = "CallEntryDetails"
    End Sub
    ''' <summary>
    ''' Initializes a new instance of the GenericCallEntryDetail class
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired are passed unchanged to GenericWrapper. Table
        ' is set afterward here as well.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "CallEntryDetails"
    End Sub

#Region " Database Specific methods "


    ''' <summary>
    ''' Sets the values from the resultset to the field members of this instance
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Copies one reader row into the backing fields in column order. The caller must have
        ' positioned the reader on a row. On success the reader is left open for the caller. On
        ' any exception this method closes it before rethrowing, and any fields already copied
        ' keep their new values.
        Try
            ' GetOrdinal finds the column by name, so the order of columns in the query does not
            ' matter. A DBNull value is skipped, and the field keeps whatever it held before.
            If Not Reader.IsDBNull(Reader.GetOrdinal("VisitNo")) Then
                ' CType on an Object performs a Visual Basic runtime conversion, so a compatible
                ' numeric column type still converts. A value such as 3000000000 exceeds the
                ' Integer range, raises an OverflowException, and is handled by the general catch.
                Me.m_VisitNo = CType(Reader.GetValue(Reader.GetOrdinal("VisitNo")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VisitDate")) Then
                Me.m_VisitDate = CType(Reader.GetValue(Reader.GetOrdinal("VisitDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExecutiveName")) Then
                Me.m_ExecutiveName = CType(Reader.GetValue(Reader.GetOrdinal("ExecutiveName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TimeIn")) Then
                Me.m_TimeIn = CType(Reader.GetValue(Reader.GetOrdinal("TimeIn")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TimeOut")) Then
                Me.m_TimeOut = CType(Reader.GetValue(Reader.GetOrdinal("TimeOut")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VisitType")) Then
                Me.m_VisitType = CType(Reader.GetValue(Reader.GetOrdinal("VisitType")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurposeOfVisit")) Then
                Me.m_PurposeOfVisit = CType(Reader.GetValue(Reader.GetOrdinal("PurposeOfVisit")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Solutiongiven")) Then
                Me.m_Solutiongiven = CType(Reader.GetValue(Reader.GetOrdinal("Solutiongiven")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("WorkStatus")) Then
                Me.m_WorkStatus = CType(Reader.GetValue(Reader.GetOrdinal("WorkStatus")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FeedBack")) Then
                Me.m_FeedBack = CType(Reader.GetValue(Reader.GetOrdinal("FeedBack")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentDetails")) Then
                Me.m_PaymentDetails = CType(Reader.GetValue(Reader.GetOrdinal("PaymentDetails")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CDIssued")) Then
                ' The CType conversion to Boolean accepts a bit column, and also accepts a numeric
                ' column, where any non-zero value becomes True.
                Me.m_CDIssued = CType(Reader.GetValue(Reader.GetOrdinal("CDIssued")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                Me.m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate")) Then
                Me.m_LastModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifedUser")) Then
                Me.m_LastModifedUser = CType(Reader.GetValue(Reader.GetOrdinal("LastModifedUser")), String)
            End If
        Catch e As IndexOutOfRangeException
            ' The usual IDataReader providers throw IndexOutOfRangeException from GetOrdinal when
            ' a name is missing. The reader is closed first, then the failure is reported as an
            ' ApplicationException whose text includes the original message and the table name.
            Reader.Close()
            Throw New ApplicationException("The Field " & e.Message & " does not exist in table " & Me.Table)
        Catch e As Exception
            ' Any other failure, such as an invalid cast from CType, also closes the reader before
            ' the exception propagates.
            Reader.Close()
            Throw e
        End Try
    End Sub

#End Region
End Class
