' Holds one row of the four-column DivisionLocationLink table as typed members. Each getter and
' setter throws NoCurrentDivisionLocationLinkException while the inherited IsAffected flag is
' True. Otherwise a setter refuses a field that is already in ExpressionParams, then updates the
' member and records the change in DirtyFields and in AssignmentParams under an "@param_" key.
' SetFieldValuesToFieldMembers loads the members from a reader's current row without recording any
' change.
Imports System.Data
Imports Microsoft.VisualBasic

<Serializable()>
Public MustInherit Class GenericDivisionLocationLink
    Inherits GenericWrapper

    ''' <summary>
    ''' Members start at their type defaults (Nothing, 0, False) until a row or a setter fills them.
    ''' </summary>
    Private m_DivisionCode As String

    Private m_LocationId As Integer

    Private m_RackCode As Integer

    Private m_IsActive As Boolean

    Public Property [DivisionCode]() As String
        Get
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw (New NoCurrentDivisionLocationLinkException())
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                ' A field already bound to an expression cannot also be given a value, so the
                ' setter throws and leaves the member as it was.
                If (ExpressionParams.ContainsKey("@param_DivisionCode")) Then
                    Throw (New ExpressionFoundException("DivisionCode"))
                End If

                m_DivisionCode = Value

                ' Because both entries are keyed by field name, setting DivisionCode twice leaves
                ' one dirty entry holding the second value.
                DirtyFields("DivisionCode") = "DivisionCode"
                AssignmentParams("@param_DivisionCode") = Value
            Else
                Throw (New NoCurrentDivisionLocationLinkException())
            End If
        End Set
    End Property

    Public Property [LocationId]() As Integer
        Get
            If Not IsAffected Then
                Return m_LocationId
            Else
                Throw (New NoCurrentDivisionLocationLinkException())
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_LocationId")) Then
                    Throw (New ExpressionFoundException("LocationId"))
                End If

                m_LocationId = Value

                DirtyFields("LocationId") = "LocationId"
                AssignmentParams("@param_LocationId") = Value
            Else
                Throw (New NoCurrentDivisionLocationLinkException())
            End If
        End Set
    End Property

    Public Property [RackCode]() As Integer
        Get
            If Not IsAffected Then
                Return m_RackCode
            Else
                Throw (New NoCurrentDivisionLocationLinkException())
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_RackCode")) Then
                    Throw (New ExpressionFoundException("RackCode"))
                End If

                m_RackCode = Value

                DirtyFields("RackCode") = "RackCode"
                AssignmentParams("@param_RackCode") = Value
            Else
                Throw (New NoCurrentDivisionLocationLinkException())
            End If
        End Set
    End Property

    Public Property [IsActive]() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsActive
            Else
                Throw (New NoCurrentDivisionLocationLinkException())
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_IsActive")) Then
                    Throw (New ExpressionFoundException("IsActive"))
                End If

                m_IsActive = Value

                DirtyFields("IsActive") = "IsActive"
                AssignmentParams("@param_IsActive") = Value
            Else
                Throw (New NoCurrentDivisionLocationLinkException())
            End If
        End Set
    End Property


    ''' <summary>
    ''' Passes the connection and the optional transaction to the base constructor, then sets Table.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        Table = "DivisionLocationLink"
    End Sub

    ''' <summary>
    ''' Also forwards a condition and a lock flag, which is False unless given, before Table is set.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        Table = "DivisionLocationLink"
    End Sub

    ' Assigns values to respective field variables from reader supplied
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' NULL columns are skipped, so a NULL RackCode keeps whatever value the member already
            ' held.
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")))) Then
                m_DivisionCode = CStr(Reader.GetValue(Reader.GetOrdinal("DivisionCode")))
            End If

            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LocationId")))) Then
                m_LocationId = CInt(Reader.GetValue(Reader.GetOrdinal("LocationId")))
            End If

            If (Not (Reader.IsDBNull(Reader.GetOrdinal("RackCode")))) Then
                m_RackCode = CInt(Reader.GetValue(Reader.GetOrdinal("RackCode")))
            End If

            If (Not (Reader.IsDBNull(Reader.GetOrdinal("IsActive")))) Then
                ' CBool gives False for 0 and True for any other number.
                m_IsActive = CBool(Reader.GetValue(Reader.GetOrdinal("IsActive")))
            End If
        Catch ex As IndexOutOfRangeException
            ' A missing column raises IndexOutOfRangeException from GetOrdinal. The reader is
            ' closed, and the error is rethrown naming Table, while any other error closes the
            ' reader and is rethrown as it is.
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            Reader.Close()
            Throw (ex)
        End Try
    End Sub
End Class
