Imports System.Data
Imports Fennoren

''' <summary>
''' Serializable is not inherited, so a derived class needs its own attribute to be serialized by
''' the runtime formatters. The GenericWrapper base must also be serializable for the private
''' members below to be written.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSalonTicketStylists
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing store for ID. Only the ID setter and SetFieldValuesToFieldMembers write it.
    ''' </summary>
    Private m_ID As Integer

    ''' <summary>
    ''' Stays Date.MinValue until a row with a non-null TicketDate is loaded or the property is set.
    ''' </summary>
    Private m_TicketDate As Date

    ''' <summary>
    ''' Nothing until loaded or set, so callers reading TicketSeries must allow for a Nothing
    ''' result.
    ''' </summary>
    Private m_TicketSeries As String

    Private m_TicketNumber As Integer

    Private m_ProductCode As Integer

    Private m_StylistCode As Integer

    Private m_SalonTicketDetailsId As Integer

    ''' <summary>
    ''' Nothing in this class updates ModifiedDate when other properties change. It moves only
    ''' through its own setter or a load.
    ''' </summary>
    Private m_ModifiedDate As Date

    Private m_BNumber As String

    ''' <summary>
    ''' Kept apart from TicketDate: each is loaded and marked dirty on its own, so setting one never
    ''' alters the other.
    ''' </summary>
    Private m_BillTime As Date


    ''' <summary>
    ''' Every property follows one pattern. While IsAffected is True, both get and set throw
    ''' NoCurrentSalonTicketStylistsException, so check IsAffected before touching any field.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ' The getter checks only IsAffected, not ExpressionParams. After an expression is
            ' registered for ID, it still returns the last loaded or assigned value rather than
            ' anything derived from the expression.
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                Return m_ID
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                ' A column that already has an entry in ExpressionParams cannot also take a plain
                ' value. The setter throws ExpressionFoundException and leaves the member,
                ' DirtyFields and AssignmentParams unchanged.
                If ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                Else
                    ' Setting the same value again still marks the field dirty, because there is
                    ' no comparison with the old value.
                    m_ID = Value
                    ' DirtyFields uses the bare column name and AssignmentParams the "@param_"
                    ' form. Every setter repeats this pair, and a new column must use the same two
                    ' spellings as its ExpressionParams check.
                    DirtyFields.Item("ID") = "ID"
                    ' Each set overwrites the earlier entry, so the last assignment wins: setting
                    ' ID to 5 and then 7 leaves 7 under "@param_ID".
                    AssignmentParams.Item("@param_ID") = Value
                End If
            End If
        End Set
    End Property

    Public Property TicketDate() As Date
        Get
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                Return m_TicketDate
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                If ExpressionParams.ContainsKey("@param_TicketDate") Then
                    Throw New ExpressionFoundException("TicketDate")
                Else
                    m_TicketDate = Value
                    DirtyFields.Item("TicketDate") = "TicketDate"
                    AssignmentParams.Item("@param_TicketDate") = Value
                End If
            End If
        End Set
    End Property

    Public Property TicketSeries() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                Return m_TicketSeries
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                If ExpressionParams.ContainsKey("@param_TicketSeries") Then
                    Throw New ExpressionFoundException("TicketSeries")
                Else
                    ' A Nothing string goes as is into both the member and AssignmentParams. No
                    ' conversion to DBNull happens here.
                    m_TicketSeries = Value
                    DirtyFields.Item("TicketSeries") = "TicketSeries"
                    AssignmentParams.Item("@param_TicketSeries") = Value
                End If
            End If
        End Set
    End Property

    Public Property TicketNumber() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                Return m_TicketNumber
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                If ExpressionParams.ContainsKey("@param_TicketNumber") Then
                    Throw New ExpressionFoundException("TicketNumber")
                Else
                    m_TicketNumber = Value
                    DirtyFields.Item("TicketNumber") = "TicketNumber"
                    AssignmentParams.Item("@param_TicketNumber") = Value
                End If
            End If
        End Set
    End Property

    Public Property ProductCode() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                Return m_ProductCode
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    DirtyFields.Item("ProductCode") = "ProductCode"
                    AssignmentParams.Item("@param_ProductCode") = Value
                End If
            End If
        End Set
    End Property

    Public Property StylistCode() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                Return m_StylistCode
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                If ExpressionParams.ContainsKey("@param_StylistCode") Then
                    Throw New ExpressionFoundException("StylistCode")
                Else
                    m_StylistCode = Value
                    DirtyFields.Item("StylistCode") = "StylistCode"
                    AssignmentParams.Item("@param_StylistCode") = Value
                End If
            End If
        End Set
    End Property

    Public Property SalonTicketDetailsId() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                Return m_SalonTicketDetailsId
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                If ExpressionParams.ContainsKey("@param_SalonTicketDetailsId") Then
                    Throw New ExpressionFoundException("SalonTicketDetailsId")
                Else
                    m_SalonTicketDetailsId = Value
                    DirtyFields.Item("SalonTicketDetailsId") = "SalonTicketDetailsId"
                    AssignmentParams.Item("@param_SalonTicketDetailsId") = Value
                End If
            End If
        End Set
    End Property

    Public Property ModifiedDate() As Date
        Get
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                Return m_ModifiedDate
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    AssignmentParams.Item("@param_ModifiedDate") = Value
                End If
            End If
        End Set
    End Property

    Public Property BNumber() As String
        Get
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                Return m_BNumber
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                If ExpressionParams.ContainsKey("@param_BNumber") Then
                    Throw New ExpressionFoundException("BNumber")
                Else
                    m_BNumber = Value
                    DirtyFields.Item("BNumber") = "BNumber"
                    AssignmentParams.Item("@param_BNumber") = Value
                End If
            End If
        End Set
    End Property

    Public Property BillTime() As Date
        Get
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                Return m_BillTime
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected Then
                Throw New NoCurrentSalonTicketStylistsException
            Else
                If ExpressionParams.ContainsKey("@param_BillTime") Then
                    Throw New ExpressionFoundException("BillTime")
                Else
                    m_BillTime = Value
                    DirtyFields.Item("BillTime") = "BillTime"
                    AssignmentParams.Item("@param_BillTime") = Value
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' Table is assigned after MyBase.New returns, so any code run inside the base constructor sees
    ''' Table as it was before this line.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "SalonTicketStylists"
    End Sub


    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
        Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The same ordering holds here: Condition, Transaction and IsLockRequired reach the base
        ' constructor before Table becomes "SalonTicketStylists".
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "SalonTicketStylists"
    End Sub

    ''' <summary>
    ''' Copies one row straight into the private members, so loading marks nothing dirty and adds no
    ''' AssignmentParams. Every listed column must be in the result set. GetOrdinal raises
    ''' IndexOutOfRangeException for a missing name, and here that exception reaches the caller
    ''' unchanged with the reader still open.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Columns are found by name, so the column order of the result set does not matter, only
        ' that each name is present.
        Try
            ' A DBNull column is skipped, which leaves the member at its previous value. On a
            ' fresh object that is 0 for numbers, Nothing for strings and Nothing (Date.MinValue)
            ' for dates. On a reused object it is the last loaded row's value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Integer)
            ' CType from Object to Date takes a boxed DateTime directly. Other column types go
            ' through Visual Basic conversion rules and can throw InvalidCastException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TicketDate")) Then m_TicketDate = CType(Reader.GetValue(Reader.GetOrdinal("TicketDate")), Date)
            ' A non-string column is converted to text by Visual Basic rules rather than failing,
            ' for example a numeric 42 becomes "42".
            If Not Reader.IsDBNull(Reader.GetOrdinal("TicketSeries")) Then m_TicketSeries = CType(Reader.GetValue(Reader.GetOrdinal("TicketSeries")), String)
            ' CType from the boxed value converts wider numeric types, but a database value
            ' outside the Integer range, such as 3000000000, throws OverflowException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TicketNumber")) Then m_TicketNumber = CType(Reader.GetValue(Reader.GetOrdinal("TicketNumber")), Integer)
            ' A Decimal or Double value is rounded to even on conversion with no error, so 2.5
            ' loads as 2 and 3.5 as 4.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("StylistCode")) Then m_StylistCode = CType(Reader.GetValue(Reader.GetOrdinal("StylistCode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalonTicketDetailsId")) Then m_SalonTicketDetailsId = CType(Reader.GetValue(Reader.GetOrdinal("SalonTicketDetailsId")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillTime")) Then m_BillTime = CType(Reader.GetValue(Reader.GetOrdinal("BillTime")), Date)
        Catch exp As Exception
            ' Every exception is rethrown with its type and message unchanged, so
            ' OverflowException, InvalidCastException and IndexOutOfRangeException all reach the
            ' caller as raised.
            Throw exp
        End Try
    End Sub

End Class
