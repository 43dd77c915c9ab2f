' Maps one row of the reportssprintsettings table to eleven properties. Reader-filled backing
' fields sit behind IsAffected guards that throw NoCurrentreportssprintsettingException. The
' setters reject columns held in ExpressionParams and otherwise record DirtyFields and "@param_"
' AssignmentParams entries. Two name-driven methods let callers work through a Hashtable.
' SetProperties queues every key as a column assignment directly in the base collections without
' touching the backing fields, and GetProperties fills each key's value by reflection from the
' property with the same name after spaces are stripped.
Option Strict On
Option Explicit On

Imports System.Data
Imports Fennoren.Win.Shopaid.Exceptions
Imports System.Linq.Expressions
Imports System.Reflection
Imports Fennoren




'''<summary>
''' Generic class for reportssprintsetting object.
'''</summary>
<Serializable()>  _
Public MustInherit Class Genericreportssprintsetting
    Inherits Fennoren.GenericWrapper
    
    ''' <summary>
    ''' The backing fields use the lower-case column spellings, and the property names match them
    ''' exactly, which is what GetProperties relies on when it looks properties up by name.
    ''' </summary>
    Private m_settingno As Integer
    
    Private m_settingname As String
    
    Private m_reportid As Integer
    
    Private m_selectmode As String
    
    Private m_headermessage1 As String
    
    Private m_headermessage2 As String
    
    Private m_headermessage3 As String
    
    Private m_footermessage1 As String
    
    Private m_footermessage2 As String
    
    Private m_footermessage3 As String
    
    ''' <summary>
    ''' Isdefault is held as an Integer rather than a Boolean; see the conversion in the reader
    ''' method.
    ''' </summary>
    Private m_Isdefault As Integer
    
    '''<summary>
    ''' Accessor for underlying property in table: reportssprintsettings Field: settingno
    '''</summary>
    Public Property settingno() As Integer
        Get
            ' The getter returns early when IsAffected is False and otherwise falls through to the
            ' throw. This behaves the same as the If/Else form used in the setter.
            If Not Me.IsAffected Then
                Return Me.m_settingno
            End If
            Throw New NoCurrentreportssprintsettingException
        End Get
        Set
            ' The setter's value parameter is implicit and typed as the property type, Integer.
            If Not Me.IsAffected Then
                ' A column registered in ExpressionParams cannot also take a plain value, so the
                ' setter throws and leaves the field and collections untouched.
                If Me.ExpressionParams.ContainsKey("@param_settingno") Then
                    Throw New ExpressionFoundException("settingno")
                Else
                    Me.m_settingno = value
                    ' The dirty entry and the parameter use the exact property spelling.
                    ' SetProperties with the key "setting no" therefore produces the same
                    ' "settingno" and "@param_settingno" entries as assigning settingno directly.
                    Me.DirtyFields.Item("settingno") = "settingno"
                    Me.AssignmentParams.Item("@param_settingno") = value
                End If
            Else
                Throw New NoCurrentreportssprintsettingException
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' settingname, like each property below it, follows the settingno pattern with its own column
    ''' and parameter names.
    ''' </summary>
    Public Property settingname() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_settingname
            End If
            Throw New NoCurrentreportssprintsettingException
        End Get
        Set
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_settingname") Then
                    Throw New ExpressionFoundException("settingname")
                Else
                    Me.m_settingname = value
                    Me.DirtyFields.Item("settingname") = "settingname"
                    Me.AssignmentParams.Item("@param_settingname") = value
                End If
            Else
                Throw New NoCurrentreportssprintsettingException
            End If
        End Set
    End Property
    
    Public Property reportid() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_reportid
            End If
            Throw New NoCurrentreportssprintsettingException
        End Get
        Set
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_reportid") Then
                    Throw New ExpressionFoundException("reportid")
                Else
                    Me.m_reportid = value
                    Me.DirtyFields.Item("reportid") = "reportid"
                    Me.AssignmentParams.Item("@param_reportid") = value
                End If
            Else
                Throw New NoCurrentreportssprintsettingException
            End If
        End Set
    End Property
    
    Public Property selectmode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_selectmode
            End If
            Throw New NoCurrentreportssprintsettingException
        End Get
        Set
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_selectmode") Then
                    Throw New ExpressionFoundException("selectmode")
                Else
                    Me.m_selectmode = value
                    Me.DirtyFields.Item("selectmode") = "selectmode"
                    Me.AssignmentParams.Item("@param_selectmode") = value
                End If
            Else
                Throw New NoCurrentreportssprintsettingException
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The three header and three footer messages are independent String columns. Each has its own
    ''' dirty key and parameter, so setting headermessage2 alone queues only that column.
    ''' </summary>
    Public Property headermessage1() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_headermessage1
            End If
            Throw New NoCurrentreportssprintsettingException
        End Get
        Set
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_headermessage1") Then
                    Throw New ExpressionFoundException("headermessage1")
                Else
                    Me.m_headermessage1 = value
                    Me.DirtyFields.Item("headermessage1") = "headermessage1"
                    Me.AssignmentParams.Item("@param_headermessage1") = value
                End If
            Else
                Throw New NoCurrentreportssprintsettingException
            End If
        End Set
    End Property
    
    Public Property headermessage2() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_headermessage2
            End If
            Throw New NoCurrentreportssprintsettingException
        End Get
        Set
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_headermessage2") Then
                    Throw New ExpressionFoundException("headermessage2")
                Else
                    Me.m_headermessage2 = value
                    Me.DirtyFields.Item("headermessage2") = "headermessage2"
                    Me.AssignmentParams.Item("@param_headermessage2") = value
                End If
            Else
                Throw New NoCurrentreportssprintsettingException
            End If
        End Set
    End Property
    
    Public Property headermessage3() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_headermessage3
            End If
            Throw New NoCurrentreportssprintsettingException
        End Get
        Set
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_headermessage3") Then
                    Throw New ExpressionFoundException("headermessage3")
                Else
                    Me.m_headermessage3 = value
                    Me.DirtyFields.Item("headermessage3") = "headermessage3"
                    Me.AssignmentParams.Item("@param_headermessage3") = value
                End If
            Else
                Throw New NoCurrentreportssprintsettingException
            End If
        End Set
    End Property
    
    Public Property footermessage1() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_footermessage1
            End If
            Throw New NoCurrentreportssprintsettingException
        End Get
        Set
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_footermessage1") Then
                    Throw New ExpressionFoundException("footermessage1")
                Else
                    Me.m_footermessage1 = value
                    Me.DirtyFields.Item("footermessage1") = "footermessage1"
                    Me.AssignmentParams.Item("@param_footermessage1") = value
                End If
            Else
                Throw New NoCurrentreportssprintsettingException
            End If
        End Set
    End Property
    
    Public Property footermessage2() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_footermessage2
            End If
            Throw New NoCurrentreportssprintsettingException
        End Get
        Set
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_footermessage2") Then
                    Throw New ExpressionFoundException("footermessage2")
                Else
                    Me.m_footermessage2 = value
                    Me.DirtyFields.Item("footermessage2") = "footermessage2"
                    Me.AssignmentParams.Item("@param_footermessage2") = value
                End If
            Else
                Throw New NoCurrentreportssprintsettingException
            End If
        End Set
    End Property
    
    Public Property footermessage3() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_footermessage3
            End If
            Throw New NoCurrentreportssprintsettingException
        End Get
        Set
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_footermessage3") Then
                    Throw New ExpressionFoundException("footermessage3")
                Else
                    Me.m_footermessage3 = value
                    Me.DirtyFields.Item("footermessage3") = "footermessage3"
                    Me.AssignmentParams.Item("@param_footermessage3") = value
                End If
            Else
                Throw New NoCurrentreportssprintsettingException
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Accessor for underlying property in table: reportssprintsettings Field: Isdefault
    ''' </summary>
    Public Property Isdefault() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Isdefault
            End If
            Throw New NoCurrentreportssprintsettingException
        End Get
        Set
            ' Isdefault is spelled with a capital I. A Hashtable key must match that case, for
            ' example "Is default", for GetProperties to find this property.
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Isdefault") Then
                    Throw New ExpressionFoundException("Isdefault")
                Else
                    Me.m_Isdefault = value
                    Me.DirtyFields.Item("Isdefault") = "Isdefault"
                    Me.AssignmentParams.Item("@param_Isdefault") = value
                End If
            Else
                Throw New NoCurrentreportssprintsettingException
            End If
        End Set
    End Property
    
    '''<summary>
    ''' Constructor for reportssprintsetting, creates object for new record.
    '''</summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' This constructor is used for a new record. Nothing is read, so every field keeps its
        ' default until a setter or SetProperties runs.
        MyBase.New(Connection, Transaction)
        Table = "reportssprintsettings"
    End Sub
    
    '''<summary>
    ''' Constructor for reportssprintsetting, using the condition to retrieve an existing record and populate the object's properties.
    '''</summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = false)
        ' The filter Condition, Transaction and lock flag pass unchanged to the base constructor,
        ' and this body only names the table.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "reportssprintsettings"
    End Sub
    
    '''<summary>
    ''' Populates object properties with the contents of an active IDataReader.
    '''</summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        'Reader.GetOrdinal(String columnName) - returns the column index of the given columnName
        'Reader.IsDBNull(int colIndex) - checks if the field value is NULL
        'Reader.GetValue(int colIndex) - returns the value of the field given the column index.
        Try
            ' A NULL column leaves its field unchanged. CType on the Object returned by GetValue
            ' performs the same runtime conversion as CInt or CStr, so a decimal 2.5 would become
            ' 2.
            If Not Reader.IsDBNull(Reader.GetOrdinal("settingno")) Then
                Me.m_settingno = CType(Reader.GetValue(Reader.GetOrdinal("settingno")),Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("settingname")) Then
                Me.m_settingname = CType(Reader.GetValue(Reader.GetOrdinal("settingname")),String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("reportid")) Then
                Me.m_reportid = CType(Reader.GetValue(Reader.GetOrdinal("reportid")),Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("selectmode")) Then
                Me.m_selectmode = CType(Reader.GetValue(Reader.GetOrdinal("selectmode")),String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("headermessage1")) Then
                Me.m_headermessage1 = CType(Reader.GetValue(Reader.GetOrdinal("headermessage1")),String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("headermessage2")) Then
                Me.m_headermessage2 = CType(Reader.GetValue(Reader.GetOrdinal("headermessage2")),String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("headermessage3")) Then
                Me.m_headermessage3 = CType(Reader.GetValue(Reader.GetOrdinal("headermessage3")),String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("footermessage1")) Then
                Me.m_footermessage1 = CType(Reader.GetValue(Reader.GetOrdinal("footermessage1")),String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("footermessage2")) Then
                Me.m_footermessage2 = CType(Reader.GetValue(Reader.GetOrdinal("footermessage2")),String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("footermessage3")) Then
                Me.m_footermessage3 = CType(Reader.GetValue(Reader.GetOrdinal("footermessage3")),String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Isdefault")) Then
                ' If the provider returns Isdefault as a Boolean, CType gives -1 for True and 0
                ' for False, and the Integer property then reports that number.
                Me.m_Isdefault = CType(Reader.GetValue(Reader.GetOrdinal("Isdefault")),Integer)
            End If
        Catch Ex As System.Exception
            ' A missing column surfaces as the reader's own IndexOutOfRangeException. This handler
            ' rethrows it without closing the reader or rewording the message.
            Throw Ex
        End Try
    End Sub
    
    '''<summary>
    ''' Sets values from the PropertyTable Hashtable to the corresponding fields of the object.
    '''</summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        ' Each key becomes a pending column assignment whether or not a matching property exists.
        ' Values pass through without conversion, and neither IsAffected nor ExpressionParams is
        ' consulted, unlike in the property setters.
        Try
            Dim field As String
            For Each field In PropertyTable.Keys
                ' The dirty entry and the parameter name both drop the key's spaces. For example,
                ' key "header message1" gives dirty key "headermessage1" and parameter
                ' "@param_headermessage1".
                Me.DirtyFields(Replace(field.ToString, " ", "")) = String.Concat("", Replace(field.ToString, " ", ""), "")
                ' Only the base collections change. The m_ fields keep their loaded values, so
                ' reading settingname after SetProperties with the key "setting name" still
                ' returns the old name.
                Me.AssignmentParams(String.Concat("@param_", Replace(field.ToString, " ", ""))) = PropertyTable(field)
            Next
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    
    '''<summary>
    ''' Fills the PropertyTable Hashtable with the values of the corresponding properties of the object.
    '''</summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' PropertyTable serves as both input and output. Its keys name the properties to read, and
        ' their values are overwritten with current property values, while the original keys,
        ' spaces included, are kept.
        Dim objectType As Type = Nothing
        Dim property1 As Reflection.PropertyInfo = Nothing
        Dim PropertyList As New Hashtable
        Dim field As String
        
        Try
            ' GetType returns the runtime type, so properties declared on a subclass are found as
            ' well.
            objectType = Me.GetType
            
            ' The keys are copied into PropertyList first. Assigning PropertyTable.Item while
            ' looping over PropertyTable.Keys would change the Hashtable and invalidate that
            ' enumeration.
            For Each field In PropertyTable.Keys
                PropertyList.Add(field, PropertyTable.Item(field))
            Next
            
            For Each field In PropertyList.Keys
                
                ' GetProperty with only a name matches public properties case-sensitively. The key
                ' "Setting No" becomes "SettingNo" and finds nothing, while "setting no" finds
                ' settingno.
                property1 = objectType.GetProperty(Replace(field, " ", ""))
                If Not property1 Is Nothing Then
                    ' GetValue runs the property getter. An object with IsAffected True therefore
                    ' throws NoCurrentreportssprintsettingException here, and keys handled earlier
                    ' in the loop are already updated.
                    PropertyTable.Item(field) = property1.GetValue(Me, Nothing)
                Else
                    ' An unmatched key stops the remaining keys from being filled. The exception
                    ' carries the space-stripped name and the type name "reportssprintsetting".
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(field, " ", "") & " in type reportssprintsetting", Replace(field, " ", ""), "reportssprintsetting")
                End If
                
            Next
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    
End Class
