' Holds one row of the GarmentType table in private fields and exposes it through properties wired
' to the change-tracking collections inherited from GenericWrapper. A derived class loads a row by
' handing a positioned IDataReader to SetFieldValuesToFieldMembers, which fills the fields without
' touching any tracking collection. Each property setter, and SetProperties for a whole Hashtable
' at once, records the column name in DirtyFields and the value in AssignmentParams under
' "@param_" plus that name. Getters and setters throw NoCurrentGarmentTypeException while
' IsAffected is True, and GetProperties reads through those getters, so it fails in the same
' state.
Imports Fennoren
Imports System.Reflection

''' <summary>
''' Only a derived class can be created, since the type is MustInherit and both constructors are
''' Protected; the Serializable attribute lets the runtime serializer carry the private m_ fields
''' with the instance.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericGarmentType
    Inherits GenericWrapper
#Region "FieldMembers"

    ''' <summary>
    ''' The m_ fields hold values read by SetFieldValuesToFieldMembers or written by the setters;
    ''' SetProperties never writes them, so after it runs the getters still return the earlier
    ''' values.
    ''' </summary>
    Private m_GarmentTypeCode As Integer
    Private m_GarmentTypeDescription As String
    Private m_Abbreviation As String
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean
#End Region

#Region "Fields"

    Public Property GarmentTypeCode() As Integer
        Get
            ' While IsAffected is True the getter throws instead of returning the field, so
            ' callers must check that flag or catch the exception before reading.
            If Not Me.IsAffected Then
                Return m_GarmentTypeCode
            Else
                Throw New NoCurrentGarmentTypeException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' A column already bound in ExpressionParams cannot also take a plain value; the
                ' check runs before anything is written, so a rejected set leaves the field,
                ' DirtyFields and AssignmentParams as they were.
                If Me.ExpressionParams.ContainsKey("@param_GarmentTypeCode") Then
                    Throw New ExpressionFoundException("GarmentTypeCode")
                Else
                    m_GarmentTypeCode = Value
                    ' Assigning through Item adds the key or overwrites it, so setting the same
                    ' property twice leaves one DirtyFields entry and one AssignmentParams entry
                    ' holding the later value.
                    Me.DirtyFields.Item("GarmentTypeCode") = "GarmentTypeCode"
                    Me.AssignmentParams.Item("@param_GarmentTypeCode") = Value
                End If
            Else
                Throw New NoCurrentGarmentTypeException
            End If

        End Set
    End Property

    Public Property GarmentTypeDescription() As String
        Get
            If Not Me.IsAffected Then
                Return m_GarmentTypeDescription
            Else
                Throw New NoCurrentGarmentTypeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GarmentTypeDescription") Then
                    Throw New ExpressionFoundException("GarmentTypeDescription")
                Else
                    m_GarmentTypeDescription = Value
                    Me.DirtyFields.Item("GarmentTypeDescription") = "GarmentTypeDescription"
                    Me.AssignmentParams.Item("@param_GarmentTypeDescription") = Value
                End If
            Else
                Throw New NoCurrentGarmentTypeException
            End If

        End Set
    End Property

    Public Property Abbreviation() As String
        Get
            If Not Me.IsAffected Then
                Return m_Abbreviation
            Else
                Throw New NoCurrentGarmentTypeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New ExpressionFoundException("Abbreviation")
                Else
                    m_Abbreviation = Value
                    Me.DirtyFields.Item("Abbreviation") = "Abbreviation"
                    Me.AssignmentParams.Item("@param_Abbreviation") = Value
                End If
            Else
                Throw New NoCurrentGarmentTypeException
            End If

        End Set
    End Property

    Public Property CreationDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentGarmentTypeException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    Me.DirtyFields.Item("CreationDate") = "CreationDate"
                    Me.AssignmentParams.Item("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentGarmentTypeException
            End If

        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentGarmentTypeException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    Me.DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    Me.AssignmentParams.Item("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentGarmentTypeException
            End If

        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentGarmentTypeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    Me.DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                    Me.AssignmentParams.Item("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentGarmentTypeException
            End If

        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentGarmentTypeException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    Me.DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                    Me.AssignmentParams.Item("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentGarmentTypeException
            End If

        End Set
    End Property

    Public Property isActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentGarmentTypeException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    Me.DirtyFields.Item("isActive") = "isActive"
                    Me.AssignmentParams.Item("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentGarmentTypeException
            End If

        End Set
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Table is assigned only after the base constructor returns; SetFieldValuesToFieldMembers
    ''' later puts it into its missing-column message.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "GarmentType"

    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "GarmentType"
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Copies the reader's current row into the m_ fields, finding each column by name, so the
    ''' caller must have positioned the reader on a row first. No DirtyFields or AssignmentParams
    ''' entries are made. On any exception the reader is closed before the error propagates; on
    ''' success it stays open for the caller.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column is skipped and the field keeps whatever it held before, not a reset
            ' default, so reusing one object for a second row can carry values over from the
            ' first.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GarmentTypeCode")) Then
                ' CInt converts whatever numeric type the provider returns: a Long 42 becomes 42,
                ' but a value above Integer.MaxValue raises OverflowException, which the general
                ' Catch below handles.
                m_GarmentTypeCode = CInt(Reader.GetValue(Reader.GetOrdinal("GarmentTypeCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GarmentTypeDescription")) Then
                m_GarmentTypeDescription = CStr(Reader.GetValue(Reader.GetOrdinal("GarmentTypeDescription")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                m_Abbreviation = CStr(Reader.GetValue(Reader.GetOrdinal("Abbreviation")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
            End If
        Catch ex As System.IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException when a name matches no column; its
            ' message goes into the ApplicationException text with Table. This Catch has to stay
            ' ahead of the general one, which would otherwise take the exception first.
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As System.Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Marks each key of PropertyTable as changed and stores its value as the matching parameter,
    ''' without checking IsAffected, ExpressionParams or whether a property of that name exists.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)

        '   Sets the Hashtable of Property Values to the Corresponding DirtyFields.
        '   Sets the Hashtable of Property Values to the Corresponding AssignmentParams.

        Dim strProperty As String
        Try
            ' Hashtable order is unspecified; it matters only when two keys differ just by spaces,
            ' such as "Garment Type Code" and "GarmentTypeCode", because both collapse to one
            ' entry and the one processed later wins.
            For Each strProperty In PropertyTable.Keys
                Me.DirtyFields.Item(Replace(strProperty.ToString(), " ", "")) = Replace(strProperty.ToString(), " ", "")
                ' Spaces are removed from both the parameter name and the DirtyFields key. For the
                ' key "Garment Type Code" the entries are DirtyFields("GarmentTypeCode") and
                ' AssignmentParams("@param_GarmentTypeCode").
                Me.AssignmentParams.Item("@param_" + CType(Replace(strProperty.ToString(), " ", ""), String)) = PropertyTable.Item(strProperty)
            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Sub


    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim Obj As String
        Dim Prop As PropertyInfo
        Dim typeObj As Type
        Dim PropertyTable2 As New Hashtable

        Try
            typeObj = MyBase.GetType()

            ' Writing values into PropertyTable while enumerating its own Keys would make the
            ' Hashtable enumerator throw, so the keys are walked from this copy instead.
            For Each Obj In PropertyTable.Keys
                PropertyTable2.Add(Obj, PropertyTable.Item(Obj))
            Next

            For Each Obj In PropertyTable2.Keys
                Prop = typeObj.GetProperty(Replace(Obj, " ", ""))
                If Not Prop Is Nothing Then
                    ' The value comes through the property getter, so with IsAffected True the
                    ' NoCurrentGarmentTypeException arrives wrapped in a
                    ' TargetInvocationException.
                    PropertyTable.Item(Obj) = Prop.GetValue(Me, Nothing)
                Else
                    ' The first unknown key ends the loop; entries already filled keep their new
                    ' values, and which ones those are depends on Hashtable order.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(Obj, " ", "") + " in type GarmentType", Replace(Obj, " ", ""), "GarmentType")
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
End Class
