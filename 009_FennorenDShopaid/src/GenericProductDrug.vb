''' <summary>
''' Maps one ProductDrug row onto backing fields and uses the same GenericWrapper change tracking as
''' GenericProductAttributeValue. The row has eight columns, including two dates, two user-name
''' strings, an isActive flag and OldCode. Data arrives from an IDataReader through
''' SetFieldValuesToFieldMembers. Edits leave through DirtyFields and AssignmentParams, which the
''' typed setters fill one column at a time and SetProperties fills in bulk from a Hashtable.
''' GetProperties goes the other way, reading values by property name through reflection. Every
''' typed getter and setter throws NoCurrentProductDrugException while IsAffected is set, and
''' setters reject a column already held in ExpressionParams.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericProductDrug
    Inherits GenericWrapper

    ''' <summary>
    ''' ProductDrugCode is handled like any other column: nothing here treats it as a key, so its
    ''' setter marks it dirty and queues an assignment parameter for it.
    ''' </summary>
    Private m_ProductDrugCode As Integer
    Public Property ProductDrugCode As Integer
        Get
            ' While IsAffected is true the getter throws NoCurrentProductDrugException instead of
            ' returning the field. GetProperties reaches this getter too, so it fails the same
            ' way.
            If Not MyBase.IsAffected Then
                Return m_ProductDrugCode
            Else
                Throw New NoCurrentProductDrugException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not MyBase.IsAffected Then
                ' A pending expression for this column blocks a direct value. The check comes
                ' before the write, so a rejected set changes nothing.
                If MyBase.ExpressionParams.ContainsKey("@param_ProductDrugCode") = True Then
                    Throw New ExpressionFoundException("ProductDrugCode")
                End If
                m_ProductDrugCode = Value
                ' DirtyFields is keyed by the bare column name, while AssignmentParams uses the
                ' "@param_" form, e.g. "ProductDrugCode" and "@param_ProductDrugCode".
                MyBase.DirtyFields("ProductDrugCode") = "ProductDrugCode"
                MyBase.AssignmentParams("@param_ProductDrugCode") = CObj(Value)
            Else
                Throw New NoCurrentProductDrugException
            End If
        End Set
    End Property
    Private m_Description As String
    Public Property Description As String
        Get
            If Not MyBase.IsAffected Then
                Return m_Description
            Else
                Throw New NoCurrentProductDrugException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_Description") = True Then
                    Throw New ExpressionFoundException("Description")
                End If
                m_Description = Value
                MyBase.DirtyFields("Description") = "Description"
                MyBase.AssignmentParams("@param_Description") = CObj(Value)
            Else
                Throw New NoCurrentProductDrugException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Date cannot be Nothing, so a fresh object holds Date.MinValue here until a non-null
    ''' CreationDate is loaded or set.
    ''' </summary>
    Private m_CreationDate As Date
    Public Property CreationDate As Date
        Get
            If Not MyBase.IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentProductDrugException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_CreationDate") = True Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                m_CreationDate = Value
                MyBase.DirtyFields("CreationDate") = "CreationDate"
                MyBase.AssignmentParams("@param_CreationDate") = CObj(Value)
            Else
                Throw New NoCurrentProductDrugException
            End If
        End Set
    End Property
    Private m_ModifiedDate As Date
    Public Property ModifiedDate As Date
        Get
            If Not MyBase.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentProductDrugException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_ModifiedDate") = True Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = Value
                MyBase.DirtyFields("ModifiedDate") = "ModifiedDate"
                MyBase.AssignmentParams("@param_ModifiedDate") = CObj(Value)
            Else
                Throw New NoCurrentProductDrugException
            End If
        End Set
    End Property
    Private m_CreatedbyUser As String
    Public Property CreatedbyUser As String
        Get
            If Not MyBase.IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentProductDrugException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_CreatedbyUser") = True Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                m_CreatedbyUser = Value
                MyBase.DirtyFields("CreatedbyUser") = "CreatedbyUser"
                MyBase.AssignmentParams("@param_CreatedbyUser") = CObj(Value)
            Else
                Throw New NoCurrentProductDrugException
            End If
        End Set
    End Property
    Private m_ModifiedbyUser As String
    Public Property ModifiedbyUser As String
        Get
            If Not MyBase.IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentProductDrugException
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_ModifiedbyUser") = True Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                m_ModifiedbyUser = Value
                MyBase.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                MyBase.AssignmentParams("@param_ModifiedbyUser") = CObj(Value)
            Else
                Throw New NoCurrentProductDrugException
            End If
        End Set
    End Property
    ''' <summary>
    ''' On a new object this stays False until it is loaded or set, and a DBNull isActive column
    ''' leaves it False, so a missing flag reads as inactive.
    ''' </summary>
    Private m_isActive As Boolean
    Public Property isActive As Boolean
        Get
            If Not MyBase.IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentProductDrugException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_isActive") = True Then
                    Throw New ExpressionFoundException("isActive")
                End If
                m_isActive = Value
                MyBase.DirtyFields("isActive") = "isActive"
                MyBase.AssignmentParams("@param_isActive") = CObj(Value)
            Else
                Throw New NoCurrentProductDrugException
            End If
        End Set
    End Property
    Private m_OldCode As Integer
    Public Property OldCode As Integer
        Get
            If Not MyBase.IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentProductDrugException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_OldCode") = True Then
                    Throw New ExpressionFoundException("OldCode")
                End If
                m_OldCode = Value
                MyBase.DirtyFields("OldCode") = "OldCode"
                MyBase.AssignmentParams("@param_OldCode") = CObj(Value)
            Else
                Throw New NoCurrentProductDrugException
            End If
        End Set
    End Property


#Region "Constructors"
    ''' <summary>
    ''' Table is assigned after the base constructor returns, so whatever GenericWrapper does during
    ''' construction happens before Table is "ProductDrug".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "ProductDrug"
    End Sub
    ''' <summary>
    ''' Condition and IsLockRequired pass to GenericWrapper unchanged, and the base class decides
    ''' how they are used.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "ProductDrug"
    End Sub
#End Region

#Region "Functions"
    ''' <summary>
    ''' Fills the eight fields from the reader's current row by column name. It writes the fields
    ''' directly, so loaded values are neither dirty nor queued, and it ignores IsAffected. A
    ''' missing column makes GetOrdinal throw, and a value that cannot convert makes CType throw; in
    ''' both cases the earlier fields are already overwritten.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            ' Each column is null-checked first because CType cannot convert DBNull, and a null
            ' column keeps whatever the field held before.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDrugCode")) Then
                m_ProductDrugCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductDrugCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then
                m_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                ' A bit column's Boolean passes through as is, and a numeric value converts, with
                ' 0 giving False and any other number True.
                m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), [Boolean])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), Integer)
            End If


        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Queues changes for many columns at once: each key becomes a dirty field and its value an
    ''' assignment parameter. Unlike the typed setters, it skips the IsAffected and ExpressionParams
    ''' checks and leaves the backing fields alone, so the getters keep returning the old values.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String
        Try
            ' Keys are enumerated as String, so a non-string key raises InvalidCastException, and
            ' entries written before it stay in DirtyFields and AssignmentParams.
            For Each PropertyName In PropertyTable.Keys
                ' Concatenating empty strings leaves the name unchanged, spaces included, so key
                ' "Old Code" is stored in DirtyFields as "Old Code".
                Me.DirtyFields.Item(PropertyName) = "" & PropertyName & ""
                ' Spaces are stripped only for the parameter name: key "Old Code" with value 7
                ' becomes AssignmentParams("@param_OldCode") = 7.
                AssignmentParams("@param_" & Replace(PropertyName.ToString(), " ", "")) = PropertyTable.Item(PropertyName)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Overwrites each entry of the caller's table with the current value of the property whose
    ''' name matches the key with spaces removed. The values passed in are ignored.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String
        Dim OtherPropertyTable As New Hashtable
        Dim PropertyInfo As System.Reflection.PropertyInfo
        Dim ProductDrugType As Type
        Try
            ProductDrugType = Me.GetType()
            For Each PropertyName In PropertyTable.Keys
                ' Keys are copied to a second table first because assigning into a Hashtable while
                ' enumerating its own Keys invalidates the enumerator.
                OtherPropertyTable.Add(PropertyName, PropertyTable.Item(PropertyName))
            Next

            For Each PropertyName In OtherPropertyTable.Keys
                ' GetType returns the runtime type, so properties declared by a derived class are
                ' found as well. The lookup is case-sensitive, so "isactive" does not match
                ' isActive.
                PropertyInfo = ProductDrugType.GetProperty(Replace(PropertyName, " ", ""))
                If PropertyInfo IsNot Nothing Then
                    ' The value is read through the property getter, so an object with IsAffected
                    ' set raises NoCurrentProductDrugException here.
                    PropertyTable.Item(PropertyName) = PropertyInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop. Entries filled before it keep their new
                    ' values, and the rest keep the caller's originals.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type ProductDrug", Replace(PropertyName, " ", ""), "ProductDrug")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
