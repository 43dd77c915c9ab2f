' Maps one row of the Currency table onto typed fields for a GenericWrapper-based object. Values
' arrive either from a data reader row through SetFieldValuesToFieldMembers, or from the property
' setters. Each setter updates its field, records the column in DirtyFields and stores the value
' in AssignmentParams under "@param_" plus the column name. Every getter and setter first checks
' IsAffected and throws NoCurrentCurrencyException when it is True. SetProperties and
' GetProperties move several values at once by name through a Hashtable.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Fennoren
<System.Serializable()> _
Public MustInherit Class GenericCurrency
Inherits GenericWrapper
    ' member variables to hold the column values
    Private m_CurrencyCode As String
    Private m_Description As String
    Private m_ShortDescription As String
    Private m_ExchangeRate As Double
    Private m_IsActive As Boolean
    Private m_CreationDate As Date
    Private m_ModifiedDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    'Property for CurrencyCode
    Public Property CurrencyCode() As String
        Get
            ' Reads are refused once IsAffected is True, so this and every other getter throws
            ' rather than returning the last loaded or assigned value.
            If Not IsAffected Then
                Return m_CurrencyCode
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Get

        Set(ByVal Value As String)
            ' Both checks run before anything is changed, so a rejected assignment leaves the
            ' field, DirtyFields and AssignmentParams as they were.
            If Not IsAffected Then
                ' A column already held in ExpressionParams cannot also take a plain value, so
                ' ExpressionFoundException names the conflicting column.
                If ExpressionParams.ContainsKey("@param_CurrencyCode") Then
                    Throw New ExpressionFoundException("CurrencyCode")
                End If
                m_CurrencyCode = Value
                ' The key and the value are both the column name, so setting the same property
                ' twice still leaves a single entry.
                DirtyFields("CurrencyCode") = "CurrencyCode"
                ' The key must be "@param_" plus the exact property name; SetProperties builds
                ' keys of the same form, so both paths write to the same entry.
                AssignmentParams.Item("@param_CurrencyCode") = Value
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property
    'Property for Description
    Public Property Description() As String
        Get
            If Not IsAffected Then
                Return m_Description
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New ExpressionFoundException("Description")
                End If
                m_Description = Value
                DirtyFields("Description") = "Description"
                AssignmentParams.Item("@param_Description") = Value
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property
    'Property for ShortDescription
    Public Property ShortDescription() As String
        Get
            If Not IsAffected Then
                Return m_ShortDescription
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ShortDescription") Then
                    Throw New ExpressionFoundException("ShortDescription")
                End If
                m_ShortDescription = Value
                DirtyFields("ShortDescription") = "ShortDescription"
                AssignmentParams.Item("@param_ShortDescription") = Value
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property
    'Property for ExchangeRate
    Public Property ExchangeRate() As Double
        Get
            If Not IsAffected Then
                Return m_ExchangeRate
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExchangeRate") Then
                    Throw New ExpressionFoundException("ExchangeRate")
                End If
                m_ExchangeRate = Value
                DirtyFields("ExchangeRate") = "ExchangeRate"
                ' The Double is stored boxed as an Object in AssignmentParams, so whatever reads
                ' it gets the same numeric value that was assigned to m_ExchangeRate.
                AssignmentParams.Item("@param_ExchangeRate") = Value
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property
    'Property for IsActive
    Public Property IsActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsActive
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                End If
                m_IsActive = Value
                DirtyFields("IsActive") = "IsActive"
                AssignmentParams.Item("@param_IsActive") = Value
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property
    'Property for CreationDate
    Public Property CreationDate() As Date
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Get

        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                m_CreationDate = Value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams.Item("@param_CreationDate") = Value
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property
    'Property for ModifiedDate
    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Get

        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams.Item("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property
    'Property for CreatedbyUser
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                m_CreatedbyUser = Value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams.Item("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property
    'Property for ModifiedbyUser
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                m_ModifiedbyUser = Value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams.Item("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentCurrencyException
            End If
        End Set
    End Property


    ' --------------------------------------------------------
    ' The constructor
    '---------------------------------------------------------
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor has returned, so code that runs inside
        ' MyBase.New does not yet see "Currency" set by this class.
        Table = "Currency"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired go to the base class unchanged; when the
        ' caller omits them, Transaction is Nothing and IsLockRequired is False.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Currency"
    End Sub

    ''' <summary>
    ''' Fills the fields directly and not through the setters, so loading a row adds nothing to
    ''' DirtyFields or AssignmentParams and skips the IsAffected and ExpressionParams checks. Each
    ''' column is found by name, so a column missing from the result set makes GetOrdinal fail. The
    ''' whole load then stops, and any fields already filled keep their new values.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Get the value of the CurrencyCode column
            If Not Reader.IsDBNull(Reader.GetOrdinal("CurrencyCode")) Then
                ' GetValue returns an Object, and the assignment converts it implicitly to the
                ' field's type, so a column type that cannot convert throws an
                ' InvalidCastException here.
                m_CurrencyCode = Reader.GetValue(Reader.GetOrdinal("CurrencyCode"))
            End If
            ' Get the value of the Description column
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then
                m_Description = Reader.GetValue(Reader.GetOrdinal("Description"))
            End If
            ' Get the value of the ShortDescription column
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShortDescription")) Then
                m_ShortDescription = Reader.GetValue(Reader.GetOrdinal("ShortDescription"))
            End If
            ' Get the value of the ExchangeRate column
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExchangeRate")) Then
                ' The stored value is converted to Double; for example, a numeric column holding
                ' 1.25 gives m_ExchangeRate = 1.25.
                m_ExchangeRate = Reader.GetValue(Reader.GetOrdinal("ExchangeRate"))
            End If
            ' Get the value of the IsActive column
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            End If
            ' Get the value of the CreationDate column
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            ' Get the value of the ModifiedDate column
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            ' Get the value of the CreatedbyUser column
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If
            ' Get the value of the ModifiedbyUser column
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If
        Catch ex As Exception
            ' Any failure from the reader is passed on to the caller and not swallowed.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes only DirtyFields and AssignmentParams. The m_ fields stay unchanged, so a getter
    ''' still returns the old value after this call, and the IsAffected and ExpressionParams checks
    ''' are not applied.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim PropertyName As String
            For Each PropertyName In PropertyTable.Keys
                ' The DirtyFields key keeps any spaces in the name, while the parameter key drops
                ' them. For example, an entry "Exchange Rate" = 1.5 records DirtyFields("Exchange
                ' Rate") and AssignmentParams("@param_ExchangeRate") = 1.5.
                DirtyFields.Item(PropertyName) = PropertyName & ""
                AssignmentParams.Item("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' The caller supplies the property names as keys, and this method replaces each value in that
    ''' same Hashtable with the property's current value. The table is changed in place, so the
    ''' caller's object is updated even though it is not reassigned.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Try
            'Instantiate hashtable to hold the properties and values
            Dim PropertyHash As New Hashtable
            Dim PropertyName As String
            'Get current type
            Dim CurrentType As Type = Me.GetType()
            'Get a property info reference for reading the value
            Dim PropertyInf As System.Reflection.PropertyInfo
            'Copy propertytable into propertyhash
            For Each PropertyName In PropertyTable.Keys
                ' Hashtable keys are enumerated from a copy because assigning to PropertyTable
                ' while enumerating its own Keys would invalidate the enumerator.
                PropertyHash.Add(PropertyName, PropertyTable(PropertyName))
            Next
            'Now cycle through the hashtable to set the values
            For Each PropertyName In PropertyHash.Keys
                ' Spaces are removed before the lookup, so "Created by User" resolves to
                ' CreatedbyUser. The lookup uses the runtime type, so properties of subclasses and
                ' of GenericWrapper can also be found, and the name must match case exactly.
                PropertyInf = CurrentType.GetProperty(Replace(PropertyName, " ", ""))
                If Not PropertyInf Is Nothing Then
                    ' The value is read through the public getter, so it throws
                    ' NoCurrentCurrencyException when IsAffected is True.
                    PropertyTable(PropertyName) = PropertyInf.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop, but entries handled before it already hold
                    ' their new values, so the caller's table can be left partly updated.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type Currency", Replace(PropertyName, " ", ""), "Currency")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
