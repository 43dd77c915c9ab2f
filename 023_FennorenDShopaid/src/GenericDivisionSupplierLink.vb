<Serializable()> Public MustInherit Class GenericDivisionSupplierLink

    Inherits Fennoren.GenericWrapper

    Private m_DivisionCode As String
    Private m_SupplierCode As String
    Private m_Priority As Integer
    Private m_ModifiedUser As String
    Private m_ModifiedDate As Date


    Public Property DivisionCode() As String
        Get
            ' This guard is shared by every getter and setter in the class: while IsAffected is
            ' True, reading or writing any column throws NoCurrentDivisionSupplierLinkException
            ' and leaves the field untouched.
            If IsAffected = False Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentDivisionSupplierLinkException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                ' A column already bound in ExpressionParams under the same "@param_" key cannot
                ' also take a plain value. The key spelling here must match the one used there, or
                ' ContainsKey finds nothing and the check passes.
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New Fennoren.ExpressionFoundException("DivisionCode")
                Else
                    m_DivisionCode = Value
                    ' The column name, the "@param_" key and the reader column in
                    ' SetFieldValuesToFieldMembers must all be renamed together.
                    DirtyFields("DivisionCode") = "DivisionCode"
                    AssignmentParams("@param_DivisionCode") = Value
                End If
            Else
                Throw New NoCurrentDivisionSupplierLinkException
            End If

        End Set
    End Property
    Public Property SupplierCode() As String
        Get
            If IsAffected = False Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentDivisionSupplierLinkException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New Fennoren.ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = Value
                    DirtyFields("SupplierCode") = "SupplierCode"
                    AssignmentParams("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentDivisionSupplierLinkException
            End If

        End Set
    End Property
    Public Property Priority() As Integer
        Get
            If IsAffected = False Then
                Return m_Priority
            Else
                Throw New NoCurrentDivisionSupplierLinkException
            End If
        End Get

        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Priority") Then
                    Throw New Fennoren.ExpressionFoundException("Priority")
                Else
                    m_Priority = Value
                    DirtyFields("Priority") = "Priority"
                    AssignmentParams("@param_Priority") = Value
                End If
            Else
                Throw New NoCurrentDivisionSupplierLinkException
            End If

        End Set
    End Property
    Public Property ModifiedUser() As String
        Get
            If IsAffected = False Then
                Return m_ModifiedUser
            Else
                Throw New NoCurrentDivisionSupplierLinkException
            End If
        End Get

        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedUser") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedUser")
                Else
                    m_ModifiedUser = Value
                    DirtyFields("ModifiedUser") = "ModifiedUser"
                    AssignmentParams("@param_ModifiedUser") = Value
                End If
            Else
                Throw New NoCurrentDivisionSupplierLinkException
            End If

        End Set
    End Property
    Public Property ModifiedDate() As Date
        Get
            If IsAffected = False Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentDivisionSupplierLinkException
            End If
        End Get

        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentDivisionSupplierLinkException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Table is assigned only after the base constructor returns, and the missing-column message in
    ''' SetFieldValuesToFieldMembers reads it.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "DivisionSupplierLink"
    End Sub

    ''' <summary>
    ''' The condition, transaction and lock flag go to GenericWrapper unchanged; this constructor
    ''' adds only the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "DivisionSupplierLink"
    End Sub


    ''' <summary>
    ''' Copies one reader row straight into the backing fields and bypasses the setters. As a
    ''' result, nothing is marked dirty and neither IsAffected nor ExpressionParams is consulted. A
    ''' NULL column leaves its field as it was: Nothing for the strings and 0 for Priority on a
    ''' fresh object, or the earlier value if the object is reused.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' GetValue returns Object, and each assignment relies on implicit conversion to the
            ' field's type. A value that will not convert raises an exception, which the general
            ' handler below catches.
            If Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) = False Then m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
            If Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) = False Then m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
            If Reader.IsDBNull(Reader.GetOrdinal("Priority")) = False Then m_Priority = Reader.GetValue(Reader.GetOrdinal("Priority"))
            If Reader.IsDBNull(Reader.GetOrdinal("ModifiedUser")) = False Then m_ModifiedUser = Reader.GetValue(Reader.GetOrdinal("ModifiedUser"))
            If Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) = False Then m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
        Catch ex As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for an absent column. The reader is
            ' closed first, and then the exception's message is embedded in an
            ' ApplicationException that names Table.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a failed conversion, also closes the reader before the
            ' exception propagates.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
