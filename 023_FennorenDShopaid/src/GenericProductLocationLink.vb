' Maps one row of the ProductLocationLink table onto five typed fields and exposes them through
' properties that work only while the inherited IsAffected flag is False. Loading goes through
' SetFieldValuesToFieldMembers, which writes the fields straight from a data reader without
' marking anything dirty. Each property setter updates its field and also records the change in
' the inherited DirtyFields and AssignmentParams collections. The class is MustInherit, so a
' derived type supplies the public constructors, and the rest of the wrapper behaviour comes from
' GenericWrapper.
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.ComponentModel
Imports Fennoren.DShopaid.ShopaidExceptions
<Serializable()>
Public MustInherit Class GenericProductLocationLink
    Inherits GenericWrapper
    Private m_ProductCode As Integer
    Private m_LocationId As Integer
    Private m_RackCode As Integer
    Private m_IsActive As Boolean
    Private m_Id As Integer
    Public Property ProductCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ProductCode
            Else : Throw New NoCurrentProductLocationLinkException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New Fennoren.ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    Me.DirtyFields("ProductCode") = "ProductCode"
                    Me.AssignmentParams("@param_ProductCode") = Value
                End If
            Else : Throw New NoCurrentProductLocationLinkException()
            End If
        End Set
    End Property
    Public Property LocationId() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_LocationId
            Else : Throw New NoCurrentProductLocationLinkException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LocationId") Then
                    Throw New Fennoren.ExpressionFoundException("LocationId")
                Else
                    m_LocationId = Value
                    Me.DirtyFields("LocationId") = "LocationId"
                    Me.AssignmentParams("@param_LocationId") = Value
                End If
            Else : Throw New NoCurrentProductLocationLinkException()
            End If
        End Set
    End Property
    Public Property RackCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_RackCode
            Else : Throw New NoCurrentProductLocationLinkException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_RackCode") Then
                    Throw New Fennoren.ExpressionFoundException("RackCode")
                Else
                    m_RackCode = Value
                    Me.DirtyFields("RackCode") = "RackCode"
                    Me.AssignmentParams("@param_RackCode") = Value
                End If
            Else : Throw New NoCurrentProductLocationLinkException()
            End If
        End Set
    End Property
    Public Property IsActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsActive
            Else : Throw New NoCurrentProductLocationLinkException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New Fennoren.ExpressionFoundException("IsActive")
                Else
                    m_IsActive = Value
                    Me.DirtyFields("IsActive") = "IsActive"
                    Me.AssignmentParams("@param_IsActive") = Value
                End If
            Else : Throw New NoCurrentProductLocationLinkException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Id has the same guards and is marked dirty on assignment exactly like ProductCode; nothing
    ''' here treats it as special.
    ''' </summary>
    Public Property Id() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Id
            Else : Throw New NoCurrentProductLocationLinkException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New Fennoren.ExpressionFoundException("Id")
                Else
                    m_Id = Value
                    Me.DirtyFields("Id") = "Id"
                    Me.AssignmentParams("@param_Id") = Value
                End If
            Else : Throw New NoCurrentProductLocationLinkException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is assigned only after MyBase.New has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "ProductLocationLink"
    End Sub
    ''' <summary>
    ''' The condition, transaction and lock flag are passed to the base unchanged; this type only
    ''' fixes the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ProductLocationLink"
    End Sub


    ''' <summary>
    ''' Columns are looked up by name, so their order in the query does not matter, but all five
    ''' must be present. A DBNull column is skipped and its field keeps its earlier value, for
    ''' example 0 for an Integer that was never set or False for IsActive. GetValue returns Object,
    ''' and the assignment converts it implicitly to the field's type.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then
                m_LocationId = Reader.GetValue(Reader.GetOrdinal("LocationId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then
                m_RackCode = Reader.GetValue(Reader.GetOrdinal("RackCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                m_Id = Reader.GetValue(Reader.GetOrdinal("Id"))
            End If
        Catch GenericException As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a missing column. The reader is
            ' closed and the error is rewrapped with the table name. Fields read before the
            ' failure keep their new values.
            Reader.Close()
            Throw New ApplicationException("The Field " + GenericException.Message + " does not exist in table " + Table)
        Catch GenericException As Exception
            ' Any other failure, such as a value that cannot be converted to the field's type,
            ' also closes the reader before rethrowing. On success the reader is left open for the
            ' caller.
            Reader.Close()
            Throw GenericException
        End Try
    End Sub


End Class
