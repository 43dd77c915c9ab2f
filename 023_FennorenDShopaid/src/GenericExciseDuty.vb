' Typed access to the thirteen columns of the table named ExciseDuty, built on top of the
' GenericWrapper class it inherits. Every property getter and setter first checks the inherited
' IsAffected flag and throws NoCurrentExciseDutyException when it is True. A setter that gets past
' that check throws ExpressionFoundException if ExpressionParams already holds the column's
' "@param_" name. Otherwise it stores the value in its private field and records the column in
' DirtyFields and the value in AssignmentParams. SetFieldValuesToFieldMembers fills the private
' fields from a data reader without touching that change tracking, while SetProperties and
' GetProperties move values by column name through a Hashtable.
Imports System.Reflection
Imports Fennoren
<Serializable()> _
Public MustInherit Class GenericExciseDuty
    Inherits GenericWrapper

    Private m_ExciseDutyCode As Integer
    Public Property ExciseDutyCode() As Integer
        Get
            ' Reads are blocked as well as writes, so code that only displays the record also has
            ' to handle NoCurrentExciseDutyException.
            If IsAffected = False Then
                Return m_ExciseDutyCode
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' The expression check comes before any state change, so a rejected assignment
                ' leaves the field, DirtyFields and AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("@param_ExciseDutyCode") Then
                    Throw New ExpressionFoundException("ExciseDutyCode")
                Else
                    m_ExciseDutyCode = Value
                    ' Key and value are both the column name, so setting the same property twice
                    ' still leaves one entry.
                    DirtyFields("ExciseDutyCode") = "ExciseDutyCode"
                    ' A later assignment overwrites this entry, so only the last value set is kept
                    ' for the column.
                    AssignmentParams("@param_ExciseDutyCode") = Value
                End If
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Set
    End Property
    Private m_ExciseDutyDescription As String
    Public Property ExciseDutyDescription() As String
        Get
            If IsAffected = False Then
                Return m_ExciseDutyDescription
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ExciseDutyDescription") Then
                    Throw New ExpressionFoundException("ExciseDutyDescription")
                Else
                    m_ExciseDutyDescription = Value
                    DirtyFields("ExciseDutyDescription") = "ExciseDutyDescription"
                    AssignmentParams("@param_ExciseDutyDescription") = Value
                End If
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Set
    End Property
    Private m_ExciseDutyAbbreviation As String
    Public Property ExciseDutyAbbreviation() As String
        Get
            If IsAffected = False Then
                Return m_ExciseDutyAbbreviation
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ExciseDutyAbbreviation") Then
                    Throw New ExpressionFoundException("ExciseDutyAbbreviation")
                Else
                    m_ExciseDutyAbbreviation = Value
                    DirtyFields("ExciseDutyAbbreviation") = "ExciseDutyAbbreviation"
                    AssignmentParams("@param_ExciseDutyAbbreviation") = Value
                End If
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Set
    End Property
    Private m_Abatement As Double
    ''' <summary>
    ''' Holds 0.0 until a non-null column value is loaded or assigned; the setter stores any Double,
    ''' negative or not, with no range check.
    ''' </summary>
    Public Property Abatement() As Double
        Get
            If IsAffected = False Then
                Return m_Abatement
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Abatement") Then
                    Throw New ExpressionFoundException("Abatement")
                Else
                    m_Abatement = Value
                    DirtyFields("Abatement") = "Abatement"
                    AssignmentParams("@param_Abatement") = Value
                End If
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Set
    End Property
    Private m_CenVat As Double
    Public Property CenVat() As Double
        Get
            If IsAffected = False Then
                Return m_CenVat
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CenVat") Then
                    Throw New ExpressionFoundException("CenVat")
                Else
                    m_CenVat = Value
                    DirtyFields("CenVat") = "CenVat"
                    AssignmentParams("@param_CenVat") = Value
                End If
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Set
    End Property
    Private m_EduCess As Double
    Public Property EduCess() As Double
        Get
            If IsAffected = False Then
                Return m_EduCess
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_EduCess") Then
                    Throw New ExpressionFoundException("EduCess")
                Else
                    m_EduCess = Value
                    DirtyFields("EduCess") = "EduCess"
                    AssignmentParams("@param_EduCess") = Value
                End If
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Set
    End Property
    Private m_SheduCess As Double
    Public Property SheduCess() As Double
        Get
            If IsAffected = False Then
                Return m_SheduCess
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SheduCess") Then
                    Throw New ExpressionFoundException("SheduCess")
                Else
                    m_SheduCess = Value
                    DirtyFields("SheduCess") = "SheduCess"
                    AssignmentParams("@param_SheduCess") = Value
                End If
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Set
    End Property
    Private m_Remarks As String
    Public Property Remarks() As String
        Get
            If IsAffected = False Then
                Return m_Remarks
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Set
    End Property
    Private m_IsActive As Boolean
    ''' <summary>
    ''' Defaults to False, so a record whose IsActive column is DBNull reads as inactive on a fresh
    ''' object.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsActive
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    m_IsActive = Value
                    DirtyFields("IsActive") = "IsActive"
                    AssignmentParams("@param_IsActive") = Value
                End If
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Set
    End Property
    Private m_CreationDate As System.DateTime
    ''' <summary>
    ''' Stays DateTime.MinValue until loaded or assigned; neither this setter nor ModifiedDate
    ''' stamps the current time.
    ''' </summary>
    Public Property CreationDate() As System.DateTime
        Get
            If IsAffected = False Then
                Return m_CreationDate
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Get
        Set(ByVal Value As System.DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Set
    End Property
    Private m_ModifiedDate As System.DateTime
    Public Property ModifiedDate() As System.DateTime
        Get
            If IsAffected = False Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Get
        Set(ByVal Value As System.DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Set
    End Property
    Private m_CreatedbyUser As String
    ''' <summary>
    ''' The lowercase "b" is part of the name that GetProperties matches against, after it removes
    ''' the spaces from a key.
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If IsAffected = False Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams("@param_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Set
    End Property
    Private m_ModifiedbyUser As String
    Public Property ModifiedbyUser() As String
        Get
            If IsAffected = False Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams("@param_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentExciseDutyException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so anything the base constructor does runs
    ''' before Table holds "ExciseDuty".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "ExciseDuty"
    End Sub
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed to the base class unchanged; this class
    ''' only adds the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ExciseDuty"
    End Sub

    ''' <summary>
    ''' Only the private fields are written, so loaded values are not marked dirty and produce no
    ''' AssignmentParams entries.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A DBNull column is skipped and the field keeps its earlier value, so reusing an
            ' object for a second row can carry over a value from the first row. The catch below
            ' relies on GetOrdinal raising IndexOutOfRangeException for an unknown column name.
            If Reader.IsDBNull(Reader.GetOrdinal("ExciseDutyCode")) = False Then
                ' The Object from GetValue is converted implicitly; a column value that cannot
                ' become an Integer raises InvalidCastException, which the general catch handles.
                m_ExciseDutyCode = Reader.GetValue(Reader.GetOrdinal("ExciseDutyCode"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ExciseDutyDescription")) = False Then
                m_ExciseDutyDescription = Reader.GetValue(Reader.GetOrdinal("ExciseDutyDescription"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ExciseDutyAbbreviation")) = False Then
                m_ExciseDutyAbbreviation = Reader.GetValue(Reader.GetOrdinal("ExciseDutyAbbreviation"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Abatement")) = False Then
                m_Abatement = Reader.GetValue(Reader.GetOrdinal("Abatement"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CenVat")) = False Then
                m_CenVat = Reader.GetValue(Reader.GetOrdinal("CenVat"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("EduCess")) = False Then
                m_EduCess = Reader.GetValue(Reader.GetOrdinal("EduCess"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("SheduCess")) = False Then
                m_SheduCess = Reader.GetValue(Reader.GetOrdinal("SheduCess"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Remarks")) = False Then
                m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("IsActive")) = False Then
                ' The Boolean conversion is implicit too, so a numeric column yields True for any
                ' nonzero value and False for 0.
                m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) = False Then
                ' Both date fields take whatever DateTime the provider returns, with no change of
                ' time zone.
                m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) = False Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) = False Then
                m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) = False Then
                m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If
        Catch ex As IndexOutOfRangeException
            ' The reader is closed on both failure paths before the exception leaves, but on
            ' success it stays open for the caller.
            Reader.Close()
            ' The provider's message becomes part of the text, for example "The Field " followed
            ' by that message and then " does not exist in table ExciseDuty".
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Keys are column names that may contain spaces. The values go straight into the change
    ''' tracking, not through the property setters, so the IsAffected and ExpressionParams checks
    ''' are skipped and the private fields, and therefore the getters, keep their old values.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim PropertyKey As String
            For Each PropertyKey In PropertyTable.Keys
                ' The dirty entry and the parameter name both drop the key's spaces. For example,
                ' "Created by User" gives the dirty key "CreatedbyUser" and the parameter
                ' "@param_CreatedbyUser".
                DirtyFields(Replace(PropertyKey.ToString, " ", "")) = "" + Replace(PropertyKey.ToString, " ", "") + ""
                ' The value is stored as given with no type conversion, so a String sent for
                ' Abatement reaches AssignmentParams as a String.
                AssignmentParams("@param_" + Replace(PropertyKey.ToString, " ", "")) = PropertyTable(PropertyKey)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Fills in the values of an existing Hashtable: each key names a property, with spaces
    ''' allowed, and each entry is replaced by that property's current value.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim Properties As New Hashtable
        Try
            Dim PropertyKey As String
            Dim ThisType As Type = Me.GetType
            ' Keys are copied into a separate table first, because setting an entry of a Hashtable
            ' while its Keys are being enumerated throws InvalidOperationException.
            For Each PropertyKey In PropertyTable.Keys
                Properties.Add(PropertyKey, PropertyTable(PropertyKey))
            Next
            For Each PropertyKey In Properties.Keys
                ' Me.GetType is the runtime type, so properties declared in a derived class can be
                ' read as well. The lookup is case-sensitive: "Created by User" becomes
                ' "CreatedbyUser" and matches, but "Created By User" becomes "CreatedByUser" and
                ' reaches PropertyNotFoundException.
                Dim ProInfo As PropertyInfo = ThisType.GetProperty(Replace(PropertyKey, " ", ""))
                If ProInfo IsNot Nothing Then
                    ' GetValue runs the getter, so when IsAffected is True the
                    ' NoCurrentExciseDutyException arrives wrapped in a TargetInvocationException.
                    PropertyTable(PropertyKey) = ProInfo.GetValue(Me, Nothing)
                Else
                    ' Entries for keys processed before the unknown one have already been
                    ' overwritten, so the caller's table can be left partly filled.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyKey, " ", "") & " in type ExciseDuty", Replace(PropertyKey, " ", ""), "ExciseDuty")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
