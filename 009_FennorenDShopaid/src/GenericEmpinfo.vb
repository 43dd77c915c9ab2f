' Holds one row of the Empinfo table for concrete subclasses, keeping each column in a private
' field behind a property of the same name. Loading from an IDataReader writes the fields directly
' through SetFieldValuesToFieldMembers. Setters record each change in the inherited DirtyFields
' and AssignmentParams tables under "@param_" keys instead. Every getter and setter is blocked by
' the inherited IsAffected flag, which makes it throw NoCurrentEmpinfoException.
Imports System
Imports System.Data

''' <summary>
''' MustInherit with Protected constructors means instances exist only as subclasses.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericEmpinfo
    Inherits GenericWrapper

#Region "Member Variables"

    ''' <summary>
    ''' Fields keep their defaults, Nothing for strings and 0 for m_regno, until a reader or a
    ''' setter writes them. A NULL column never resets them.
    ''' </summary>
    Private m_ename As String
    Private m_regno As Int32
    Private m_age As String
    Private m_gender As String
    Private m_addr As String
    Private m_mob As String
    Private m_mail As String
    Private m_empdes As String


#End Region


#Region "Properties"


    ''' <summary>
    ''' All properties share this pattern. Access fails while IsAffected is True, and a setter fails
    ''' if the same column already has an expression parameter.
    ''' </summary>
    Public Property ename() As String
        Get
            If IsAffected = False Then
                Return m_ename
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ename") Then Throw New ExpressionFoundException("ename")
                m_ename = Value
                ' DirtyFields is keyed by the column name, so repeated sets leave one entry. The
                ' last value wins in AssignmentParams.
                DirtyFields("ename") = "ename"
                AssignmentParams("@param_ename") = Value
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Set
    End Property


    ''' <summary>
    ''' regno is the only Int32 column here, so its getter returns 0 rather than Nothing when no
    ''' value has been loaded.
    ''' </summary>
    Public Property regno() As Int32
        Get
            If IsAffected = False Then
                Return m_regno
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_regno") Then Throw New ExpressionFoundException("regno")
                m_regno = Value
                DirtyFields("regno") = "regno"
                AssignmentParams("@param_regno") = Value
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Set
    End Property


    ''' <summary>
    ''' age is stored as a String, so the value is kept as given with no numeric conversion.
    ''' </summary>
    Public Property age() As String
        Get
            If IsAffected = False Then
                Return m_age
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_age") Then Throw New ExpressionFoundException("age")
                m_age = Value
                DirtyFields("age") = "age"
                AssignmentParams("@param_age") = Value
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Set
    End Property


    Public Property gender() As String
        Get
            If IsAffected = False Then
                Return m_gender
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_gender") Then Throw New ExpressionFoundException("gender")
                m_gender = Value
                DirtyFields("gender") = "gender"
                AssignmentParams("@param_gender") = Value
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Set
    End Property


    Public Property addr() As String
        Get
            If IsAffected = False Then
                Return m_addr
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_addr") Then Throw New ExpressionFoundException("addr")
                m_addr = Value
                DirtyFields("addr") = "addr"
                AssignmentParams("@param_addr") = Value
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Set
    End Property


    Public Property mob() As String
        Get
            If IsAffected = False Then
                Return m_mob
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_mob") Then Throw New ExpressionFoundException("mob")
                m_mob = Value
                DirtyFields("mob") = "mob"
                AssignmentParams("@param_mob") = Value
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Set
    End Property


    Public Property mail() As String
        Get
            If IsAffected = False Then
                Return m_mail
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_mail") Then Throw New ExpressionFoundException("mail")
                m_mail = Value
                DirtyFields("mail") = "mail"
                AssignmentParams("@param_mail") = Value
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Set
    End Property


    Public Property empdes() As String
        Get
            If IsAffected = False Then
                Return m_empdes
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_empdes") Then Throw New ExpressionFoundException("empdes")
                m_empdes = Value
                DirtyFields("empdes") = "empdes"
                AssignmentParams("@param_empdes") = Value
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Set
    End Property


#End Region


#Region "Methods"

    ''' <summary>
    ''' Table is assigned after the base constructor returns, because VB requires the MyBase.New
    ''' call to come first.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "Empinfo"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base constructor unchanged. Only the
    ''' table name is added.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Empinfo"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the fields without calling the setters. Loaded values
    ''' are therefore neither marked dirty nor checked against IsAffected or ExpressionParams.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            ' GetOrdinal runs twice per column. A column name absent from the reader throws
            ' IndexOutOfRangeException and leaves the remaining fields unfilled.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ename")) Then m_ename = CType(Reader.GetValue(Reader.GetOrdinal("ename")), String)
            ' CType must be able to convert the regno value to Int32. A non-numeric or
            ' out-of-range value throws instead of being stored.
            If Not Reader.IsDBNull(Reader.GetOrdinal("regno")) Then m_regno = CType(Reader.GetValue(Reader.GetOrdinal("regno")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("age")) Then m_age = CType(Reader.GetValue(Reader.GetOrdinal("age")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("gender")) Then m_gender = CType(Reader.GetValue(Reader.GetOrdinal("gender")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("addr")) Then m_addr = CType(Reader.GetValue(Reader.GetOrdinal("addr")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("mob")) Then m_mob = CType(Reader.GetValue(Reader.GetOrdinal("mob")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("mail")) Then m_mail = CType(Reader.GetValue(Reader.GetOrdinal("mail")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("empdes")) Then m_empdes = CType(Reader.GetValue(Reader.GetOrdinal("empdes")), String)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


#End Region

End Class
