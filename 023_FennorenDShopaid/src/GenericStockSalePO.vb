' Maps one row of the StockSalePO table onto four typed fields, on top of the Fennoren
' GenericWrapper base class. The constructors set Table to "StockSalePO" for either an
' unconditioned or a condition-filtered open. SetFieldValuesToFieldMembers fills the fields from a
' data reader row. Each property setter records the new value in the base class's DirtyFields and
' AssignmentParams dictionaries. Every getter and setter works only while IsAffected is False.
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericStockSalePO
    Inherits Fennoren.GenericWrapper

#Region " INSTANCE VARIABLES DECLARATION "

#Region " PO Instance Variables "
    ''' <summary>
    ''' Backing fields are filled either from a reader row or by the setters. A NULL column leaves
    ''' its field unchanged, so a field never set stays Nothing, or DateTime.MinValue for the date.
    ''' </summary>
    Private m_LoadedPODate As DateTime
    Private m_Code As String
    Private m_UserName As String
    Private m_SystemName As String
#End Region

#End Region


#Region " PO Properties "

    ''' <summary>
    ''' Both accessors throw NoCurrentStockSalePOException when IsAffected is True. The other three
    ''' properties follow the same pattern.
    ''' </summary>
    Public Property LoadedPODate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return Me.m_LoadedPODate
            Else
                Throw New NoCurrentStockSalePOException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                ' A field is assigned either by a plain value or by an expression, not both. If an
                ' expression parameter already exists under "@param_LoadedPODate", the assignment
                ' is refused before any state changes.
                If Me.ExpressionParams.ContainsKey("@param_LoadedPODate") Then
                    Throw New Fennoren.ExpressionFoundException("LoadedPODate")
                End If
                Me.m_LoadedPODate = Value
                ' The field name serves as both key and value, so setting the property twice
                ' leaves a single dirty entry. The latest value then overwrites the earlier one
                ' under its parameter name.
                Me.DirtyFields.Item("LoadedPODate") = "LoadedPODate"
                Me.AssignmentParams.Item("@param_LoadedPODate") = Value
            Else
                Throw New NoCurrentStockSalePOException
            End If
        End Set
    End Property

    Public Property Code() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Code
            Else
                Throw New NoCurrentStockSalePOException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                ' Same guard as LoadedPODate, keyed on "@param_Code".
                If Me.ExpressionParams.ContainsKey("@param_Code") Then
                    Throw New Fennoren.ExpressionFoundException("Code")
                End If
                Me.m_Code = Value
                Me.DirtyFields.Item("Code") = "Code"
                Me.AssignmentParams.Item("@param_Code") = Value
            Else
                Throw New NoCurrentStockSalePOException
            End If
        End Set
    End Property

    Public Property UserName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_UserName
            Else
                Throw New NoCurrentStockSalePOException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                ' Same guard, keyed on "@param_UserName". This keeps the value and expression
                ' dictionaries from both holding this column.
                If Me.ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New Fennoren.ExpressionFoundException("UserName")
                End If
                Me.m_UserName = Value
                Me.DirtyFields.Item("UserName") = "UserName"
                Me.AssignmentParams.Item("@param_UserName") = Value
            Else
                Throw New NoCurrentStockSalePOException
            End If
        End Set
    End Property


    Public Property SystemName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_SystemName
            Else
                Throw New NoCurrentStockSalePOException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                ' Same guard, keyed on "@param_SystemName".
                If Me.ExpressionParams.ContainsKey("@param_SystemName") Then
                    Throw New Fennoren.ExpressionFoundException("SystemName")
                End If
                Me.m_SystemName = Value
                Me.DirtyFields.Item("SystemName") = "SystemName"
                Me.AssignmentParams.Item("@param_SystemName") = Value
            Else
                Throw New NoCurrentStockSalePOException
            End If
        End Set
    End Property

#End Region

#Region " CONSTRUCTOR "
    ''' <summary>
    ''' Constructing a non-affected State object that performs OPEN operation without criteria
    ''' </summary>
    ''' <param name="Connection">The database connection with which the object will be used against.</param>
    ''' <param name="Transaction">The instant transaction that the object will operates under.</param>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned after MyBase.New returns, so the base constructor itself runs before
        ' Table holds "StockSalePO".
        Table = "StockSalePO"
    End Sub

    ''' <summary>
    ''' Constructing an affected State object that performs OPEN operation against the specified condition
    ''' </summary>
    ''' <param name="Condition">The condition which filters in the particular object to be opened</param>
    ''' <param name="Connection">The database connection with which the object will be used against.</param>
    ''' <param name="Transaction">The instant transaction that the object will operates under.</param>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Passes the filter condition and lock flag through to the base class, then names the
        ' table as in the other constructor.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "StockSalePO"
    End Sub
#End Region

#Region " Instance Methods "

    ''' <summary>
    ''' Overridable, so a subclass can extend it to read further columns from the same reader row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is found by name through GetOrdinal, so column order in the query does
            ' not matter. An unknown name raises IndexOutOfRangeException, which is handled below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LoadedPODate")) Then m_LoadedPODate = CDate(Reader.GetValue(Reader.GetOrdinal("LoadedPODate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Code")) Then m_Code = CStr(Reader.GetValue(Reader.GetOrdinal("Code")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then m_SystemName = CStr(Reader.GetValue(Reader.GetOrdinal("SystemName")))

        Catch ex As IndexOutOfRangeException
            ' On either failure path the reader is closed before the exception propagates. The
            ' caller therefore gets back a closed reader. The exception message is placed into the
            ' text where the field name goes.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub
#End Region

End Class
