<Serializable()> _
Public MustInherit Class GenericRegionalManager
    Inherits Fennoren.GenericWrapper

#Region " Constructors "

    ''' <summary>
    ''' Forwards the connection and optional transaction to the base, then names the table; VB
    ''' requires MyBase.New to run first, so Table is only set once the base constructor has
    ''' returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "RegionalManager"
    End Sub

    ''' <summary>
    ''' Passes the condition text and lock flag to the base untouched; what they select or lock is
    ''' decided by GenericWrapper, and Table is again assigned afterwards because the error message
    ''' in SetFieldValuesToFieldMembers reads it.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "RegionalManager"
    End Sub

    ''' <summary>
    ''' Looks every column up by name, so the column order of the query does not matter, and copies
    ''' it only when it is not NULL. A NULL column leaves its field as it was, which on a fresh
    ''' object is the type default: a row with RManagerCode 7 and a NULL CityCode yields
    ''' RManagerCode 7 and CityCode 0. The assignments go straight to the backing fields, so they
    ''' neither mark DirtyFields nor touch AssignmentParams.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal throws IndexOutOfRangeException when the reader has no column of that
            ' name, which sends control to the first Catch below; the same lookup is repeated
            ' inside the assignment.
            If Not Reader.IsDBNull(Reader.GetOrdinal("RManagerCode")) Then
                ' CInt converts whatever numeric type the provider returns; a value that cannot be
                ' converted raises an exception that the general handler closes the reader for and
                ' rethrows.
                m_RManagerCode = CInt(Reader.GetValue(Reader.GetOrdinal("RManagerCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RManagerName")) Then
                m_RManagerName = CStr(Reader.GetValue(Reader.GetOrdinal("RManagerName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = CStr(Reader.GetValue(Reader.GetOrdinal("DivisionCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then
                m_Address1 = CStr(Reader.GetValue(Reader.GetOrdinal("Address1")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then
                m_Address2 = CStr(Reader.GetValue(Reader.GetOrdinal("Address2")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then
                m_Address3 = CStr(Reader.GetValue(Reader.GetOrdinal("Address3")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CityCode")) Then
                m_CityCode = CInt(Reader.GetValue(Reader.GetOrdinal("CityCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then
                m_State = CStr(Reader.GetValue(Reader.GetOrdinal("State")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then
                m_Pincode = CStr(Reader.GetValue(Reader.GetOrdinal("Pincode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Phoneno")) Then
                m_Phoneno = CStr(Reader.GetValue(Reader.GetOrdinal("Phoneno")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Cellno")) Then
                m_Cellno = CStr(Reader.GetValue(Reader.GetOrdinal("Cellno")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Emailid")) Then
                m_Emailid = CStr(Reader.GetValue(Reader.GetOrdinal("Emailid")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                ' The NULL check matters most for the dates: a NULL CreationDate leaves the field
                ' at the Date default, 1/1/0001 midnight, instead of raising a cast error.
                m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Createdbyuser")) Then
                m_Createdbyuser = CStr(Reader.GetValue(Reader.GetOrdinal("Createdbyuser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Modifiedbyuser")) Then
                m_Modifiedbyuser = CStr(Reader.GetValue(Reader.GetOrdinal("Modifiedbyuser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Isactive")) Then
                ' CBool turns a numeric column into a Boolean, so a stored 1 becomes True and 0
                ' becomes False.
                m_Isactive = CBool(Reader.GetValue(Reader.GetOrdinal("Isactive")))
            End If

        Catch ex1 As System.IndexOutOfRangeException
            ' The reader is closed on both failure paths, so after this method throws the caller
            ' holds a closed reader; on success it is left open for the caller to manage.
            Reader.Close()
            ' Rewraps the lookup failure with the table name, e.g. a missing column under Table
            ' "RegionalManager" produces "The Field <exception message> does not exist in table
            ' RegionalManager".
            Throw New System.ApplicationException("The Field " & ex1.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            Reader.Close()
            ' Any other failure, such as a failed CInt, CDate or CBool conversion, is passed on
            ' after the reader is closed.
            Throw ex
        End Try
    End Sub

#End Region 'Constructors


#Region " Properties "
    ''' <summary>
    ''' Holds the last loaded or assigned code; it stays 0 until a non-null row value or a setter
    ''' call arrives.
    ''' </summary>
    Private m_RManagerCode As Integer
    Public Property RManagerCode() As Integer
        Get
            ' Reading is allowed only while IsAffected is False; otherwise the getter throws
            ' rather than returning a stale value.
            If Not Me.IsAffected Then
                Return m_RManagerCode
            End If
            Throw New NoCurrentRegionalManagerException()
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' A column may carry either a literal value or an expression, not both: if
                ' "@param_RManagerCode" is already in ExpressionParams, assigning a value throws
                ' ExpressionFoundException and leaves the field unchanged.
                If Not ExpressionParams.ContainsKey("@param_RManagerCode") Then
                    m_RManagerCode = Value
                    ' The Item indexer adds or overwrites, so assigning the same property twice
                    ' keeps a single DirtyFields entry keyed and valued by the column name.
                    Me.DirtyFields.Item("RManagerCode") = "RManagerCode"
                    ' The parameter key is "@param_" plus the column name; a second assignment
                    ' replaces the first, so only the latest value is sent.
                    Me.AssignmentParams.Item("@param_RManagerCode") = Value
                Else
                    Throw New ExpressionFoundException("RManagerCode")
                End If
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

    Private m_RManagerName As String
    ''' <summary>
    ''' Same guard pattern as RManagerCode; no null check is made, so Nothing is stored and passed
    ''' on as the parameter value.
    ''' </summary>
    Public Property RManagerName() As String
        Get
            If Not Me.IsAffected Then
                Return m_RManagerName
            End If
            Throw New NoCurrentRegionalManagerException()
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_RManagerName") Then
                    m_RManagerName = Value
                    Me.DirtyFields.Item("RManagerName") = "RManagerName"
                    Me.AssignmentParams.Item("@param_RManagerName") = Value
                Else
                    Throw New ExpressionFoundException("RManagerName")
                End If
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

    Private m_DivisionCode As String
    Public Property DivisionCode() As String
        Get
            If Not Me.IsAffected Then
                Return m_DivisionCode
            End If
            Throw New NoCurrentRegionalManagerException()
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    m_DivisionCode = Value
                    Me.DirtyFields.Item("DivisionCode") = "DivisionCode"
                    Me.AssignmentParams.Item("@param_DivisionCode") = Value
                Else
                    Throw New ExpressionFoundException("DivisionCode")
                End If
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

    Private m_Address1 As String
    Public Property Address1() As String
        Get
            If Not Me.IsAffected Then
                Return m_Address1
            End If
            Throw New NoCurrentRegionalManagerException()
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_Address1") Then
                    m_Address1 = Value
                    Me.DirtyFields.Item("Address1") = "Address1"
                    Me.AssignmentParams.Item("@param_Address1") = Value
                Else
                    Throw New ExpressionFoundException("Address1")
                End If
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

    Private m_Address2 As String
    Public Property Address2() As String
        Get
            If Not Me.IsAffected Then
                Return m_Address2
            End If
            Throw New NoCurrentRegionalManagerException()
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_Address2") Then
                    m_Address2 = Value
                    Me.DirtyFields.Item("Address2") = "Address2"
                    Me.AssignmentParams.Item("@param_Address2") = Value
                Else
                    Throw New ExpressionFoundException("Address2")
                End If
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

    Private m_Address3 As String
    Public Property Address3() As String
        Get
            If Not Me.IsAffected Then
                Return m_Address3
            End If
            Throw New NoCurrentRegionalManagerException()
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_Address3") Then
                    m_Address3 = Value
                    Me.DirtyFields.Item("Address3") = "Address3"
                    Me.AssignmentParams.Item("@param_Address3") = Value
                Else
                    Throw New ExpressionFoundException("Address3")
                End If
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

    Private m_CityCode As Integer
    ''' <summary>
    ''' Integer column like RManagerCode, so a NULL CityCode in the loaded row reads back as 0,
    ''' indistinguishable from a stored 0.
    ''' </summary>
    Public Property CityCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CityCode
            End If
            Throw New NoCurrentRegionalManagerException()
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_CityCode") Then
                    m_CityCode = Value
                    Me.DirtyFields.Item("CityCode") = "CityCode"
                    Me.AssignmentParams.Item("@param_CityCode") = Value
                Else
                    Throw New ExpressionFoundException("CityCode")
                End If
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

    Private m_State As String
    Public Property State() As String
        Get
            If Not Me.IsAffected Then
                Return m_State
            End If
            Throw New NoCurrentRegionalManagerException()
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_State") Then
                    m_State = Value
                    Me.DirtyFields.Item("State") = "State"
                    Me.AssignmentParams.Item("@param_State") = Value
                Else
                    Throw New ExpressionFoundException("State")
                End If
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

    Private m_Pincode As String
    Public Property Pincode() As String
        Get
            If Not Me.IsAffected Then
                Return m_Pincode
            End If
            Throw New NoCurrentRegionalManagerException()
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_Pincode") Then
                    m_Pincode = Value
                    Me.DirtyFields.Item("Pincode") = "Pincode"
                    Me.AssignmentParams.Item("@param_Pincode") = Value
                Else
                    Throw New ExpressionFoundException("Pincode")
                End If
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

    Private m_Phoneno As String
    Public Property Phoneno() As String
        Get
            If Not Me.IsAffected Then
                Return m_Phoneno
            End If
            Throw New NoCurrentRegionalManagerException()
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_Phoneno") Then
                    m_Phoneno = Value
                    Me.DirtyFields.Item("Phoneno") = "Phoneno"
                    Me.AssignmentParams.Item("@param_Phoneno") = Value
                Else
                    Throw New ExpressionFoundException("Phoneno")
                End If
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

    Private m_Cellno As String
    Public Property Cellno() As String
        Get
            If Not Me.IsAffected Then
                Return m_Cellno
            End If
            Throw New NoCurrentRegionalManagerException()
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_Cellno") Then
                    m_Cellno = Value
                    Me.DirtyFields.Item("Cellno") = "Cellno"
                    Me.AssignmentParams.Item("@param_Cellno") = Value
                Else
                    Throw New ExpressionFoundException("Cellno")
                End If
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

    Private m_Emailid As String
    Public Property Emailid() As String
        Get
            If Not Me.IsAffected Then
                Return m_Emailid
            End If
            Throw New NoCurrentRegionalManagerException()
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_Emailid") Then
                    m_Emailid = Value
                    Me.DirtyFields.Item("Emailid") = "Emailid"
                    Me.AssignmentParams.Item("@param_Emailid") = Value
                Else
                    Throw New ExpressionFoundException("Emailid")
                End If
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

    Private m_CreationDate As Date
    ''' <summary>
    ''' The field starts at the Date default and keeps it when the row's CreationDate is NULL.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_CreationDate
            End If
            Throw New NoCurrentRegionalManagerException()
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_CreationDate") Then
                    m_CreationDate = Value
                    Me.DirtyFields.Item("CreationDate") = "CreationDate"
                    ' The Date is stored boxed in AssignmentParams, the same as every other value
                    ' type here.
                    Me.AssignmentParams.Item("@param_CreationDate") = Value
                Else
                    Throw New ExpressionFoundException("CreationDate")
                End If
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

    Private m_ModifiedDate As Date
    Public Property ModifiedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            End If
            Throw New NoCurrentRegionalManagerException()
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    m_ModifiedDate = Value
                    Me.DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    Me.AssignmentParams.Item("@param_ModifiedDate") = Value
                Else
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

    Private m_Createdbyuser As String
    Public Property Createdbyuser() As String
        Get
            If Not Me.IsAffected Then
                Return m_Createdbyuser
            End If
            Throw New NoCurrentRegionalManagerException()
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_Createdbyuser") Then
                    m_Createdbyuser = Value
                    Me.DirtyFields.Item("Createdbyuser") = "Createdbyuser"
                    Me.AssignmentParams.Item("@param_Createdbyuser") = Value
                Else
                    Throw New ExpressionFoundException("Createdbyuser")
                End If
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

    Private m_Modifiedbyuser As String
    Public Property Modifiedbyuser() As String
        Get
            If Not Me.IsAffected Then
                Return m_Modifiedbyuser
            End If
            Throw New NoCurrentRegionalManagerException()
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_Modifiedbyuser") Then
                    m_Modifiedbyuser = Value
                    Me.DirtyFields.Item("Modifiedbyuser") = "Modifiedbyuser"
                    Me.AssignmentParams.Item("@param_Modifiedbyuser") = Value
                Else
                    Throw New ExpressionFoundException("Modifiedbyuser")
                End If
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property

    Private m_Isactive As Boolean
    ''' <summary>
    ''' Reads False both for a stored false and for a NULL Isactive column, since NULL leaves the
    ''' default in place.
    ''' </summary>
    Public Property Isactive() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_Isactive
            End If
            Throw New NoCurrentRegionalManagerException()
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_Isactive") Then
                    m_Isactive = Value
                    Me.DirtyFields.Item("Isactive") = "Isactive"
                    ' Last of the setters; each one follows the same IsAffected check,
                    ' ExpressionParams check and DirtyFields/AssignmentParams update order.
                    Me.AssignmentParams.Item("@param_Isactive") = Value
                Else
                    Throw New ExpressionFoundException("Isactive")
                End If
            Else
                Throw New NoCurrentRegionalManagerException()
            End If
        End Set
    End Property


#End Region 'Properties

#Region " Methods "


    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim PropertyName As String
        Try
            For Each PropertyName In PropertyTable.Keys
                ' Concatenating with empty strings leaves the name as it is, so key and value are
                ' both the space-free column name.
                Me.DirtyFields.Item(Replace(PropertyName.ToString(), " ", "")) = "" & Replace(PropertyName.ToString(), " ", "") & ""
                Me.AssignmentParams.Item("@param_" & Replace(PropertyName.ToString(), " ", "")) = PropertyTable.Item(PropertyName)
            Next

        Catch ex As Exception
            ' Any failure is passed straight to the caller; entries written before it remain in
            ' DirtyFields and AssignmentParams.
            Throw ex

        End Try
    End Sub

    ''' <summary>
    ''' Fills each key already in PropertyTable with the current value of the property of the same
    ''' name, ignoring spaces in the key. Keys decide which values are read and the existing values
    ''' are discarded, e.g. a table holding "City Code" receives the result of CityCode.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String
        Dim SourceProperty As Reflection.PropertyInfo
        Dim td As Type
        ' Keys are first copied into this separate table because writing to PropertyTable while
        ' enumerating its own Keys would invalidate the enumerator and raise an exception.
        Dim DestinationPropertyTable As New Hashtable
        Try
            ' GetType returns the runtime type, so properties declared in a subclass are found as
            ' well as those declared here.
            td = Me.GetType()
            For Each PropertyName In PropertyTable.Keys
                DestinationPropertyTable.Add(PropertyName, PropertyTable.Item(PropertyName))
            Next

            For Each PropertyName In DestinationPropertyTable.Keys
                ' The lookup uses the space-stripped name and, with no binding flags, matches only
                ' public properties and is case-sensitive, so "cityCode" is not found.
                SourceProperty = td.GetProperty(Replace(PropertyName, " ", ""))

                If Not SourceProperty Is Nothing Then
                    ' Invoking the getter through reflection runs its IsAffected check, and an
                    ' exception it throws reaches the caller wrapped in a
                    ' TargetInvocationException.
                    PropertyTable.Item(PropertyName) = SourceProperty.GetValue(Me, Nothing)
                Else
                    ' Stops at the first unknown name; keys processed before it already hold their
                    ' new values, so the caller's table is left partly updated.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type RegionalManager", Replace(PropertyName, " ", ""), "RegionalManager")
                End If
            Next

        Catch ex As Exception
            ' Rethrows whatever reflection or the property getters raised, including the
            ' PropertyNotFoundException created above.
            Throw ex

        End Try
    End Sub

#End Region 'Methods


End Class
