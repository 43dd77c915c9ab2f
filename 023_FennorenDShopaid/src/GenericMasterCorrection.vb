Imports Fennoren
Imports System.Data.OleDb
Imports System.Data
<Serializable()> _
    Public MustInherit Class GenericMasterCorrection
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing fields are written by the setters and by SetFieldValuesToFieldMembers. Until one of
    ''' those runs they keep their type defaults: 0, Nothing, or the Date default.
    ''' </summary>
    Private m_SNo As Integer

    Private m_FormID As Integer

    Private m_FieldID As String

    Private m_FieldName As String

    Private m_username As String

    Private m_LastAccessedTime As Date

    Public Property SNo() As Integer
        Get
            ' The getter returns the member only while IsAffected is False. Otherwise it throws
            ' instead of handing back the held value.
            If Not IsAffected Then
                Return m_SNo
            Else
                Throw New NoCurrentMasterCorrectionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A field already bound to an expression in ExpressionParams cannot also take a
                ' plain value. The check runs before anything is stored, so a refused assignment
                ' leaves the member, DirtyFields and AssignmentParams untouched.
                If ExpressionParams.ContainsKey("@param_SNo") Then
                    Throw New ExpressionFoundException("SNo")
                End If
                m_SNo = Value
                ' The column name goes into DirtyFields and the value into AssignmentParams under
                ' the matching '@param_' key. Both use the indexer, so setting SNo to 3 and then 7
                ' leaves one entry holding 7 rather than two entries.
                DirtyFields.Item("SNo") = "SNo"
                AssignmentParams.Item("@param_SNo") = Value
            Else
                Throw New NoCurrentMasterCorrectionException
            End If
        End Set
    End Property

    Public Property FormID() As Integer
        Get
            If Not IsAffected Then
                Return m_FormID
            Else
                Throw New NoCurrentMasterCorrectionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FormID") Then
                    Throw New ExpressionFoundException("FormID")
                End If
                m_FormID = Value
                DirtyFields.Item("FormID") = "FormID"
                AssignmentParams.Item("@param_FormID") = Value
            Else
                Throw New NoCurrentMasterCorrectionException
            End If
        End Set
    End Property

    Public Property FieldID() As String
        Get
            If Not IsAffected Then
                Return m_FieldID
            Else
                Throw New NoCurrentMasterCorrectionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FieldID") Then
                    Throw New ExpressionFoundException("FieldID")
                End If
                ' FieldID is held as a String, unlike FormID, so its parameter value is a string
                ' too.
                m_FieldID = Value
                DirtyFields.Item("FieldID") = "FieldID"
                AssignmentParams.Item("@param_FieldID") = Value
            Else
                Throw New NoCurrentMasterCorrectionException
            End If
        End Set
    End Property

    Public Property FieldName() As String
        Get
            If Not IsAffected Then
                Return m_FieldName
            Else
                Throw New NoCurrentMasterCorrectionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FieldName") Then
                    Throw New ExpressionFoundException("FieldName")
                End If
                m_FieldName = Value
                DirtyFields.Item("FieldName") = "FieldName"
                AssignmentParams.Item("@param_FieldName") = Value
            Else
                Throw New NoCurrentMasterCorrectionException
            End If
        End Set
    End Property

    Public Property username() As String
        Get
            If Not IsAffected Then
                Return m_username
            Else
                Throw New NoCurrentMasterCorrectionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_username") Then
                    Throw New ExpressionFoundException("username")
                End If
                m_username = Value
                DirtyFields.Item("username") = "username"
                AssignmentParams.Item("@param_username") = Value
            Else
                Throw New NoCurrentMasterCorrectionException
            End If
        End Set
    End Property

    Public Property LastAccessedTime() As Date
        Get
            If Not IsAffected Then
                Return m_LastAccessedTime
            Else
                Throw New NoCurrentMasterCorrectionException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastAccessedTime") Then
                    Throw New ExpressionFoundException("LastAccessedTime")
                End If
                m_LastAccessedTime = Value
                DirtyFields.Item("LastAccessedTime") = "LastAccessedTime"
                AssignmentParams.Item("@param_LastAccessedTime") = Value
            Else
                Throw New NoCurrentMasterCorrectionException
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New returns, so whatever the base constructor does
        ' runs before Table names mastercorrections.
        Me.Table = "mastercorrections"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired pass unchanged to the base constructor; this
        ' class adds only the table name.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "mastercorrections"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row straight into the members, bypassing the setters. Loading
    ''' therefore marks no field dirty, adds no assignment param and never checks IsAffected. The
    ''' reader must already be positioned on a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try 'try to load values of fields to the field members
            ' A DBNull column is skipped, so its member keeps whatever it held: on a fresh object
            ' a null username stays Nothing and a null SNo stays 0.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SNo")) Then
                ' GetValue returns Object, which is converted implicitly to the member's type. A
                ' value that cannot convert throws InvalidCastException, which falls to the
                ' general handler below.
                m_SNo = Reader.GetValue(Reader.GetOrdinal("SNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FormID")) Then
                m_FormID = Reader.GetValue(Reader.GetOrdinal("FormID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FieldID")) Then
                m_FieldID = Reader.GetValue(Reader.GetOrdinal("FieldID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FieldName")) Then
                m_FieldName = Reader.GetValue(Reader.GetOrdinal("FieldName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("username")) Then
                m_username = Reader.GetValue(Reader.GetOrdinal("username"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastAccessedTime")) Then
                m_LastAccessedTime = Reader.GetValue(Reader.GetOrdinal("LastAccessedTime"))
            End If
        Catch ex As IndexOutOfRangeException
            ' The reader is closed on both failure paths before rethrowing, so the caller gets a
            ' closed reader back after any error.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
