' Maps one row of the Location table onto eighteen typed properties on top of
' Fennoren.GenericWrapper, and adds a name-keyed bulk interface for reading and writing them.
' Loaded rows enter through SetFieldValuesToFieldMembers into the private fields. Individual
' setters write their field and queue the change in the base's DirtyFields and AssignmentParams.
' SetProperties queues changes straight from a Hashtable without touching the fields.
' GetProperties goes the other way: it resolves each Hashtable key to a public property by
' reflection and overwrites the entry's value. Every getter and setter, and so every GetProperties
' lookup, throws NoCurrentLocationException while the base's IsAffected flag is True.
Imports Fennoren
Imports System.Data
Imports System.Reflection

'Manual Changes : User GenericLocation class to place your customisations
'-----------------------------------------------------------------------------

''' <summary>
''' The Generic class for the table LOCATION. DO NOT MODIFY
''' </summary>
<Serializable()> _
Public MustInherit Class GenericLocation
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Backing fields, one per column, each read and written by the property of the same name. Only
    ''' the setters and SetFieldValuesToFieldMembers change them, never SetProperties, so after a
    ''' bulk update the getters still return the earlier values.
    ''' </summary>
    Private m_Locationid As Integer
    Private m_Description As String
    Private m_Abbreviation As String
    Private m_Billing As String
    Private m_InwardEntry As String
    Private m_Issue As String
    Private m_Receipt As String
    Private m_TransferOut As String
    Private m_TransferIn As String
    Private m_Lastreceiptnumber As String
    Private m_Lastissuenumber As String
    ''' <summary>
    ''' The Date fields start at the default Date value. They stay there if the column is NULL on
    ''' load and no setter has run.
    ''' </summary>
    Private m_CreationDate As Date
    Private m_ModifiedDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    ''' <summary>
    ''' m_isActive starts as False, which is also what a NULL isActive column leaves on a fresh
    ''' object.
    ''' </summary>
    Private m_isActive As Boolean
    Private m_LastPLNumber As Integer
    Private m_InHouseExpiry As String
    Public Property Locationid() As Integer
        Get
            If IsAffected = False Then Return m_Locationid
            Throw New NoCurrentLocationException
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' This check runs before the field is written, so a rejected assignment leaves
                ' m_Locationid, DirtyFields and AssignmentParams unchanged.
                If ExpressionParams.ContainsKey("@param_Locationid") Then Throw New ExpressionFoundException("Locationid")
                m_Locationid = Value
                ' The column name serves as both key and value, so repeated assignments to one
                ' column keep a single dirty entry, while AssignmentParams keeps only the latest
                ' value.
                DirtyFields.Item("Locationid") = "Locationid"
                AssignmentParams.Item("@param_Locationid") = Value
            Else
                Throw New NoCurrentLocationException
            End If
        End Set
    End Property
    Public Property Description() As String
        Get
            If IsAffected = False Then Return m_Description
            Throw New NoCurrentLocationException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' A column that already has an expression queued cannot also take a literal; the
                ' exception names the column, here "Description".
                If ExpressionParams.ContainsKey("@param_Description") Then Throw New ExpressionFoundException("Description")
                m_Description = Value
                DirtyFields.Item("Description") = "Description"
                AssignmentParams.Item("@param_Description") = Value
            Else
                Throw New NoCurrentLocationException
            End If
        End Set
    End Property
    Public Property Abbreviation() As String
        Get
            If IsAffected = False Then Return m_Abbreviation
            Throw New NoCurrentLocationException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Abbreviation") Then Throw New ExpressionFoundException("Abbreviation")
                m_Abbreviation = Value
                DirtyFields.Item("Abbreviation") = "Abbreviation"
                AssignmentParams.Item("@param_Abbreviation") = Value
            Else
                Throw New NoCurrentLocationException
            End If
        End Set
    End Property
    Public Property Billing() As String
        Get
            If IsAffected = False Then Return m_Billing
            Throw New NoCurrentLocationException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Billing") Then Throw New ExpressionFoundException("Billing")
                ' The field is updated before the change is queued, so the getter returns the new
                ' value at once, even though nothing has yet been written to the table.
                m_Billing = Value
                DirtyFields.Item("Billing") = "Billing"
                AssignmentParams.Item("@param_Billing") = Value
            Else
                Throw New NoCurrentLocationException
            End If
        End Set
    End Property
    Public Property InwardEntry() As String
        Get
            If IsAffected = False Then Return m_InwardEntry
            Throw New NoCurrentLocationException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_InwardEntry") Then Throw New ExpressionFoundException("InwardEntry")
                m_InwardEntry = Value
                DirtyFields.Item("InwardEntry") = "InwardEntry"
                AssignmentParams.Item("@param_InwardEntry") = Value
            Else
                Throw New NoCurrentLocationException
            End If
        End Set
    End Property
    Public Property Issue() As String
        Get
            If IsAffected = False Then Return m_Issue
            Throw New NoCurrentLocationException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Issue") Then Throw New ExpressionFoundException("Issue")
                m_Issue = Value
                DirtyFields.Item("Issue") = "Issue"
                AssignmentParams.Item("@param_Issue") = Value
            Else
                Throw New NoCurrentLocationException
            End If
        End Set
    End Property
    Public Property Receipt() As String
        Get
            If IsAffected = False Then Return m_Receipt
            Throw New NoCurrentLocationException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Receipt") Then Throw New ExpressionFoundException("Receipt")
                m_Receipt = Value
                DirtyFields.Item("Receipt") = "Receipt"
                AssignmentParams.Item("@param_Receipt") = Value
            Else
                Throw New NoCurrentLocationException
            End If
        End Set
    End Property
    Public Property TransferOut() As String
        Get
            If IsAffected = False Then Return m_TransferOut
            Throw New NoCurrentLocationException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransferOut") Then Throw New ExpressionFoundException("TransferOut")
                m_TransferOut = Value
                DirtyFields.Item("TransferOut") = "TransferOut"
                AssignmentParams.Item("@param_TransferOut") = Value
            Else
                Throw New NoCurrentLocationException
            End If
        End Set
    End Property
    Public Property TransferIn() As String
        Get
            If IsAffected = False Then Return m_TransferIn
            Throw New NoCurrentLocationException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransferIn") Then Throw New ExpressionFoundException("TransferIn")
                m_TransferIn = Value
                DirtyFields.Item("TransferIn") = "TransferIn"
                AssignmentParams.Item("@param_TransferIn") = Value
            Else
                Throw New NoCurrentLocationException
            End If
        End Set
    End Property
    Public Property Lastreceiptnumber() As String
        Get
            If IsAffected = False Then Return m_Lastreceiptnumber
            Throw New NoCurrentLocationException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Lastreceiptnumber") Then Throw New ExpressionFoundException("Lastreceiptnumber")
                ' Lastreceiptnumber and Lastissuenumber are Strings, while LastPLNumber is an
                ' Integer, so GetProperties hands back values of different types for these three.
                m_Lastreceiptnumber = Value
                DirtyFields.Item("Lastreceiptnumber") = "Lastreceiptnumber"
                AssignmentParams.Item("@param_Lastreceiptnumber") = Value
            Else
                Throw New NoCurrentLocationException
            End If
        End Set
    End Property
    Public Property Lastissuenumber() As String
        Get
            If IsAffected = False Then Return m_Lastissuenumber
            Throw New NoCurrentLocationException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Lastissuenumber") Then Throw New ExpressionFoundException("Lastissuenumber")
                m_Lastissuenumber = Value
                DirtyFields.Item("Lastissuenumber") = "Lastissuenumber"
                AssignmentParams.Item("@param_Lastissuenumber") = Value
            Else
                Throw New NoCurrentLocationException
            End If
        End Set
    End Property
    Public Property CreationDate() As Date
        Get
            If IsAffected = False Then Return m_CreationDate
            Throw New NoCurrentLocationException
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then Throw New ExpressionFoundException("CreationDate")
                ' The value is queued as given; no setter compares CreationDate with ModifiedDate
                ' or checks either one.
                m_CreationDate = Value
                DirtyFields.Item("CreationDate") = "CreationDate"
                AssignmentParams.Item("@param_CreationDate") = Value
            Else
                Throw New NoCurrentLocationException
            End If
        End Set
    End Property
    Public Property ModifiedDate() As Date
        Get
            If IsAffected = False Then Return m_ModifiedDate
            Throw New NoCurrentLocationException
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw New ExpressionFoundException("ModifiedDate")
                m_ModifiedDate = Value
                DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                AssignmentParams.Item("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentLocationException
            End If
        End Set
    End Property
    Public Property CreatedbyUser() As String
        Get
            If IsAffected = False Then Return m_CreatedbyUser
            Throw New NoCurrentLocationException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then Throw New ExpressionFoundException("CreatedbyUser")
                m_CreatedbyUser = Value
                DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams.Item("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentLocationException
            End If
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If IsAffected = False Then Return m_ModifiedbyUser
            Throw New NoCurrentLocationException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then Throw New ExpressionFoundException("ModifiedbyUser")
                m_ModifiedbyUser = Value
                DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams.Item("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentLocationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The name starts in lower case. GetProperties looks it up case-sensitively, so a Hashtable
    ''' key must read isActive (spaces allowed) to resolve. SetProperties, by contrast, would record
    ''' a key "IsActive" exactly as written.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If IsAffected = False Then Return m_isActive
            Throw New NoCurrentLocationException
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_isActive") Then Throw New ExpressionFoundException("isActive")
                m_isActive = Value
                DirtyFields.Item("isActive") = "isActive"
                AssignmentParams.Item("@param_isActive") = Value
            Else
                Throw New NoCurrentLocationException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer column; it is queued as an Integer here, but SetProperties may queue any type the
    ''' caller supplies for the same parameter.
    ''' </summary>
    Public Property LastPLNumber() As Integer
        Get
            If IsAffected = False Then Return m_LastPLNumber
            Throw New NoCurrentLocationException
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastPLNumber") Then Throw New ExpressionFoundException("LastPLNumber")
                m_LastPLNumber = Value
                DirtyFields.Item("LastPLNumber") = "LastPLNumber"
                AssignmentParams.Item("@param_LastPLNumber") = Value
            Else
                Throw New NoCurrentLocationException
            End If
        End Set
    End Property
    Public Property InHouseExpiry() As String
        Get
            If IsAffected = False Then Return m_InHouseExpiry
            Throw New NoCurrentLocationException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_InHouseExpiry") Then Throw New ExpressionFoundException("InHouseExpiry")
                m_InHouseExpiry = Value
                DirtyFields.Item("InHouseExpiry") = "InHouseExpiry"
                AssignmentParams.Item("@param_InHouseExpiry") = Value
            Else
                Throw New NoCurrentLocationException
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New returns, so the base constructor runs before
        ' this name is set.
        Table = "Location"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Passes the row condition and the lock request to the base constructor; Table is set only
        ' after it returns.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        Table = "Location"
    End Sub

    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column is skipped, so its field keeps its earlier value. GetValue returns
            ' Object, and each assignment relies on late-bound conversion to the field's type.
            If Reader.IsDBNull(Reader.GetOrdinal("Locationid")) = False Then m_Locationid = Reader.GetValue(Reader.GetOrdinal("Locationid"))
            If Reader.IsDBNull(Reader.GetOrdinal("Description")) = False Then m_Description = Reader.GetValue(Reader.GetOrdinal("Description"))
            If Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) = False Then m_Abbreviation = Reader.GetValue(Reader.GetOrdinal("Abbreviation"))
            If Reader.IsDBNull(Reader.GetOrdinal("Billing")) = False Then m_Billing = Reader.GetValue(Reader.GetOrdinal("Billing"))
            If Reader.IsDBNull(Reader.GetOrdinal("InwardEntry")) = False Then m_InwardEntry = Reader.GetValue(Reader.GetOrdinal("InwardEntry"))
            If Reader.IsDBNull(Reader.GetOrdinal("Issue")) = False Then m_Issue = Reader.GetValue(Reader.GetOrdinal("Issue"))
            If Reader.IsDBNull(Reader.GetOrdinal("Receipt")) = False Then m_Receipt = Reader.GetValue(Reader.GetOrdinal("Receipt"))
            If Reader.IsDBNull(Reader.GetOrdinal("TransferOut")) = False Then m_TransferOut = Reader.GetValue(Reader.GetOrdinal("TransferOut"))
            If Reader.IsDBNull(Reader.GetOrdinal("TransferIn")) = False Then m_TransferIn = Reader.GetValue(Reader.GetOrdinal("TransferIn"))
            If Reader.IsDBNull(Reader.GetOrdinal("Lastreceiptnumber")) = False Then m_Lastreceiptnumber = Reader.GetValue(Reader.GetOrdinal("Lastreceiptnumber"))
            If Reader.IsDBNull(Reader.GetOrdinal("Lastissuenumber")) = False Then m_Lastissuenumber = Reader.GetValue(Reader.GetOrdinal("Lastissuenumber"))
            If Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) = False Then m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            If Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) = False Then m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            If Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) = False Then m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            If Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) = False Then m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            ' isActive goes through the same conversion into a Boolean. A NULL leaves the field as
            ' it was, which is False on a fresh object.
            If Reader.IsDBNull(Reader.GetOrdinal("isActive")) = False Then m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
            If Reader.IsDBNull(Reader.GetOrdinal("LastPLNumber")) = False Then m_LastPLNumber = Reader.GetValue(Reader.GetOrdinal("LastPLNumber"))
            If Reader.IsDBNull(Reader.GetOrdinal("InHouseExpiry")) = False Then m_InHouseExpiry = Reader.GetValue(Reader.GetOrdinal("InHouseExpiry"))
        Catch Ex As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for an unknown column name. The reader is
            ' closed and the error is reworded with the table name, so a missing column stops the
            ' load at that column.
            Reader.Close()
            Throw New ApplicationException("The Field " & Ex.Message & " does not exist in table " & Table)
        Catch Ex As Exception
            ' Any other failure, such as a failed conversion, also closes the reader before the
            ' exception is rethrown.
            Reader.Close()
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Queues each Hashtable entry as an assignment without going through the property setters. It
    ''' neither writes the private fields nor checks IsAffected or ExpressionParams, and it does not
    ''' verify that the key names a real column. The value is stored unconverted, so its type is
    ''' whatever the caller put in the table.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
        Dim key As String
        Try
            ' An empty table leaves DirtyFields and AssignmentParams untouched. An entry already
            ' queued by a setter for the same column is overwritten by this value.
            For Each key In PropertyTable.Keys
                DirtyFields.Item(Replace(key.ToString, " ", "")) = Replace(key.ToString, " ", "")
                ' Spaces are removed from both the parameter name and the DirtyFields key. A key of
                ' "Last PL Number" is recorded in DirtyFields as "LastPLNumber" and in
                ' AssignmentParams as "@param_LastPLNumber".
                AssignmentParams.Item("@param_" & Replace(key.ToString, " ", "")) = PropertyTable.Item(key)
            Next
        Catch ex As System.Exception
            ' Entries processed before a failure stay queued; the exception is passed on to the
            ' caller.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's Hashtable in place. For each key, spaces are stripped, the public
    ''' property of that name is found, and its current value replaces the entry under the original
    ''' key. For example, a key "Last PL Number" resolves to LastPLNumber, and its Integer value is
    ''' stored back under "Last PL Number".
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
        Dim tempPropertyTable As New System.Collections.Hashtable
        Dim key As String
        Dim propertyInfo As PropertyInfo
        Dim objType As Type
        Try
            ' Me.GetType gives the concrete subclass, so properties declared there resolve as well
            ' as those declared here.
            objType = Me.GetType
            ' The keys are copied first because the loop below writes to PropertyTable. Assigning
            ' into a Hashtable while enumerating its own Keys invalidates that enumerator.
            For Each key In PropertyTable.Keys
                tempPropertyTable.Add(key, PropertyTable.Item(key))
            Next
            For Each key In tempPropertyTable.Keys
                ' GetProperty matches the name case-sensitively, so a key "locationid" does not
                ' resolve to Locationid and ends in PropertyNotFoundException.
                propertyInfo = objType.GetProperty(Replace(key, " ", ""))
                If (Not (propertyInfo) Is Nothing) Then
                    ' The getter runs here, so while IsAffected is True this throws
                    ' NoCurrentLocationException. The value read is the private field, which
                    ' reflects loaded rows and setters but not entries queued by SetProperties.
                    PropertyTable.Item(key) = propertyInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the loop, but entries enumerated before it have already
                    ' been overwritten. The order follows Hashtable enumeration, not the order the
                    ' keys were added.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type Location", Replace(key, " ", ""), "Location")
                End If
            Next
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

End Class
