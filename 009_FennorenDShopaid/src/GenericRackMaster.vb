' Maps one RackMaster table row onto typed properties for a GenericWrapper subclass, and records
' each change so the base class can use it. The constructors name the table, and
' SetFieldValuesToFieldMembers copies a data reader's current row into the backing fields. Each
' property setter writes its backing field, puts the field name into DirtyFields, and puts the
' value into AssignmentParams under an "@param_" key. SetProperties fills those same two
' collections from a Hashtable by name, and GetProperties reads current values back into a
' caller's Hashtable through reflection. Every getter and setter throws
' NoCurrentRackMasterException while IsAffected is true.
Imports System.Reflection
Imports Fennoren.Constants
<Serializable()> Public MustInherit Class GenericRackMaster ' Class Declaration
    Inherits GenericWrapper


    ''' <summary>
    ''' Table is set only after MyBase.New has returned, so anything the base constructor does runs
    ''' before this table name is in place.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "RackMaster"
    End Sub

    ''' <summary>
    ''' Works like the first constructor but also hands the Condition string and the lock flag to
    ''' the base; the table name is again assigned afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "RackMaster"
    End Sub


    ''' <summary>
    ''' Backing field for RackCode; it holds 0 until a setter or SetFieldValuesToFieldMembers writes
    ''' it.
    ''' </summary>
    Private m_RackCode As Integer
    Public Property RackCode() As Integer
        Get
            If Not IsAffected Then
                Return m_RackCode
            Else
                Throw New NoCurrentRackMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RackCode") Then
                    Throw New ExpressionFoundException("RackCode")
                Else
                    m_RackCode = Value
                    DirtyFields("RackCode") = "RackCode"
                    AssignmentParams("@param_RackCode") = Value
                End If
            Else
                Throw New NoCurrentRackMasterException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' RackDescription is a String, so it stays Nothing until it is set or loaded; a DBNull column
    ''' in the reader also leaves it Nothing on a fresh instance.
    ''' </summary>
    Private m_RackDescription As String
    Public Property RackDescription() As String
        Get
            If Not IsAffected Then
                Return m_RackDescription
            Else
                Throw New NoCurrentRackMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_RackDescription") Then
                    Throw New ExpressionFoundException("RackDescription")
                Else
                    m_RackDescription = Value
                    DirtyFields("RackDescription") = "RackDescription"
                    AssignmentParams("@param_RackDescription") = Value
                End If
            Else
                Throw New NoCurrentRackMasterException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreationDate stays DateTime.MinValue when neither a setter nor a non-null column has written
    ''' it.
    ''' </summary>
    Private m_CreationDate As DateTime
    Public Property CreationDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentRackMasterException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentRackMasterException()
            End If
        End Set
    End Property

    Private m_CreatedByUser As String
    Public Property CreatedByUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedByUser
            Else
                Throw New NoCurrentRackMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedByUser") Then
                    Throw New ExpressionFoundException("CreatedByUser")
                Else
                    m_CreatedByUser = Value
                    DirtyFields("CreatedByUser") = "CreatedByUser"
                    AssignmentParams("@param_CreatedByUser") = Value
                End If
            Else
                Throw New NoCurrentRackMasterException()
            End If
        End Set
    End Property

    Private m_ModifiedDate As DateTime
    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentRackMasterException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentRackMasterException()
            End If
        End Set
    End Property

    Private m_ModifiedByUser As String
    Public Property ModifiedByUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedByUser
            Else
                Throw New NoCurrentRackMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedByUser") Then
                    Throw New ExpressionFoundException("ModifiedByUser")
                Else
                    m_ModifiedByUser = Value
                    DirtyFields("ModifiedByUser") = "ModifiedByUser"
                    AssignmentParams("@param_ModifiedByUser") = Value
                End If
            Else
                Throw New NoCurrentRackMasterException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The property name starts with a lower-case i, and GetProperties looks names up
    ''' case-sensitively, so a key "IsActive" there raises PropertyNotFoundException instead of
    ''' reading this value.
    ''' </summary>
    Private m_isActive As Boolean
    Public Property isActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentRackMasterException()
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
                Throw New NoCurrentRackMasterException()
            End If
        End Set
    End Property

    Private m_OldCode As String
    Public Property OldCode() As String
        Get
            If Not IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentRackMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New ExpressionFoundException("OldCode")
                Else
                    m_OldCode = Value
                    DirtyFields("OldCode") = "OldCode"
                    AssignmentParams("@param_OldCode") = Value
                End If
            Else
                Throw New NoCurrentRackMasterException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Copies the reader's current row into the backing fields without touching DirtyFields or
    ''' AssignmentParams, so loaded values are not recorded as changes. The reader must already be
    ''' positioned on a row. Each column is found by name, so a missing column makes GetOrdinal
    ''' throw. A DBNull column is skipped and keeps the field's earlier value; for example, a
    ''' RackDescription set before the load survives a NULL column.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then
                ' CType converts rather than only casting, so a column of another integer type is
                ' widened to Integer; a value that cannot convert throws.
                m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackDescription")) Then
                m_RackDescription = CType(Reader.GetValue(Reader.GetOrdinal("RackDescription")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) Then
                m_CreatedByUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedByUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then
                m_ModifiedByUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)
            End If

        Catch e As Exception
            ' A failure on any column is rethrown and stops the load, leaving the columns read
            ' before it already copied.
            Throw e
        End Try

    End Sub

    ''' <summary>
    ''' This Method assigns Object Property Name/Value to the corresponding Object instance. This Method also marks the assigned Property as Dirty.
    ''' </summary>
    ''' <param name="PropertyTable">Hashtable containing the Property Name as Keys and their Values respectively.</param>
    Public Overloads Sub [SetProperties](ByVal PropertyTable As Hashtable)

        ' Unlike the property setters, this path checks neither IsAffected nor ExpressionParams
        ' and leaves the m_ backing fields untouched, so the getters keep returning their old
        ' values.
        Try

            Dim sField As String
            For Each sField In PropertyTable.Keys
                ' DirtyFields is keyed by the name as given, spaces included, while the parameter
                ' key has its spaces removed. For example, a key "Rack Code" with value 7 gives
                ' DirtyFields("Rack Code") = "Rack Code" and AssignmentParams("@param_RackCode") =
                ' 7.
                DirtyFields(sField) = "" & sField & ""
                ' Values are stored as the caller boxed them; no conversion to the column's type
                ' happens here.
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
        ' Snapshot of the caller's keys. The loop below writes into PropertyTable, and changing a
        ' Hashtable while enumerating its own Keys makes the enumerator throw
        ' InvalidOperationException.
        Dim MyPropertyTable As New Hashtable
        Try


            oType = Me.GetType
            For Each sProperty In PropertyTable.Keys
                MyPropertyTable.Add(sProperty, PropertyTable(sProperty))
            Next sProperty

            For Each sProperty In MyPropertyTable.Keys

                ' Spaces are removed before the lookup, and Type.GetProperty matches the name
                ' case-sensitively, so "Rack Code" finds RackCode but "rackcode" does not.
                oInfo = oType.GetProperty(Replace(sProperty, " ", ""))
                If Not (oInfo Is Nothing) Then
                    ' The value comes through the public getter, so a request made while
                    ' IsAffected is true throws NoCurrentRackMasterException.
                    PropertyTable(sProperty) = oInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name aborts the whole call. Keys handled earlier have already
                    ' been overwritten, and Hashtable order is not defined, so which keys were
                    ' updated cannot be predicted.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(sProperty, " ", "") & " in type RackMaster", Replace(sProperty, " ", ""), "RackMaster")
                End If
            Next sProperty


        Catch ex As Exception
            Throw ex
        End Try

    End Sub

End Class
