' Binds the "Area" table to typed properties on top of Fennoren.GenericWrapper.
' SetFieldValuesToFieldMembers copies one data-reader row directly into the private fields, and
' the property getters return those fields. The setters update a field, record the column in
' DirtyFields, and store its value in AssignmentParams under "@param_" plus the property name.
' SetProperties records those same two entries in bulk from a Hashtable without touching the
' fields, and GetProperties fills a Hashtable by reading the properties through reflection. Every
' getter and setter first requires IsAffected to be False, and a setter refuses a column that
' already has an ExpressionParams entry.
#Region " Option Statements "

Option Strict On
Option Explicit On 

#End Region

#Region " Imports "

Imports System
Imports Fennoren

#End Region

#Region " GenericArea Class "


''' -----------------------------------------------------------------------------
''' Project	 : ShopaidBusiness
''' Class	 : Area
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' This class is used to represent a Area object.
''' </summary>
''' -----------------------------------------------------------------------------
<Serializable()> _
Public MustInherit Class GenericArea

    Inherits Fennoren.GenericWrapper

#Region " Base Class Overrides "

    ''' <summary>
    ''' Copies one row into the fields. Each column is looked up by name with GetOrdinal, and a
    ''' DBNull column is skipped, so its field keeps whatever it held before: for a new instance
    ''' that is 0, Nothing, False or DateTime.MinValue. The fields are written directly rather than
    ''' through the setters. Loading a row therefore adds nothing to DirtyFields or AssignmentParams
    ''' and bypasses the IsAffected and ExpressionParams checks. The method is Overridable, so a
    ''' derived class can replace how the row is read.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim FieldOrdinal As Integer
            FieldOrdinal = Reader.GetOrdinal("Areacode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' CType converts the boxed reader value. A value that cannot convert to Integer
                ' raises an exception, which the general handler below passes on after closing the
                ' reader.
                Me.m_Areacode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If

            FieldOrdinal = Reader.GetOrdinal("Description")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_Description = CType(Reader.GetValue(FieldOrdinal), String)
            End If

            FieldOrdinal = Reader.GetOrdinal("Abbreviation")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_Abbreviation = CType(Reader.GetValue(FieldOrdinal), String)
            End If

            FieldOrdinal = Reader.GetOrdinal("CreationDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CreationDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If

            FieldOrdinal = Reader.GetOrdinal("ModifiedDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ModifiedDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If

            FieldOrdinal = Reader.GetOrdinal("CreatedbyUser")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CreatedbyUser = CType(Reader.GetValue(FieldOrdinal), String)
            End If

            FieldOrdinal = Reader.GetOrdinal("ModifiedbyUser")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ModifiedbyUser = CType(Reader.GetValue(FieldOrdinal), String)
            End If

            FieldOrdinal = Reader.GetOrdinal("isActive")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_isActive = CType(Reader.GetValue(FieldOrdinal), Boolean)
            End If

            FieldOrdinal = Reader.GetOrdinal("OldCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_OldCode = CType(Reader.GetValue(FieldOrdinal), String)
            End If

            FieldOrdinal = Reader.GetOrdinal("StateCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_StateCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If

            FieldOrdinal = Reader.GetOrdinal("CityCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CityCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If

            ' LastBillAckNumber and LastBillAckPageNo are read the same way. All thirteen column
            ' names must be present in the reader's result set, even when their values are null,
            ' or GetOrdinal fails.
            FieldOrdinal = Reader.GetOrdinal("LastBillAckNumber")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastBillAckNumber = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If

            FieldOrdinal = Reader.GetOrdinal("LastBillAckPageNo")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_LastBillAckPageNo = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
        Catch ex As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for a column name the reader lacks. The
            ' reader is closed before the new exception is raised, so after any failure the caller
            ' holds a closed reader and cannot read further rows from it.
            Reader.Close()
            ' The message joins the original exception text with Me.Table, which both constructors
            ' here set to "Area".
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            ' Any other failure, such as a failed conversion, also closes the reader before the
            ' exception is passed on.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Records a batch of changes given as name/value pairs. Only DirtyFields and AssignmentParams
    ''' are updated; the private fields keep their old values, so the getters do not show the new
    ''' values. Neither IsAffected nor ExpressionParams is checked here, unlike in the individual
    ''' setters. Names are not validated against the properties, and a key that differs from a
    ''' property name only by spaces maps to the same entries as that property's setter.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim Propertyname As String
            For Each Propertyname In PropertyTable.Keys
                ' The dirty-field key drops the name's spaces, like the parameter name below.
                Me.DirtyFields(Replace(Propertyname.ToString(), " ", "")) = (Replace(Propertyname.ToString(), " ", ""))
                ' The parameter name has spaces removed as well: "Last Bill Ack Number" becomes
                ' "@param_LastBillAckNumber". This matches the names the property setters use.
                Me.AssignmentParams("@param_" + (Replace(Propertyname.ToString(), " ", ""))) = PropertyTable(Propertyname)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's table in place. For each key, spaces are removed and the public property
    ''' of that name on the object's runtime type is read. Its value then replaces the entry under
    ''' the original key, spaces included: a key "City Code" receives the value of CityCode.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim TempTable As New Hashtable
        Dim ObjectType As Type
        Dim ThisProperty As String
        Dim Property_Renamed As Reflection.PropertyInfo

        Try
            ObjectType = Me.GetType
            ' The keys are copied into TempTable first because assigning to PropertyTable while
            ' enumerating PropertyTable.Keys would invalidate the enumerator and raise
            ' InvalidOperationException.
            For Each ThisProperty In PropertyTable.Keys
                TempTable.Add(ThisProperty, PropertyTable(ThisProperty))
            Next

            For Each ThisProperty In TempTable.Keys
                Property_Renamed = ObjectType.GetProperty(Replace(ThisProperty, " ", ""))
                If (Not Property_Renamed Is Nothing) Then
                    ' GetValue goes through the property getter, so when IsAffected is True the
                    ' NoCurrentAreaException reaches the caller wrapped in a
                    ' TargetInvocationException.
                    PropertyTable(ThisProperty) = Property_Renamed.GetValue(Me, Nothing)
                Else
                    ' Entries handled before an unknown name keep their new values, so the
                    ' caller's table can be left partly filled when this is thrown. The type name
                    ' in the message is "Area" even when the object is a derived class.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(ThisProperty, " ", "") + " in type Area", Replace(ThisProperty, " ", ""), "Area")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region " Private Members "

    ''' <summary>
    ''' Backing fields for the thirteen columns. They are written by the row loader and by the
    ''' setters, and are read only through properties that require IsAffected to be False.
    ''' </summary>
    Private m_Areacode As Integer
    Private m_Description As String
    Private m_Abbreviation As String
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean
    Private m_OldCode As String
    Private m_StateCode As Integer
    Private m_CityCode As Integer
    Private m_LastBillAckNumber As Integer
    Private m_LastBillAckPageNo As Integer
#End Region

#Region " Class Constructors "

    ''' <summary>
    ''' Table is assigned after the base constructor has returned, so it holds "Area" for everything
    ''' done once construction completes.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "Area"
    End Sub

    ''' <summary>
    ''' Works like the other constructor but also passes a condition string and a lock flag to the
    ''' base constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Area"
    End Sub

#End Region


#Region " Public Properties "

    ''' <summary>
    ''' Each property below follows this pattern. The getter throws NoCurrentAreaException while
    ''' IsAffected is True instead of returning the field.
    ''' </summary>
    Public Property Areacode() As Integer
        Get
            If (Not Me.IsAffected) Then
                Areacode = Me.m_Areacode
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                ' A column that already has an ExpressionParams entry under the same "@param_" key
                ' cannot also take a plain value. The setter throws ExpressionFoundException and
                ' leaves the field, DirtyFields and AssignmentParams unchanged.
                If (Me.ExpressionParams.ContainsKey("@param_Areacode")) Then
                    Throw New ExpressionFoundException("Areacode")
                Else
                    Me.m_Areacode = Value
                    ' DirtyFields uses the column name as both key and value, so assigning twice
                    ' leaves a single entry. The later assignment also replaces the stored
                    ' parameter value on the next line.
                    Me.DirtyFields("Areacode") = ("Areacode")
                    Me.AssignmentParams("@param_Areacode") = Value
                End If
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property

    Public Property Description() As String
        Get
            If (Not Me.IsAffected) Then
                Description = Me.m_Description
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Description")) Then
                    Throw New ExpressionFoundException("Description")
                Else
                    Me.m_Description = Value
                    Me.DirtyFields("Description") = ("Description")
                    Me.AssignmentParams("@param_Description") = Value
                End If
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property

    Public Property Abbreviation() As String
        Get
            If (Not Me.IsAffected) Then
                Abbreviation = Me.m_Abbreviation
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_Abbreviation")) Then
                    Throw New ExpressionFoundException("Abbreviation")
                Else
                    Me.m_Abbreviation = Value
                    Me.DirtyFields("Abbreviation") = ("Abbreviation")
                    Me.AssignmentParams("@param_Abbreviation") = Value
                End If
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date columns use the same checks. The field starts at DateTime.MinValue until a row or a
    ''' setter supplies a value.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                CreationDate = Me.m_CreationDate
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CreationDate")) Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    Me.m_CreationDate = Value
                    Me.DirtyFields("CreationDate") = ("CreationDate")
                    Me.AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                ModifiedDate = Me.m_ModifiedDate
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ModifiedDate")) Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    Me.m_ModifiedDate = Value
                    Me.DirtyFields("ModifiedDate") = ("ModifiedDate")
                    Me.AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If (Not Me.IsAffected) Then
                CreatedbyUser = Me.m_CreatedbyUser
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CreatedbyUser")) Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    Me.m_CreatedbyUser = Value
                    Me.DirtyFields("CreatedbyUser") = ("CreatedbyUser")
                    Me.AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If (Not Me.IsAffected) Then
                ModifiedbyUser = Me.m_ModifiedbyUser
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser")) Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    Me.m_ModifiedbyUser = Value
                    Me.DirtyFields("ModifiedbyUser") = ("ModifiedbyUser")
                    Me.AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property

    Public Property isActive() As Boolean
        Get
            If (Not Me.IsAffected) Then
                isActive = Me.m_isActive
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_isActive")) Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    Me.m_isActive = Value
                    Me.DirtyFields("isActive") = ("isActive")
                    Me.AssignmentParams("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property

    Public Property OldCode() As String
        Get
            If (Not Me.IsAffected) Then
                OldCode = Me.m_OldCode
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_OldCode")) Then
                    Throw New ExpressionFoundException("OldCode")
                Else
                    Me.m_OldCode = Value
                    Me.DirtyFields("OldCode") = ("OldCode")
                    Me.AssignmentParams("@param_OldCode") = Value
                End If
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property

    ''' <summary>
    ''' StateCode and CityCode are stored as plain integers; nothing here checks them against any
    ''' other table.
    ''' </summary>
    Public Property StateCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                StateCode = Me.m_StateCode
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_StateCode")) Then
                    Throw New ExpressionFoundException("StateCode")
                Else
                    Me.m_StateCode = Value
                    Me.DirtyFields("StateCode") = ("StateCode")
                    Me.AssignmentParams("@param_StateCode") = Value
                End If
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property

    Public Property CityCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                CityCode = Me.m_CityCode
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CityCode")) Then
                    Throw New ExpressionFoundException("CityCode")
                Else
                    Me.m_CityCode = Value
                    Me.DirtyFields("CityCode") = ("CityCode")
                    Me.AssignmentParams("@param_CityCode") = Value
                End If
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property

    Public Property LastBillAckNumber() As Integer
        Get
            If (Not Me.IsAffected) Then
                LastBillAckNumber = Me.m_LastBillAckNumber
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastBillAckNumber")) Then
                    Throw New ExpressionFoundException("LastBillAckNumber")
                Else
                    Me.m_LastBillAckNumber = Value
                    Me.DirtyFields("LastBillAckNumber") = ("LastBillAckNumber")
                    Me.AssignmentParams("@param_LastBillAckNumber") = Value
                End If
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the last property in the set. A column added to the table needs a field, a reader
    ''' block in SetFieldValuesToFieldMembers and a property built like this one, with matching
    ''' names in all three.
    ''' </summary>
    Public Property LastBillAckPageNo() As Integer
        Get
            If (Not Me.IsAffected) Then
                LastBillAckPageNo = Me.m_LastBillAckPageNo
            Else
                Throw New NoCurrentAreaException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_LastBillAckPageNo")) Then
                    Throw New ExpressionFoundException("LastBillAckPageNo")
                Else
                    Me.m_LastBillAckPageNo = Value
                    Me.DirtyFields("LastBillAckPageNo") = ("LastBillAckPageNo")
                    Me.AssignmentParams("@param_LastBillAckPageNo") = Value
                End If
            Else
                Throw New NoCurrentAreaException
            End If
        End Set
    End Property


#End Region

End Class

#End Region
