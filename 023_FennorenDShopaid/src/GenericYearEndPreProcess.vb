' Defines a base class that maps the YearEndPreProcess table's TranDateTime, TransUser, OptionType
' and TransId columns to typed properties on top of Fennoren.GenericWrapper. Loading fills the
' private fields from a data reader, while property setters record changes in the inherited
' DirtyFields and AssignmentParams collections for the base class to use. Every accessor refuses
' to work once IsAffected is true. Shared DeleteAll helpers remove rows through a command object
' the caller supplies.
Imports Fennoren.Utilities

<Serializable()> _
Public MustInherit Class GenericYearEndPreProcess
    Inherits Fennoren.GenericWrapper

#Region " Properties " 
    ''' <summary>
    ''' Nothing here gives DateTime.MinValue, which is what the getter returns until a row is loaded
    ''' or a value is set.
    ''' </summary>
    Private m_TranDateTime As DateTime = Nothing
    Public Property TranDateTime() As DateTime
        Get
            ' Each getter and setter checks IsAffected first and throws
            ' NoCurrentYearEndPreProcessException whenever it is true.
            If Not IsAffected Then
                Return m_TranDateTime
            Else
                Throw New NoCurrentYearEndPreProcessException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                ' A column already bound to an expression in ExpressionParams cannot also take a
                ' literal value, so setting it throws ExpressionFoundException with the column
                ' name.
                If ExpressionParams.ContainsKey("@param_TranDateTime") Then
                    Throw New Fennoren.ExpressionFoundException("TranDateTime")
                Else
                    m_TranDateTime = Value
                    ' Keying by column name keeps one entry no matter how often the property is
                    ' set, and the parameter value below is overwritten each time, so the last
                    ' assignment wins.
                    DirtyFields.Item("TranDateTime") = "TranDateTime"
                    AssignmentParams("@param_TranDateTime") = Value
                End If
            Else
                Throw New NoCurrentYearEndPreProcessException()
            End If
        End Set
    End Property

    Private m_TransUser As String = Nothing
    Public Property TransUser() As String
        Get
            If Not IsAffected Then
                Return m_TransUser
            Else
                Throw New NoCurrentYearEndPreProcessException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransUser") Then
                    Throw New Fennoren.ExpressionFoundException("TransUser")
                Else
                    m_TransUser = Value
                    DirtyFields.Item("TransUser") = "TransUser"
                    AssignmentParams("@param_TransUser") = Value
                End If
            Else
                Throw New NoCurrentYearEndPreProcessException()
            End If
        End Set
    End Property

    Private m_OptionType As String = Nothing
    Public Property OptionType() As String
        Get
            If Not IsAffected Then
                Return m_OptionType
            Else
                Throw New NoCurrentYearEndPreProcessException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OptionType") Then
                    Throw New Fennoren.ExpressionFoundException("OptionType")
                Else
                    m_OptionType = Value
                    DirtyFields.Item("OptionType") = "OptionType"
                    AssignmentParams("@param_OptionType") = Value
                End If
            Else
                Throw New NoCurrentYearEndPreProcessException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing converts to 0 for Integer, so an unloaded TransId reads the same as a stored 0.
    ''' </summary>
    Private m_TransId As Integer = Nothing
    Public Property TransId() As Integer
        Get
            If Not IsAffected Then
                Return m_TransId
            Else
                Throw New NoCurrentYearEndPreProcessException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransId") Then
                    Throw New Fennoren.ExpressionFoundException("TransId")
                Else
                    m_TransId = Value
                    DirtyFields.Item("TransId") = "TransId"
                    AssignmentParams("@param_TransId") = Value
                End If
            Else
                Throw New NoCurrentYearEndPreProcessException()
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    Protected Sub New(ByVal Connection As IDbConnection, _
                      Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ' Both constructors set Table after the base constructor runs, so the base constructor
        ' itself does not see this table name.
        Me.Table = "YearEndPreProcess"
    End Sub

    Protected Sub New(ByVal Condition As String, _
                      ByVal Connection As IDbConnection, _
                      Optional ByVal Transaction As IDbTransaction = Nothing, _
                      Optional ByVal IsLockRequired As Boolean = False)

        ' The condition, transaction and lock flag are passed to the base constructor unchanged.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "YearEndPreProcess"
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Fills the fields straight from the reader's current row and bypasses the setters, so no
    ''' dirty flags or assignment parameters are recorded. A NULL column leaves its field at its
    ''' earlier value, for example 0 for TransId. GetOrdinal raises an error if a column is missing
    ''' from the result set.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try

            If Not Reader.IsDBNull(Reader.GetOrdinal("TranDateTime")) Then
                m_TranDateTime = CType(Reader.GetValue(Reader.GetOrdinal("TranDateTime")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransUser")) Then
                m_TransUser = CType(Reader.GetValue(Reader.GetOrdinal("TransUser")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OptionType")) Then
                m_OptionType = CType(Reader.GetValue(Reader.GetOrdinal("OptionType")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransId")) Then
                m_TransId = CType(Reader.GetValue(Reader.GetOrdinal("TransId")), Integer)
            End If

        Catch e As Exception
            ' Any error reading or converting a column goes back to the caller, and fields set
            ' before the failure keep their new values.
            Throw e
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row with no filter and returns the affected-row count from ExecuteNonQuery.
    ''' The caller's command keeps the connection, text and transaction assigned here.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Cmd As IDbCommand, _
                                     ByVal Con As IDbConnection, _
                                     Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            Dim SQL As String = "DELETE FROM YearEndPreProcess"

            With Cmd
                .Connection = Con
                .CommandText = SQL
                .Transaction = Trans

                Return .ExecuteNonQuery()
            End With
        Catch e As Exception
            Throw e
        End Try
    End Function

    Public Shared Function DeleteAll(ByVal Condition As String, _
                                     ByVal Cmd As IDbCommand, _
                                     ByVal Con As IDbConnection, _
                                     Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            ' Condition is appended verbatim and must be a complete SQL predicate: "TransId = 5"
            ' gives DELETE FROM YearEndPreProcess WHERE TransId = 5, while an empty string leaves
            ' a bare WHERE.
            Dim SQL As String = "DELETE FROM YearEndPreProcess WHERE " & Condition

            With Cmd
                .Connection = Con
                .CommandText = SQL
                .Transaction = Trans

                ' Returns the number of rows the provider reports as deleted, so 0 means no row
                ' matched.
                Return .ExecuteNonQuery()
            End With
        Catch e As Exception
            Throw e
        End Try
    End Function

#End Region

End Class
