' Maps one row of the L_Area table onto private fields and tracks which columns a caller changes.
' Rows come in through SetFieldValuesToFieldMembers, which fills the fields from an IDataReader
' without marking anything as changed. Changes go through the property setters or SetProperties,
' which record column names in DirtyFields and values in AssignmentParams under "@param_<name>"
' keys on the inherited GenericWrapper. While IsAffected is true every getter and setter throws
' NoCurrentL_AreaException, and a setter also refuses a column whose parameter already sits in
' ExpressionParams. GetProperties reads values back by reflection into a caller-supplied
' Hashtable.
Imports System
Imports System.Data

Imports Fennoren
''' <summary>
''' Lets instances be serialized with their private fields; the .NET Serializable attribute is not
''' inherited, so each derived class must carry its own to be serializable.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericL_Area
    Inherits Fennoren.GenericWrapper
    'Fields that match the columns in L_Area Table

#Region " Fields "        
    ''' <summary>
    ''' Backing fields hold the last loaded or assigned value; until then each keeps its type
    ''' default: 0 for Integer, Nothing for String, False for Boolean and DateTime.MinValue for
    ''' DateTime.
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
    Private m_OrgCode As Integer

#End Region

#Region " Properties "

    ''' <summary>
    ''' Every property below follows the same pattern: the getter returns the field, and the setter
    ''' stores the value and also queues it as a column assignment, so a derived class only needs to
    ''' read these fields and the two tracking tables.
    ''' </summary>
    Public Property Areacode() As Integer
        Get
            ' Reading is refused while IsAffected is true, so a caller must check or catch
            ' NoCurrentL_AreaException rather than get a stale value.
            If Not Me.IsAffected Then
                Return m_Areacode
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                ' An entry under the same parameter name in ExpressionParams means this column
                ' already has an expression assigned, so a plain value would clash with it; the
                ' setter throws instead and leaves the field unchanged.
                If ExpressionParams.ContainsKey("@param_Areacode") Then
                    Throw New ExpressionFoundException("Areacode")
                Else
                    m_Areacode = value
                    ' Key and value are both the property name, so setting the same property twice
                    ' keeps a single DirtyFields entry rather than a duplicate.
                    Me.DirtyFields("Areacode") = "Areacode"
                    ' The parameter name is "@param_" plus the property name, the same form that
                    ' SetProperties builds, so both routes write to the same AssignmentParams
                    ' entry and the later write wins.
                    Me.AssignmentParams("@param_Areacode") = value
                End If
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing is accepted and stored as is; no length or content check is made before the value is
    ''' queued.
    ''' </summary>
    Public Property Description() As String
        Get
            If Not Me.IsAffected Then
                Return m_Description
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Description") Then
                    Throw New ExpressionFoundException("Description")
                Else
                    m_Description = value
                    Me.DirtyFields("Description") = "Description"
                    Me.AssignmentParams("@param_Description") = value
                End If
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Set
    End Property

    Public Property Abbreviation() As String
        Get
            If Not Me.IsAffected Then
                Return m_Abbreviation
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New ExpressionFoundException("Abbreviation")
                Else
                    m_Abbreviation = value
                    Me.DirtyFields("Abbreviation") = "Abbreviation"
                    Me.AssignmentParams("@param_Abbreviation") = value
                End If
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Set
    End Property

    ''' <summary>
    ''' If the CreationDate column was null when the row was read and nothing was assigned since,
    ''' this returns DateTime.MinValue.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = value
                    Me.DirtyFields("CreationDate") = "CreationDate"
                    Me.AssignmentParams("@param_CreationDate") = value
                End If
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = value
                    Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                    Me.AssignmentParams("@param_ModifiedDate") = value
                End If
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Set
    End Property

    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = value
                    Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    Me.AssignmentParams("@param_CreatedbyUser") = value
                End If
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Set
    End Property

    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = value
                    Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    Me.AssignmentParams("@param_ModifiedbyUser") = value
                End If
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The lower-case name must match the reader column "isActive", and GetProperties finds it only
    ''' under this exact spelling because its reflection lookup is case-sensitive.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = value
                    Me.DirtyFields("isActive") = "isActive"
                    Me.AssignmentParams("@param_isActive") = value
                End If
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Set
    End Property

    Public Property OldCode() As String
        Get
            If Not Me.IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New ExpressionFoundException("OldCode")
                Else
                    m_OldCode = value
                    Me.DirtyFields("OldCode") = "OldCode"
                    Me.AssignmentParams("@param_OldCode") = value
                End If
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Set
    End Property

    Public Property StateCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_StateCode
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_StateCode") Then
                    Throw New ExpressionFoundException("StateCode")
                Else
                    m_StateCode = value
                    Me.DirtyFields("StateCode") = "StateCode"
                    Me.AssignmentParams("@param_StateCode") = value
                End If
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Set
    End Property

    Public Property CityCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CityCode
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CityCode") Then
                    Throw New ExpressionFoundException("CityCode")
                Else
                    m_CityCode = value
                    Me.DirtyFields("CityCode") = "CityCode"
                    Me.AssignmentParams("@param_CityCode") = value
                End If
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Integer is accepted; the setter does no range or sequence check against the stored
    ''' value.
    ''' </summary>
    Public Property LastBillAckNumber() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_LastBillAckNumber
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillAckNumber") Then
                    Throw New ExpressionFoundException("LastBillAckNumber")
                Else
                    m_LastBillAckNumber = value
                    Me.DirtyFields("LastBillAckNumber") = "LastBillAckNumber"
                    Me.AssignmentParams("@param_LastBillAckNumber") = value
                End If
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Set
    End Property

    Public Property LastBillAckPageNo() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_LastBillAckPageNo
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastBillAckPageNo") Then
                    Throw New ExpressionFoundException("LastBillAckPageNo")
                Else
                    m_LastBillAckPageNo = value
                    Me.DirtyFields("LastBillAckPageNo") = "LastBillAckPageNo"
                    Me.AssignmentParams("@param_LastBillAckPageNo") = value
                End If
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Set
    End Property

    Public Property OrgCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_OrgCode
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrgCode") Then
                    Throw New ExpressionFoundException("OrgCode")
                Else
                    m_OrgCode = value
                    Me.DirtyFields("OrgCode") = "OrgCode"
                    Me.AssignmentParams("@param_OrgCode") = value
                End If
            Else
                Throw New NoCurrentL_AreaException
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Builds an instance with only a connection and optional transaction, then names the table for
    ''' the inherited code.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ' Table is assigned after MyBase.New returns, so the base constructor runs before Table
        ' holds "L_Area".
        Me.Table = "L_Area"

    End Sub

    ''' <summary>
    ''' Passes the condition text, connection, transaction and lock flag straight to the base
    ''' constructor; Condition is not checked or changed here.
    ''' </summary>
    Protected Sub New(ByVal Condition As String _
               , ByVal Connection As IDbConnection _
               , Optional ByVal Transaction As IDbTransaction = Nothing _
               , Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        'Assign the string L_Area to Table variable from the base class

        Me.Table = "L_Area"

    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the fields, so the reader must already be positioned on
    ''' a row. DirtyFields and AssignmentParams are left untouched, so loaded values are not treated
    ''' as changes. Derived classes may override it to read more columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try  'Trap for any exceptions that may occur
            ' A null column is skipped, not cleared: if StateCode was 5 from an earlier row and
            ' the new row has null, m_StateCode stays 5; on a fresh instance it stays 0.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Areacode")) Then
                ' CType applies Visual Basic conversion to the boxed value, so a numeric column of
                ' another width, such as a 16-bit integer, still converts to Integer; a value out
                ' of range or of an incompatible type throws and goes to the Catch.
                m_Areacode = CType(Reader.GetValue(Reader.GetOrdinal("Areacode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Description")) Then
                m_Description = CType(Reader.GetValue(Reader.GetOrdinal("Description")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("StateCode")) Then
                m_StateCode = CType(Reader.GetValue(Reader.GetOrdinal("StateCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CityCode")) Then
                m_CityCode = CType(Reader.GetValue(Reader.GetOrdinal("CityCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillAckNumber")) Then
                m_LastBillAckNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastBillAckNumber")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastBillAckPageNo")) Then
                m_LastBillAckPageNo = CType(Reader.GetValue(Reader.GetOrdinal("LastBillAckPageNo")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgCode")) Then
                m_OrgCode = CType(Reader.GetValue(Reader.GetOrdinal("OrgCode")), Integer)
            End If

        Catch ex As Exception   'Throw an exception if any exceptions occur
            ' The caught exception is rethrown, so a failing column stops the load with the fields
            ' before it already set.
            Throw ex
        End Try

    End Sub

    Public Sub SetProperties(ByVal PropertyTable As Hashtable)

        Dim PropertyName As String  'Name of the property that has to be set

        Try ' Trap for any exceptions that occur
            ' Unlike the setters, this loop checks neither IsAffected nor ExpressionParams and
            ' does not update the m_ fields, so a getter still returns the old value after this
            ' call.
            For Each PropertyName In PropertyTable.Keys
                Me.DirtyFields(Replace(PropertyName.ToString, " ", "")) = "" & Replace(PropertyName.ToString, " ", "") & ""
                ' Spaces are stripped from both the DirtyFields key and the parameter name, so a key
                ' "Old Code" is stored in DirtyFields as "OldCode" and in AssignmentParams as
                ' "@param_OldCode". Keys are not checked against the properties of this class.
                Me.AssignmentParams("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
            Next
        Catch ex As Exception   'Throw the caught exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Fills in the values of the caller's own Hashtable for each key it already holds; keys are
    ''' property names, and spaces in them are ignored for the lookup. For example, a table holding
    ''' "City Code" -&gt; Nothing comes back with "City Code" -&gt; the current CityCode value,
    ''' keeping the caller's original key.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)

        Dim PropertyName As String          '´Name of the property whose value has to be returned
        Dim objPropertyInfo As Reflection.PropertyInfo      'Instance of PropertyInfo class. This will hold information regarding the property
        Dim objTypeInfo As Type             '' Instance of Type class, that will hold information regarding the class
        '''' which this instance is of. e.g Tx_AccHead
        Dim TempPropertyTable As New Hashtable      '´Temporary PropertyTable to hold the keys and values of the invoking PropertyTable

        Try  'Trap for any exceptions
            objTypeInfo = Me.GetType()  '´Get the type of the class. This will be Tx_AccHead for example
            ' The keys are first copied into a separate table because assigning to PropertyTable
            ' while enumerating its own Keys would make the Hashtable enumerator throw.
            For Each PropertyName In PropertyTable.Keys
                TempPropertyTable.Add(PropertyName, PropertyTable(PropertyName))  '´Copy the values from the 
                '´invoking PropertyTable to the Temporary PropertyTable
            Next

            For Each PropertyName In TempPropertyTable.Keys
                '´Get the PropertyInfo object for the corresponding property
                objPropertyInfo = objTypeInfo.GetProperty(Replace(PropertyName, " ", ""))
                ' Properties are found by reflection on the runtime type, so properties a derived
                ' class adds can be read too. The getter's own checks still apply, and an
                ' exception it throws reaches the caller wrapped by reflection.
                If Not objPropertyInfo Is Nothing Then
                    '´Set the value in the invoking property with the value of the object just retrieved.
                    PropertyTable(PropertyName) = objPropertyInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop; entries already processed keep their new
                    ' values while later ones keep whatever the caller put in.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type" & " L_Area", Replace(PropertyName, " ", ""), "L_Area")
                End If
            Next

        Catch ex As Exception
            Throw ex   'Throw the caught exception
        End Try


    End Sub
End Class
