' Maps one row of the Empinfo table onto eight typed fields for a class derived from
' Fennoren.GenericWrapper. SetFieldValuesToFieldMembers loads values by copying reader columns
' into the private m_ fields. Reads go through the property getters. Writes go through setters
' that store the value, record the column in DirtyFields and put the value into AssignmentParams
' under "@param_" plus the column name. Every getter and setter first checks IsAffected and throws
' NoCurrentEmpinfoException when it is True. The class is MustInherit with Protected constructors,
' so it can only be created through a derived class.
Imports Fennoren
Imports System
Imports System.Data
<Serializable()> Public MustInherit Class GenericEmpinfo
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' The backing fields hold the last loaded or assigned value. A DBNull column at load time
    ''' leaves its field untouched, which is Nothing for a String on a fresh instance.
    ''' </summary>
    Private m_ename As String
    ''' <summary>
    ''' regno is the only non-String field here, so a NULL regno leaves 0 and cannot be told apart
    ''' from a stored zero.
    ''' </summary>
    Private m_regno As Integer
    Private m_age As String
    Private m_gender As String
    Private m_addr As String
    Private m_mob As String
    Private m_mail As String
    Private m_empdes As String


    Public Property ename() As String
        Get
            If Me.IsAffected = False Then
                Return m_ename
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ename") = True Then
                    Throw New Fennoren.ExpressionFoundException("ename")
                Else
                    m_ename = NewValue
                    ' Key and value are both the column name, so assigning ename twice leaves one
                    ' DirtyFields entry, and the second value overwrites the first in
                    ' AssignmentParams.
                    DirtyFields("ename") = "ename"
                    AssignmentParams("@param_ename") = NewValue
                End If
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Set

    End Property

    Public Property regno() As Integer
        Get
            If Me.IsAffected = False Then
                Return m_regno
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Get
        Set(ByVal NewValue As Integer)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_regno") = True Then
                    Throw New Fennoren.ExpressionFoundException("regno")
                Else
                    m_regno = NewValue
                    DirtyFields("regno") = "regno"
                    AssignmentParams("@param_regno") = NewValue
                End If
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Set

    End Property

    Public Property age() As String
        Get
            If Me.IsAffected = False Then
                Return m_age
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_age") = True Then
                    Throw New Fennoren.ExpressionFoundException("age")
                Else
                    m_age = NewValue
                    DirtyFields("age") = "age"
                    AssignmentParams("@param_age") = NewValue
                End If
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Set

    End Property

    Public Property gender() As String
        Get
            If Me.IsAffected = False Then
                Return m_gender
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_gender") = True Then
                    Throw New Fennoren.ExpressionFoundException("gender")
                Else
                    m_gender = NewValue
                    DirtyFields("gender") = "gender"
                    AssignmentParams("@param_gender") = NewValue
                End If
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Set

    End Property

    Public Property addr() As String
        Get
            If Me.IsAffected = False Then
                Return m_addr
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_addr") = True Then
                    Throw New Fennoren.ExpressionFoundException("addr")
                Else
                    m_addr = NewValue
                    DirtyFields("addr") = "addr"
                    AssignmentParams("@param_addr") = NewValue
                End If
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Set

    End Property

    Public Property mob() As String
        Get
            If Me.IsAffected = False Then
                Return m_mob
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_mob") = True Then
                    Throw New Fennoren.ExpressionFoundException("mob")
                Else
                    m_mob = NewValue
                    DirtyFields("mob") = "mob"
                    AssignmentParams("@param_mob") = NewValue
                End If
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Set

    End Property

    Public Property mail() As String
        Get
            If Me.IsAffected = False Then
                Return m_mail
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_mail") = True Then
                    Throw New Fennoren.ExpressionFoundException("mail")
                Else
                    m_mail = NewValue
                    DirtyFields("mail") = "mail"
                    AssignmentParams("@param_mail") = NewValue
                End If
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Set

    End Property

    Public Property empdes() As String
        Get
            If Me.IsAffected = False Then
                Return m_empdes
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Get
        Set(ByVal NewValue As String)
            If Me.IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_empdes") = True Then
                    Throw New Fennoren.ExpressionFoundException("empdes")
                Else
                    m_empdes = NewValue
                    DirtyFields("empdes") = "empdes"
                    AssignmentParams("@param_empdes") = NewValue
                End If
            Else
                Throw New NoCurrentEmpinfoException
            End If
        End Set

    End Property


    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so it is "Empinfo" for every later member
    ''' that reads it, including the error message in SetFieldValuesToFieldMembers.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "Empinfo"
    End Sub

    ''' <summary>
    ''' Passes Condition, Connection, Transaction and IsLockRequired unchanged to the base
    ''' constructor; this class adds only the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "Empinfo"
    End Sub

    ''' <summary>
    ''' Overridable so a derived class can load extra columns. The reader must already be positioned
    ''' on a row, since every column is read from its current record.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Columns are found by name, so their order in the query does not matter. A DBNull
            ' value skips the assignment and leaves the field as it was. GetValue returns Object,
            ' and the assignment converts it to the field's type at run time, so an unconvertible
            ' value, such as text in the regno column, throws and reaches the general Catch below.
            If Reader.IsDBNull(Reader.GetOrdinal("ename")) = False Then
                m_ename = Reader.GetValue(Reader.GetOrdinal("ename"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("regno")) = False Then
                m_regno = Reader.GetValue(Reader.GetOrdinal("regno"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("age")) = False Then
                m_age = Reader.GetValue(Reader.GetOrdinal("age"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("gender")) = False Then
                m_gender = Reader.GetValue(Reader.GetOrdinal("gender"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("addr")) = False Then
                m_addr = Reader.GetValue(Reader.GetOrdinal("addr"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("mob")) = False Then
                m_mob = Reader.GetValue(Reader.GetOrdinal("mob"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("mail")) = False Then
                m_mail = Reader.GetValue(Reader.GetOrdinal("mail"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("empdes")) = False Then
                m_empdes = Reader.GetValue(Reader.GetOrdinal("empdes"))
            End If

        Catch ex As System.IndexOutOfRangeException
            ' The reader is closed before either rethrow, so a failed load never leaves it open,
            ' and the caller cannot read further from it.
            Reader.Close()
            ' GetOrdinal throws IndexOutOfRangeException when a named column is absent from the
            ' result set. That exception is turned into an ApplicationException naming Table, for
            ' example ending "does not exist in table Empinfo".
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As System.Exception
            Reader.Close()
            Throw ex
        End Try

    End Sub


End Class
