' Maps one row of the CodeGenerationLogic table onto three string properties through
' Fennoren.GenericWrapper. SetFieldValuesToFieldMembers fills the fields from a reader, and the
' getters return them. Each setter stores its value and records it in the base class's DirtyFields
' and AssignmentParams, unless IsAffected is True or an expression is already registered for that
' column.
Imports System

<Serializable()> _
Public MustInherit Class GenericCodeGenerationLogic
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' The strings start as Nothing, and a NULL column on load leaves them unchanged.
    ''' </summary>
    Private m_ModuleName As String
    Private m_FieldName As String
    Private m_Logic As String


    ''' <summary>
    ''' Both accessors throw NoCurrentCodeGenerationLogicException while MyBase.IsAffected is True,
    ''' and the other two properties follow the same rule.
    ''' </summary>
    Public Property ModuleName() As String
        Get
            If MyBase.IsAffected = False Then
                Return m_ModuleName
            Else
                Throw New NoCurrentCodeGenerationLogicException
            End If
        End Get
        Set(ByVal Value As String)
            If MyBase.IsAffected = False Then
                ' If an expression is already registered for ModuleName,
                ' ExpressionFoundException("ModuleName") is thrown and no value is recorded.
                If MyBase.ExpressionParams.ContainsKey("@param_ModuleName") Then
                    Throw New ExpressionFoundException("ModuleName")
                Else
                    m_ModuleName = Value
                    MyBase.DirtyFields("ModuleName") = "ModuleName"
                    MyBase.AssignmentParams("@param_ModuleName") = Value

                End If
            Else
                Throw New NoCurrentCodeGenerationLogicException
            End If
        End Set
    End Property

    Public Property FieldName() As String
        Get
            If MyBase.IsAffected = False Then
                Return m_FieldName
            Else
                Throw New NoCurrentCodeGenerationLogicException
            End If
        End Get
        Set(ByVal Value As String)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_FieldName") Then
                    Throw New ExpressionFoundException("FieldName")
                Else
                    m_FieldName = Value
                    MyBase.DirtyFields("FieldName") = "FieldName"
                    MyBase.AssignmentParams("@param_FieldName") = Value

                End If
            Else
                Throw New NoCurrentCodeGenerationLogicException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Logic is stored as an unchecked String, and nothing in this class reads or interprets its
    ''' content.
    ''' </summary>
    Public Property Logic() As String
        Get
            If MyBase.IsAffected = False Then
                Return m_Logic
            Else
                Throw New NoCurrentCodeGenerationLogicException
            End If
        End Get
        Set(ByVal Value As String)
            If MyBase.IsAffected = False Then
                If MyBase.ExpressionParams.ContainsKey("@param_Logic") Then
                    Throw New ExpressionFoundException("Logic")
                Else
                    m_Logic = Value
                    MyBase.DirtyFields("Logic") = "Logic"
                    MyBase.AssignmentParams("@param_Logic") = Value

                End If
            Else
                Throw New NoCurrentCodeGenerationLogicException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is assigned "CodeGenerationLogic" after the base constructor returns, and the other
    ''' constructor does the same.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "CodeGenerationLogic"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "CodeGenerationLogic"
    End Sub


    ''' <summary>
    ''' Loads by column name, skipping NULLs. A missing column makes GetOrdinal throw, and the
    ''' exception reaches the caller with the reader still open.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleName")) Then
                m_ModuleName = Reader.GetValue(Reader.GetOrdinal("ModuleName"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FieldName")) Then
                m_FieldName = Reader.GetValue(Reader.GetOrdinal("FieldName"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Logic")) Then
                m_Logic = Reader.GetValue(Reader.GetOrdinal("Logic"))
            End If

        Catch ex As Exception
            Throw ex

        End Try
    End Sub

End Class
