Imports System.Data.SqlClient
Imports Fennoren
<Serializable()> _
Public MustInherit Class GenericPasswordHistory
    Inherits GenericWrapper
#Region "Data Members"
#Region "Public Members"
    ''' <summary>
    ''' Both the reader loader and the property setters write these fields, and the getters return
    ''' them as they are.
    ''' </summary>
    Private m_Userid As String
    Private m_Oldpassword As String
    Private m_Newpassword As String
    Private m_Passwordchangeddate As DateTime
#End Region
#Region "Private Members"
#End Region
#End Region
#Region "Properties"
#Region "Public Properties"

    Public Property Userid() As String
        Get
            ' The IsAffected check comes first in get and set alike, so no value is read or
            ' written while it is True.
            If Not Me.IsAffected Then
                Return m_Userid
            Else
                Throw New NoCurrentPasswordHistoryException()
            End If
        End Get
        Set(Value As String)
            If Not Me.IsAffected Then
                ' This check runs before any state changes, so a set rejected with
                ' ExpressionFoundException leaves the field, DirtyFields and AssignmentParams as
                ' they were.
                If ExpressionParams.ContainsKey("@param_Userid") Then
                    Throw New ExpressionFoundException("Userid")
                Else
                    m_Userid = Value
                    ' DirtyFields uses the bare property name as key, but AssignmentParams and
                    ' ExpressionParams use "@param_" plus that name. The two key forms must match
                    ' exactly for the expression check to block the right column.
                    DirtyFields("Userid") = "Userid"
                    ' Setting the same property twice leaves one DirtyFields entry, and
                    ' AssignmentParams keeps only the last value.
                    AssignmentParams("@param_Userid") = Value
                End If

            Else
                Throw New NoCurrentPasswordHistoryException()
            End If

        End Set
    End Property
    Public Property Oldpassword() As String
        Get
            If Not Me.IsAffected Then
                Return m_Oldpassword
            Else
                Throw New NoCurrentPasswordHistoryException()
            End If
        End Get
        Set(Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Oldpassword") Then
                    Throw New ExpressionFoundException("Oldpassword")
                Else
                    m_Oldpassword = Value
                    DirtyFields("Oldpassword") = "Oldpassword"
                    AssignmentParams("@param_Oldpassword") = Value
                End If

            Else
                Throw New NoCurrentPasswordHistoryException()
            End If

        End Set
    End Property
    Public Property Newpassword() As String
        Get
            If Not Me.IsAffected Then
                Return m_Newpassword
            Else
                Throw New NoCurrentPasswordHistoryException()
            End If
        End Get
        Set(Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Newpassword") Then
                    Throw New ExpressionFoundException("Newpassword")
                Else
                    m_Newpassword = Value
                    DirtyFields("Newpassword") = "Newpassword"
                    AssignmentParams("@param_Newpassword") = Value
                End If

            Else
                Throw New NoCurrentPasswordHistoryException()
            End If

        End Set
    End Property
    Public Property Passwordchangeddate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_Passwordchangeddate
            Else
                Throw New NoCurrentPasswordHistoryException()
            End If
        End Get
        Set(Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Passwordchangeddate") Then
                    Throw New ExpressionFoundException("Passwordchangeddate")
                Else
                    ' For a value assigned here, the dirty entry is "Passwordchangeddate" and the
                    ' parameter key is "@param_Passwordchangeddate".
                    m_Passwordchangeddate = Value
                    DirtyFields("Passwordchangeddate") = "Passwordchangeddate"
                    AssignmentParams("@param_Passwordchangeddate") = Value
                End If

            Else
                Throw New NoCurrentPasswordHistoryException()
            End If

        End Set
    End Property
#End Region
#Region "Private Properties"
#End Region
#End Region
#Region "Constructor"
    Protected Sub New(Connection As Data.IDbConnection, Optional Transaction As Data.IDbTransaction = Nothing)
        ' Table is set only after the base constructor has returned.
        MyBase.new(Connection, Transaction)
        Table = "PasswordHistory"
    End Sub
    ''' <summary>
    ''' Always passes False for IsLockRequired, so this constructor cannot request a lock for this
    ''' table.
    ''' </summary>
    Protected Sub New(Condition As String, Connection As Data.IDbConnection, Optional Transaction As Data.IDbTransaction = Nothing)
        ' Condition is handed to the base constructor unchanged, and Table is then set the same
        ' way as in the other constructor.
        MyBase.new(Condition, Connection, Transaction, False)
        Table = "PasswordHistory"
    End Sub
#End Region
#Region "Methods"
#Region "Private Methods"
    ''' <summary>
    ''' Loading fills the m_ fields only, so nothing becomes dirty. A NULL column keeps the field's
    ''' previous value. On a fresh object that is Nothing for the strings and DateTime.MinValue for
    ''' the date. A column missing from the reader makes GetOrdinal throw IndexOutOfRangeException.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(Reader As IDataReader)

        Try
            ' Each column is looked up by name twice, once for the NULL test and once for the
            ' value. A non-NULL value arrives as Object and is converted implicitly to the field's
            ' type, so a value that cannot convert raises an exception here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Userid")) Then
                m_Userid = Reader.GetValue(Reader.GetOrdinal("Userid"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Oldpassword")) Then
                m_Oldpassword = Reader.GetValue(Reader.GetOrdinal("Oldpassword"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Newpassword")) Then
                m_Newpassword = Reader.GetValue(Reader.GetOrdinal("Newpassword"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Passwordchangeddate")) Then
                ' The reader's value must convert to DateTime, or the conversion throws before the
                ' field changes.
                m_Passwordchangeddate = Reader.GetValue(Reader.GetOrdinal("Passwordchangeddate"))
            End If

        Catch ex As Exception
            ' Any failure from GetOrdinal, IsDBNull, GetValue or a conversion reaches the caller
            ' as the same exception object. Fields assigned before the failure keep their new
            ' values.
            Throw ex
        End Try
    End Sub
#End Region
#End Region
End Class
