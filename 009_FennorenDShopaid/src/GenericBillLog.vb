' Holds one BillLog row, a bill number and its date, on top of GenericWrapper; being MustInherit
' it is used through a subclass. Getters and setters throw NoCurrentBillLogException while
' IsAffected is True. A setter refuses when ExpressionParams already holds its "@param_" key,
' otherwise it stores the value and records it in DirtyFields and AssignmentParams.
' SetFieldValuesToFieldMembers fills both fields from a reader row without marking them changed.
Imports System
Imports System.Data
Imports Fennoren

<Serializable()> Public MustInherit Class GenericBillLog
    Inherits GenericWrapper

#Region "Properties"

    Private m_BillNumber As String
    ''' <summary>
    ''' Stays at the zero Date until set or loaded from a non-NULL Billdate column.
    ''' </summary>
    Private m_Billdate As Date

    Public Property BillNumber() As String
        Get
            If Not IsAffected Then
                Return m_BillNumber
            Else
                Throw New NoCurrentBillLogException
            End If

        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillNumber") Then
                    Throw New ExpressionFoundException("BillNumber")
                Else
                    m_BillNumber = Value
                    DirtyFields("BillNumber") = "BillNumber"
                    AssignmentParams("@param_BillNumber") = Value
                End If
            Else
                Throw New NoCurrentBillLogException
            End If

        End Set
    End Property

    Public Property Billdate() As Date
        Get
            If Not IsAffected Then
                Return m_Billdate
            Else
                Throw New NoCurrentBillLogException
            End If

        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Billdate") Then
                    Throw New ExpressionFoundException("Billdate")
                Else
                    m_Billdate = Value
                    DirtyFields("Billdate") = "Billdate"
                    AssignmentParams("@param_Billdate") = Value
                End If
            Else
                Throw New NoCurrentBillLogException
            End If

        End Set
    End Property

#End Region
    REM Constructors to be used for new entries and for DAO entries

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Both constructors give the table name "BillLog" once the base constructor has run.
        Table = "BillLog"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "BillLog"
    End Sub

    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try
            ' NULL columns are skipped, so a NULL BillNumber leaves m_BillNumber as it was,
            ' Nothing on a fresh object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then
                m_BillNumber = CStr(Reader.GetValue(Reader.GetOrdinal("BillNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Billdate")) Then
                m_Billdate = CDate(Reader.GetValue(Reader.GetOrdinal("Billdate")))
            End If

        Catch ex As Exception
            ' Errors from GetOrdinal or the conversions reach the caller; BillNumber may already
            ' be set when Billdate fails.
            Throw ex
        End Try

    End Sub

End Class
