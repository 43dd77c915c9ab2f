' Wraps one row of the WindowsPrintDesign table with two typed properties, SettingNo and Design,
' built on GenericWrapper's shared state. Setters check IsAffected and ExpressionParams, then
' record the change in DirtyFields and AssignmentParams under an "@param_" key.
' SetFieldValuesToFieldMembers fills the private fields from a reader without going through the
' setters.
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericWindowsPrintDesign
    Inherits GenericWrapper
#Region "Generated Code"

#Region "Field Properties"
    Private m_SettingNo As Int32
    Public Property SettingNo() As Int32
        Get
            If Not IsAffected Then
                Return m_SettingNo
            Else
                Throw New NoCurrentWindowsPrintDesignException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                ' Rejects the literal assignment when "@param_SettingNo" is already in
                ' ExpressionParams, leaving the field and both change lists untouched.
                If ExpressionParams.ContainsKey("@param_SettingNo") Then
                    Throw New ExpressionFoundException("SettingNo")
                Else
                    m_SettingNo = Value
                    DirtyFields("SettingNo") = "SettingNo"
                    AssignmentParams("@param_SettingNo") = Value
                End If
            Else
                Throw New NoCurrentWindowsPrintDesignException
            End If
        End Set
    End Property

    Private m_Design As String
    Public Property Design() As String
        Get
            If Not IsAffected Then
                Return m_Design
            Else
                Throw New NoCurrentWindowsPrintDesignException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Design") Then
                    Throw New ExpressionFoundException("Design")
                Else
                    m_Design = Value
                    DirtyFields("Design") = "Design"
                    AssignmentParams("@param_Design") = Value
                End If
            Else
                Throw New NoCurrentWindowsPrintDesignException
            End If
        End Set
    End Property

#End Region


    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "WindowsPrintDesign"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "WindowsPrintDesign"
    End Sub

    ''' <summary>
    ''' Copies the current reader row by column name. A NULL column is skipped, so on a fresh
    ''' instance SettingNo stays 0 and Design stays Nothing.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("SettingNo")) Then m_SettingNo = CType(Reader.GetValue(Reader.GetOrdinal("SettingNo")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Design")) Then m_Design = CType(Reader.GetValue(Reader.GetOrdinal("Design")), String)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
