Option Strict Off
Option Explicit On

Imports Fennoren
Imports System.Data

''' <summary>
''' Wrapper class for table SavedQueries4Masters
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSavedQueries4Masters

    Inherits GenericWrapper

    ''' <summary>Declares a private member m_Id</summary>
    Private m_Id As Integer
    ''' <summary>Provides access to the Id Property</summary>
    Public Property Id() As Integer
        Get
            ' As with the other wrapper, reading is allowed only while IsAffected is False;
            ' otherwise NoCurrentSavedQueries4MastersException is thrown.
            If Not Me.IsAffected Then

                Return m_Id
            Else
                Throw New NoCurrentSavedQueries4MastersException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                ' A field already bound in ExpressionParams rejects a plain value. The check
                ' runs before the member, DirtyFields or AssignmentParams change.
                If ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New ExpressionFoundException("Id")
                Else
                    m_Id = value
                    DirtyFields("Id") = "Id"
                    ' The parameter key "@param_Id" must match the one tested above so that
                    ' the two checks refer to the same parameter.
                    AssignmentParams("@param_Id") = value
                End If
            Else
                Throw New NoCurrentSavedQueries4MastersException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_QueryName</summary>
    Private m_QueryName As String
    ''' <summary>Provides access to the QueryName Property</summary>
    Public Property QueryName() As String
        Get
            If Not Me.IsAffected Then

                Return m_QueryName
            Else
                Throw New NoCurrentSavedQueries4MastersException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_QueryName") Then
                    Throw New ExpressionFoundException("QueryName")
                Else
                    m_QueryName = value
                    DirtyFields("QueryName") = "QueryName"
                    AssignmentParams("@param_QueryName") = value
                End If
            Else
                Throw New NoCurrentSavedQueries4MastersException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_Qry</summary>
    Private m_Qry As String
    ''' <summary>Provides access to the Qry Property</summary>
    Public Property Qry() As String
        Get
            If Not Me.IsAffected Then

                ' The query text is held as a plain string. This class stores it and passes it
                ' on as a parameter value without inspecting it.
                Return m_Qry
            Else
                Throw New NoCurrentSavedQueries4MastersException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Qry") Then
                    Throw New ExpressionFoundException("Qry")
                Else
                    m_Qry = value
                    DirtyFields("Qry") = "Qry"
                    AssignmentParams("@param_Qry") = value
                End If
            Else
                Throw New NoCurrentSavedQueries4MastersException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_QueryDate</summary>
    Private m_QueryDate As Date
    ''' <summary>Provides access to the QueryDate Property</summary>
    Public Property QueryDate() As Date
        Get
            If Not Me.IsAffected Then

                ' Until set or loaded from a non-NULL column, this holds the Date default,
                ' midnight on 1 January of year 1.
                Return m_QueryDate
            Else
                Throw New NoCurrentSavedQueries4MastersException
            End If
        End Get
        Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_QueryDate") Then
                    Throw New ExpressionFoundException("QueryDate")
                Else
                    m_QueryDate = value
                    DirtyFields("QueryDate") = "QueryDate"
                    AssignmentParams("@param_QueryDate") = value
                End If
            Else
                Throw New NoCurrentSavedQueries4MastersException
            End If

        End Set
    End Property

    ''' <summary>Declares a private member m_Username</summary>
    Private m_Username As String
    ''' <summary>Provides access to the Username Property</summary>
    Public Property Username() As String
        Get
            If Not Me.IsAffected Then

                Return m_Username
            Else
                Throw New NoCurrentSavedQueries4MastersException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Username") Then
                    Throw New ExpressionFoundException("Username")
                Else
                    m_Username = value
                    DirtyFields("Username") = "Username"
                    AssignmentParams("@param_Username") = value
                End If
            Else
                Throw New NoCurrentSavedQueries4MastersException
            End If

        End Set
    End Property

    ''' <summary>
    ''' Purpose	:	Constructor of the class. Sets the name of the table.
    ''' </summary>
    ''' <remarks>
    ''' The constructor is invoked from the derived class (concrete wrapper class) constructor. 
    ''' This constructor first calls the GenericWrapper constructor and then sets the table name
    ''' </remarks>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor has returned.
        MyBase.Table = "SavedQueries4Masters"
    End Sub

    ''' <summary>
    ''' Purpose	:	Constructor of the class. Sets the name of the table. 
    ''' </summary>
    ''' <remarks>
    ''' The constructor first calls GenericWrapper constructor and then 
    ''' sets the current object's state based on the data retrieved
    ''' </remarks>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                      Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' The condition and lock flag are passed through unchanged. Table is set after the
        ' base constructor has run.
        MyBase.Table = "SavedQueries4Masters"
    End Sub

    ''' <summary>
    ''' Purpose	:	Sets the member fields as per the data read back from the database. 
    ''' </summary>
    ''' <remarks>
    ''' This method is called from the derived class (concrete generated wrapper class) to set the values of the fields
    ''' from the data read from the database
    ''' </remarks>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' On any failure, members assigned so far keep their new values and the exception
        ' propagates to the caller.
        Try
            ' All five columns must exist in the reader, since GetOrdinal throws on an unknown
            ' name. NULL columns leave members unchanged, so Nothing for the strings and 0 for
            ' Id on a fresh object. Direct member writes mark nothing dirty. A non-whole Id
            ' value is rounded to the nearest integer with ties to even.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("QueryName")) Then m_QueryName = CType(Reader.GetValue(Reader.GetOrdinal("QueryName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Qry")) Then m_Qry = CType(Reader.GetValue(Reader.GetOrdinal("Qry")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("QueryDate")) Then m_QueryDate = CType(Reader.GetValue(Reader.GetOrdinal("QueryDate")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Username")) Then m_Username = CType(Reader.GetValue(Reader.GetOrdinal("Username")), String)

        Catch ex As Exception

            Throw ex

        End Try
    End Sub

End Class
