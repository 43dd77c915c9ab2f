Option Strict On
Option Explicit On

Imports System.Data
Imports Fennoren.Win.Shopaid.Exceptions
Imports System.Linq.Expressions

'''<summary>
''' Generic class for ResetNumber object.
'''</summary>
<Serializable()> _
Public MustInherit Class GenericResetNumber
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Fields keep their type defaults until a non-NULL column is read into them.
    ''' </summary>
    Private m_SeriesName As String
    Private m_LastBillNo As Integer
    ''' <summary>
    ''' A NULL LastResetDate leaves Date's default, midnight on 1 January 0001, rather than an
    ''' empty value.
    ''' </summary>
    Private m_LastResetDate As Date
    Private m_UserName As String

    '''<summary>
    ''' Accessor for underlying property in table: ResetNumber Field: SeriesName
    '''</summary>
    Public Property SeriesName() As String
        Get
            ' Reading throws NoCurrentResetNumberException while IsAffected is True. Every
            ' accessor here repeats the guard.
            If Not IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentResetNumberException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                ' A column already bound to an expression cannot also take a literal value.
                ' The "@param_" key must match the AssignmentParams key written below.
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = value
                    DirtyFields.Item("SeriesName") = "SeriesName"
                    AssignmentParams.Item("@param_SeriesName") = value
                End If
            Else
                Throw New NoCurrentResetNumberException
            End If
        End Set
    End Property

    '''<summary>
    ''' Accessor for underlying property in table: ResetNumber Field: LastBillNo
    '''</summary>
    Public Property LastBillNo() As Integer
        Get
            If Not IsAffected Then
                Return m_LastBillNo
            Else
                Throw New NoCurrentResetNumberException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillNo") Then
                    Throw New ExpressionFoundException("LastBillNo")
                Else
                    m_LastBillNo = value
                    DirtyFields.Item("LastBillNo") = "LastBillNo"
                    ' LastBillNo is stored as given. No range or ordering against earlier bill
                    ' numbers is enforced here.
                    AssignmentParams.Item("@param_LastBillNo") = value
                End If
            Else
                Throw New NoCurrentResetNumberException
            End If
        End Set
    End Property

    '''<summary>
    ''' Accessor for underlying property in table: ResetNumber Field: LastResetDate
    '''</summary>
    Public Property LastResetDate() As Date
        Get
            If Not IsAffected Then
                Return m_LastResetDate
            Else
                Throw New NoCurrentResetNumberException
            End If
        End Get
        Set(ByVal value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastResetDate") Then
                    Throw New ExpressionFoundException("LastResetDate")
                Else
                    m_LastResetDate = value
                    DirtyFields.Item("LastResetDate") = "LastResetDate"
                    AssignmentParams.Item("@param_LastResetDate") = value
                End If
            Else
                Throw New NoCurrentResetNumberException
            End If
        End Set
    End Property

    '''<summary>
    ''' Accessor for underlying property in table: ResetNumber Field: UserName
    '''</summary>
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentResetNumberException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = value
                    DirtyFields.Item("UserName") = "UserName"
                    AssignmentParams.Item("@param_UserName") = value
                End If
            Else
                Throw New NoCurrentResetNumberException
            End If
        End Set
    End Property

    '''<summary>
    ''' Constructor for ResetNumber, creates object for new record.
    '''</summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor has returned.
        Table = "ResetNumber"
    End Sub

    '''<summary>
    ''' Constructor for ResetNumber, using the condition to retrieve an existing record and populate the object's properties.
    '''</summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ResetNumber"
    End Sub

    '''<summary>
    ''' Populates object properties with the contents of an active IDataReader.
    '''</summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        'Reader.GetOrdinal(String columnName) - returns the column index of the given columnName
        'Reader.IsDBNull(int colIndex) - checks if the field value is NULL
        'Reader.GetValue(int colIndex) - returns the value of the field given the column index.

        Try
            ' A column missing from the result set makes GetOrdinal throw
            ' IndexOutOfRangeException, caught below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillNo")) Then m_LastBillNo = CInt(Reader.GetValue(Reader.GetOrdinal("LastBillNo")))
            ' CDate accepts a date value or a string it can parse. Anything else fails and
            ' takes the general catch.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastResetDate")) Then m_LastResetDate = CDate(Reader.GetValue(Reader.GetOrdinal("LastResetDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
        Catch ex As System.IndexOutOfRangeException
            ' This catch must precede the general one. On both paths the reader is closed
            ' before the exception leaves.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist" & " in table " & Table)
        Catch ex As System.Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
