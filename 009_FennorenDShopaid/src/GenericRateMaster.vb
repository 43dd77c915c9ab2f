' Maps one RateMaster row onto eleven typed properties for a GenericWrapper subclass and records
' changes for the base class. The constructors fix the table name, and
' SetFieldValuesToFieldMembers fills the backing fields from a data reader without marking
' anything dirty. Property setters, and SetProperties in bulk by name, feed DirtyFields and
' AssignmentParams with "@param_"-prefixed keys. GetProperties answers a Hashtable of names by
' reading the public getters through reflection. Every getter and setter throws
' NoCurrentRateMasterException while IsAffected is true.
Imports System.Reflection
Imports Fennoren.Constants
<Serializable()> Public MustInherit Class GenericRateMaster ' Class Declaration
    Inherits GenericWrapper


    ''' <summary>
    ''' As in the sibling wrappers, Table is assigned after MyBase.New returns.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "RateMaster"
    End Sub

    ''' <summary>
    ''' Passes Condition, Transaction and IsLockRequired straight to the base constructor; nothing
    ''' here checks or uses them.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "RateMaster"
    End Sub


    ''' <summary>
    ''' RateID starts at 0, which a caller cannot tell apart from a loaded 0 or a NULL column
    ''' skipped by the loader.
    ''' </summary>
    Private m_RateID As Integer
    Public Property RateID() As Integer
        Get
            If Not IsAffected Then
                Return m_RateID
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The check comes before any write, so a rejected assignment leaves the field,
                ' DirtyFields and AssignmentParams as they were.
                If ExpressionParams.ContainsKey("@param_RateID") Then
                    Throw New ExpressionFoundException("RateID")
                Else
                    m_RateID = Value
                    DirtyFields("RateID") = "RateID"
                    AssignmentParams("@param_RateID") = Value
                End If
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Set
    End Property

    Private m_Productcode As Integer
    ''' <summary>
    ''' The name is spelled Productcode, and GetProperties compares names case-sensitively. A
    ''' request for "ProductCode" therefore ends in PropertyNotFoundException, while "Product code"
    ''' works because only spaces are stripped.
    ''' </summary>
    Public Property Productcode() As Integer
        Get
            If Not IsAffected Then
                Return m_Productcode
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Productcode") Then
                    Throw New ExpressionFoundException("Productcode")
                Else
                    m_Productcode = Value
                    DirtyFields("Productcode") = "Productcode"
                    AssignmentParams("@param_Productcode") = Value
                End If
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Set
    End Property

    Private m_Ratetype As Integer
    Public Property Ratetype() As Integer
        Get
            If Not IsAffected Then
                Return m_Ratetype
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Ratetype") Then
                    Throw New ExpressionFoundException("Ratetype")
                Else
                    m_Ratetype = Value
                    DirtyFields("Ratetype") = "Ratetype"
                    AssignmentParams("@param_Ratetype") = Value
                End If
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Set
    End Property

    Private m_RateDesc As String
    Public Property RateDesc() As String
        Get
            If Not IsAffected Then
                Return m_RateDesc
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RateDesc") Then
                    Throw New ExpressionFoundException("RateDesc")
                Else
                    m_RateDesc = Value
                    DirtyFields("RateDesc") = "RateDesc"
                    AssignmentParams("@param_RateDesc") = Value
                End If
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Set
    End Property

    Private m_Calcpercentage As [Double]
    ''' <summary>
    ''' Calcpercentage is stored exactly as given; nothing here checks its range or scales it, so
    ''' 12.5 stays 12.5.
    ''' </summary>
    Public Property Calcpercentage() As [Double]
        Get
            If Not IsAffected Then
                Return m_Calcpercentage
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Get
        Set(ByVal Value As [Double])
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Calcpercentage") Then
                    Throw New ExpressionFoundException("Calcpercentage")
                Else
                    m_Calcpercentage = Value
                    DirtyFields("Calcpercentage") = "Calcpercentage"
                    AssignmentParams("@param_Calcpercentage") = Value
                End If
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Set
    End Property

    Private m_Creationdate As DateTime
    Public Property Creationdate() As DateTime
        Get
            If Not IsAffected Then
                Return m_Creationdate
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Creationdate") Then
                    Throw New ExpressionFoundException("Creationdate")
                Else
                    m_Creationdate = Value
                    DirtyFields("Creationdate") = "Creationdate"
                    AssignmentParams("@param_Creationdate") = Value
                End If
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Set
    End Property

    Private m_Createdbyuser As String
    Public Property Createdbyuser() As String
        Get
            If Not IsAffected Then
                Return m_Createdbyuser
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Createdbyuser") Then
                    Throw New ExpressionFoundException("Createdbyuser")
                Else
                    m_Createdbyuser = Value
                    DirtyFields("Createdbyuser") = "Createdbyuser"
                    AssignmentParams("@param_Createdbyuser") = Value
                End If
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Set
    End Property

    Private m_Modifiedbyuser As String
    Public Property Modifiedbyuser() As String
        Get
            If Not IsAffected Then
                Return m_Modifiedbyuser
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Modifiedbyuser") Then
                    Throw New ExpressionFoundException("Modifiedbyuser")
                Else
                    m_Modifiedbyuser = Value
                    DirtyFields("Modifiedbyuser") = "Modifiedbyuser"
                    AssignmentParams("@param_Modifiedbyuser") = Value
                End If
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Set
    End Property

    Private m_Modifieddate As DateTime
    Public Property Modifieddate() As DateTime
        Get
            If Not IsAffected Then
                Return m_Modifieddate
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Modifieddate") Then
                    Throw New ExpressionFoundException("Modifieddate")
                Else
                    m_Modifieddate = Value
                    DirtyFields("Modifieddate") = "Modifieddate"
                    AssignmentParams("@param_Modifieddate") = Value
                End If
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Set
    End Property

    Private m_isActive As Boolean
    Public Property isActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = Value
                    DirtyFields("isActive") = "isActive"
                    AssignmentParams("@param_isActive") = Value
                End If
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Set
    End Property

    Private m_OrderId As Integer
    ''' <summary>
    ''' OrderId follows the same guards; like RateID and Productcode, it keeps 0 when unset.
    ''' </summary>
    Public Property OrderId() As Integer
        Get
            If Not IsAffected Then
                Return m_OrderId
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderId") Then
                    Throw New ExpressionFoundException("OrderId")
                Else
                    m_OrderId = Value
                    DirtyFields("OrderId") = "OrderId"
                    AssignmentParams("@param_OrderId") = Value
                End If
            Else
                Throw New NoCurrentRateMasterException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Reads the eleven columns by the same spellings as the properties, and a column absent from
    ''' the result set makes GetOrdinal throw before the rest are read. Loaded values do not enter
    ''' DirtyFields or AssignmentParams, and a NULL column leaves the earlier field value in place.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("RateID")) Then
                m_RateID = CType(Reader.GetValue(Reader.GetOrdinal("RateID")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then
                m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Ratetype")) Then
                m_Ratetype = CType(Reader.GetValue(Reader.GetOrdinal("Ratetype")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RateDesc")) Then
                m_RateDesc = CType(Reader.GetValue(Reader.GetOrdinal("RateDesc")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Calcpercentage")) Then
                ' CType turns a Decimal or Single column into a Double here, so a stored 12.50
                ' reads as 12.5.
                m_Calcpercentage = CType(Reader.GetValue(Reader.GetOrdinal("Calcpercentage")), [Double])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Creationdate")) Then
                m_Creationdate = CType(Reader.GetValue(Reader.GetOrdinal("Creationdate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Createdbyuser")) Then
                m_Createdbyuser = CType(Reader.GetValue(Reader.GetOrdinal("Createdbyuser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Modifiedbyuser")) Then
                m_Modifiedbyuser = CType(Reader.GetValue(Reader.GetOrdinal("Modifiedbyuser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Modifieddate")) Then
                m_Modifieddate = CType(Reader.GetValue(Reader.GetOrdinal("Modifieddate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                ' A bit column arrives as Boolean, but CType also accepts a numeric value, turning
                ' 0 into False and any other number into True.
                m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderId")) Then
                m_OrderId = CType(Reader.GetValue(Reader.GetOrdinal("OrderId")), Integer)
            End If

        Catch e As Exception
            ' Any failure is rethrown, and the fields copied before it stay updated.
            Throw e
        End Try

    End Sub

    ''' <summary>
    ''' This Method assigns Object Property Name/Value to the corresponding Object instance. This Method also marks the assigned Property as Dirty.
    ''' </summary>
    ''' <param name="PropertyTable">Hashtable containing the Property Name as Keys and their Values respectively.</param>
    Public Overloads Sub [SetProperties](ByVal PropertyTable As Hashtable)

        ' Keys are not checked against the declared properties and values are not converted, so a
        ' misspelt key such as "Ratetyp" is recorded just like a correct one.
        Try

            Dim sField As String
            ' Unlike the property setters, this loop performs no IsAffected or ExpressionParams
            ' check and does not write the backing fields, so RateDesc still returns its old value
            ' afterwards.
            For Each sField In PropertyTable.Keys
                DirtyFields(sField) = "" & sField & ""
                ' For example, the key "Rate Desc" with value "Gold" gives DirtyFields("Rate
                ' Desc") = "Rate Desc" and AssignmentParams("@param_RateDesc") = "Gold"; the
                ' DirtyFields key keeps the space.
                AssignmentParams("@param_" & Replace(sField.ToString(), " ", "")) = PropertyTable(sField)
            Next sField

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' This Method access values from an Object using specified Property names and stores them in hashtable instance and returns to the caller.
    ''' </summary>
    ''' <param name="PropertyTable">Object instance of type HashTable containing Property Name/Values.</param>
    Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)

        Dim sProperty As String
        Dim oInfo As PropertyInfo
        Dim oType As Type
        ' Copy of the caller's keys. PropertyTable is written inside the loop, and modifying a
        ' Hashtable while enumerating its Keys throws InvalidOperationException.
        Dim MyPropertyTable As New Hashtable
        Try


            ' Me.GetType is the runtime type, so public properties declared by a concrete subclass
            ' are found as well as those declared here.
            oType = Me.GetType
            For Each sProperty In PropertyTable.Keys
                MyPropertyTable.Add(sProperty, PropertyTable(sProperty))
            Next sProperty

            For Each sProperty In MyPropertyTable.Keys

                oInfo = oType.GetProperty(Replace(sProperty, " ", ""))
                If Not (oInfo Is Nothing) Then
                    ' Values are read through the getters, so every request fails with
                    ' NoCurrentRateMasterException while IsAffected is true.
                    PropertyTable(sProperty) = oInfo.GetValue(Me, Nothing)
                Else
                    ' The exception carries the stripped name and the table name; an empty
                    ' Hashtable from the caller never reaches this point and comes back unchanged.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(sProperty, " ", "") & " in type RateMaster", Replace(sProperty, " ", ""), "RateMaster")
                End If
            Next sProperty


        Catch ex As Exception
            Throw ex
        End Try

    End Sub

End Class
