' Maps one ProductModifierDetail row onto nine typed fields, each exposed through a property that
' works only while the inherited IsAffected flag is False. The fields include a Double rate, two
' audit dates and two user-name strings. Rows arrive through SetFieldValuesToFieldMembers, which
' fills the fields from a data reader without marking them dirty. Changes arrive in two ways: one
' at a time through the property setters, which update the field and record the change, or in bulk
' through SetProperties, which records changes from a Hashtable but leaves the fields alone.
' GetProperties goes the other way, reading property values by reflection into a caller's
' Hashtable.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports Fennoren.ComponentModel
Imports Fennoren.DShopaid.ShopaidExceptions
<Serializable()>
Public MustInherit Class GenericProductModifierDetail
    Inherits GenericWrapper
    Private m_ModifierID As Integer
    Private m_ActionCode As Integer
    Private m_ProductCode As Integer
    Private m_Rate As Double
    Private m_CreatedbyUser As String
    Private m_ModifiedDate As Date
    Private m_ModifiedbyUser As String
    Private m_CreationDate As Date
    Private m_IsDefault As Boolean
    Public Property ModifierID() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ModifierID
            Else : Throw New NoCurrentProductModifierDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifierID") Then
                    Throw New Fennoren.ExpressionFoundException("ModifierID")
                Else
                    m_ModifierID = Value
                    Me.DirtyFields("ModifierID") = "ModifierID"
                    Me.AssignmentParams("@param_ModifierID") = Value
                End If
            Else : Throw New NoCurrentProductModifierDetailException()
            End If
        End Set
    End Property
    Public Property ActionCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ActionCode
            Else : Throw New NoCurrentProductModifierDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ActionCode") Then
                    Throw New Fennoren.ExpressionFoundException("ActionCode")
                Else
                    m_ActionCode = Value
                    Me.DirtyFields("ActionCode") = "ActionCode"
                    Me.AssignmentParams("@param_ActionCode") = Value
                End If
            Else : Throw New NoCurrentProductModifierDetailException()
            End If
        End Set
    End Property
    Public Property ProductCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ProductCode
            Else : Throw New NoCurrentProductModifierDetailException()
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
            Else : Throw New NoCurrentProductModifierDetailException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Rate is a Double, so whatever Double the caller passes is stored in AssignmentParams as
    ''' given, with no rounding here.
    ''' </summary>
    Public Property Rate() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Rate
            Else : Throw New NoCurrentProductModifierDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Rate") Then
                    Throw New Fennoren.ExpressionFoundException("Rate")
                Else
                    m_Rate = Value
                    Me.DirtyFields("Rate") = "Rate"
                    Me.AssignmentParams("@param_Rate") = Value
                End If
            Else : Throw New NoCurrentProductModifierDetailException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' No Nothing or length check is made before the string is stored in the field and in
    ''' AssignmentParams.
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_CreatedbyUser
            Else : Throw New NoCurrentProductModifierDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    Me.AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else : Throw New NoCurrentProductModifierDetailException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date values are stored as given. A row whose ModifiedDate column is DBNull leaves this field
    ''' at Date's default, unless it was set earlier.
    ''' </summary>
    Public Property ModifiedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            Else : Throw New NoCurrentProductModifierDetailException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                    Me.AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else : Throw New NoCurrentProductModifierDetailException()
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedbyUser
            Else : Throw New NoCurrentProductModifierDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    Me.AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else : Throw New NoCurrentProductModifierDetailException()
            End If
        End Set
    End Property
    Public Property CreationDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_CreationDate
            Else : Throw New NoCurrentProductModifierDetailException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New Fennoren.ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    Me.DirtyFields("CreationDate") = "CreationDate"
                    Me.AssignmentParams("@param_CreationDate") = Value
                End If
            Else : Throw New NoCurrentProductModifierDetailException()
            End If
        End Set
    End Property
    Public Property IsDefault() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsDefault
            Else : Throw New NoCurrentProductModifierDetailException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsDefault") Then
                    Throw New Fennoren.ExpressionFoundException("IsDefault")
                Else
                    m_IsDefault = Value
                    Me.DirtyFields("IsDefault") = "IsDefault"
                    Me.AssignmentParams("@param_IsDefault") = Value
                End If
            Else : Throw New NoCurrentProductModifierDetailException()
            End If
        End Set
    End Property
  
    ''' <summary>
    ''' Both constructors forward to GenericWrapper and then set Table to "ProductModifierDetail",
    ''' the same name used in the missing-column message.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "ProductModifierDetail"
    End Sub
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ProductModifierDetail"
    End Sub


    ''' <summary>
    ''' All nine columns are looked up by name. A DBNull column is skipped, so its field keeps its
    ''' previous value, for example a Rate of 0 on a fresh object. Because the fields are written
    ''' directly, a load adds nothing to DirtyFields.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifierID")) Then
                m_ModifierID = Reader.GetValue(Reader.GetOrdinal("ModifierID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ActionCode")) Then
                m_ActionCode = Reader.GetValue(Reader.GetOrdinal("ActionCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
                m_Rate = Reader.GetValue(Reader.GetOrdinal("Rate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsDefault")) Then
                m_IsDefault = Reader.GetValue(Reader.GetOrdinal("IsDefault"))
            End If
        Catch GenericException As IndexOutOfRangeException
            ' A missing column surfaces from GetOrdinal as IndexOutOfRangeException. After the
            ' reader is closed, it becomes an ApplicationException naming the table. Columns read
            ' before the missing one stay loaded.
            Reader.Close()
            Throw New ApplicationException("The Field " + GenericException.Message + " does not exist in table " + Table)
        Catch GenericException As Exception
            ' Other failures, such as a value that does not convert to its field's type, also
            ' close the reader. A successful load leaves the reader open.
            Reader.Close()
            Throw GenericException
        End Try
    End Sub


    ''' <summary>
    ''' Writes only to the pending-change collections. It skips the backing fields, the IsAffected
    ''' guard and the ExpressionParams check that the setters use. As a result, the getters keep
    ''' returning the old values after this call, and the values are stored without type checking.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim Key As String
            ' Keys that differ only by spaces, such as "Is Default" and "IsDefault", land on the
            ' same entries. The one enumerated later wins, and Hashtable enumeration order is
            ' unspecified.
            For Each Key In PropertyTable.Keys
                Me.DirtyFields(Replace(Key.ToString(), " ", "")) = "" + Replace(Key.ToString(), " ", "") + ""
                ' The dirty entry and the parameter name both drop the key's spaces. For example,
                ' the key "Is Default" gives DirtyFields("IsDefault") and "@param_IsDefault". An
                ' empty table changes nothing.
                Me.AssignmentParams("@param_" + Replace(Key.ToString(), " ", "")) = PropertyTable(Key)
            Next
        Catch GenericException As Exception
            ' Nothing is rolled back on failure, so entries written before the error remain in
            ' DirtyFields and AssignmentParams.
            Throw GenericException
        End Try
    End Sub

    ''' <summary>
    ''' Fills in the values of the caller's table in place. Each key, with its spaces removed, must
    ''' name a public property of the runtime type, and that property's getter supplies the value.
    ''' For example, a table holding "Rate" and "Is Default" comes back with the current m_Rate and
    ''' m_IsDefault. The getters still apply the IsAffected guard, so this throws while IsAffected
    ''' is True.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Try

            Dim Key As String
            ' The keys are copied first because assigning into PropertyTable while enumerating its
            ' own Keys would invalidate the enumerator.
            Dim NewHashtable As New Hashtable
            Dim ThisType As Type
            ThisType = Me.GetType()
            For Each Key In PropertyTable.Keys
                NewHashtable.Add(Key, PropertyTable(Key))
            Next
            For Each Key In NewHashtable.Keys
                ' GetProperty matches names case-sensitively and searches the runtime type
                ' returned by Me.GetType(), so properties added by a derived class are also found.
                Dim PropInfo As PropertyInfo = ThisType.GetProperty(Replace(Key, " ", ""))
                If Not PropInfo Is Nothing Then
                    PropertyTable(Key) = PropInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the loop with PropertyNotFoundException. Keys handled
                    ' before it already hold their new values.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(Key, " ", "") + " in type ProductModifierDetail", Replace(Key, " ", ""), "ProductModifierDetail")
                End If
            Next
        Catch GenericException As Exception

            Throw GenericException
        End Try
    End Sub

  
End Class
