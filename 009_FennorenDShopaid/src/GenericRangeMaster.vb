' Maps a RangeMaster row onto two Double properties, FromValue and ToValue. Getters and setters
' are guarded and record each change in DirtyFields and AssignmentParams, and a loader copies a
' reader row into the backing fields.
Imports Fennoren.Constants
<Serializable()> Public MustInherit Class GenericRangeMaster ' Class Declaration
    Inherits GenericWrapper


    ''' <summary>
    ''' Sets the table name once the base constructor has run; the second constructor also forwards
    ''' the condition and the lock flag.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "RangeMaster"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "RangeMaster"
    End Sub


    Private m_FromValue As [Double]
    Public Property FromValue() As [Double]
        Get
            If Not IsAffected Then
                Return m_FromValue
            Else
                Throw New NoCurrentRangeMasterException()
            End If
        End Get
        Set(ByVal Value As [Double])
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FromValue") Then
                    Throw New ExpressionFoundException("FromValue")
                Else
                    m_FromValue = Value
                    DirtyFields("FromValue") = "FromValue"
                    AssignmentParams("@param_FromValue") = Value
                End If
            Else
                Throw New NoCurrentRangeMasterException()
            End If
        End Set
    End Property

    Private m_ToValue As [Double]
    Public Property ToValue() As [Double]
        Get
            If Not IsAffected Then
                Return m_ToValue
            Else
                Throw New NoCurrentRangeMasterException()
            End If
        End Get
        Set(ByVal Value As [Double])
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ToValue") Then
                    Throw New ExpressionFoundException("ToValue")
                Else
                    m_ToValue = Value
                    DirtyFields("ToValue") = "ToValue"
                    AssignmentParams("@param_ToValue") = Value
                End If
            Else
                Throw New NoCurrentRangeMasterException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Both columns must exist in the reader. A NULL leaves the field at its earlier value, which
    ''' is 0 on a fresh instance, and CType converts a Decimal or integer column to Double.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("FromValue")) Then
                m_FromValue = CType(Reader.GetValue(Reader.GetOrdinal("FromValue")), [Double])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ToValue")) Then
                m_ToValue = CType(Reader.GetValue(Reader.GetOrdinal("ToValue")), [Double])
            End If

        Catch e As Exception
            Throw e
        End Try

    End Sub

End Class
