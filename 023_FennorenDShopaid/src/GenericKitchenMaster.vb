' Holds one KitchenMaster row as typed member fields behind ten properties that all follow the
' same guarded pattern, and gathers pending changes in collections of the GenericWrapper base.
' Values arrive in two ways. SetFieldValuesToFieldMembers copies them from a data reader. The
' property setters store them and also record the column in DirtyFields and its value in
' AssignmentParams under "@param_" plus the column name. SetProperties fills those same two
' collections straight from a Hashtable, and GetProperties reads properties back by name through
' reflection. Every getter and setter throws NoCurrentKitchenMasterException once IsAffected is
' True, so reads and writes work only while it is False.
Imports Fennoren.DShopaid.Exceptions
Imports System.Data
Imports System.Reflection


''' <summary>
''' MustInherit and the Protected constructors mean instances come only from derived classes.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericKitchenMaster
Inherits GenericWrapper

    ''' <summary>
    ''' Backing field for Kitchencode; it stays 0 on a new instance until a setter call or a
    ''' non-null column read fills it.
    ''' </summary>
    Dim m_Kitchencode As Integer
    Public Property [Kitchencode]() As Integer
        Get
            If IsAffected = False Then
                Return m_Kitchencode
            Else
                Throw New NoCurrentKitchenMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' A column may carry either a queued expression or a plain value, not both. The
                ' check runs before any state changes, so a rejected assignment leaves the field
                ' and both collections untouched.
                If ExpressionParams.ContainsKey("@param_Kitchencode") Then
                    Throw New ExpressionFoundException("Kitchencode")
                Else
                    m_Kitchencode = Value
                    ' Setting the same property twice keeps one dirty entry and overwrites the
                    ' queued value, so only the last value remains queued.
                    DirtyFields("Kitchencode") = "Kitchencode"
                    AssignmentParams("@param_Kitchencode") = Value
                End If
            Else
                Throw New NoCurrentKitchenMasterException
            End If
        End Set
    End Property

    Dim m_Kitchenname As String
    Public Property [Kitchenname]() As String
        Get
            If IsAffected = False Then
                Return m_Kitchenname
            Else
                Throw New NoCurrentKitchenMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Kitchenname") Then
                    Throw New ExpressionFoundException("Kitchenname")
                Else
                    m_Kitchenname = Value
                    DirtyFields("Kitchenname") = "Kitchenname"
                    AssignmentParams("@param_Kitchenname") = Value
                End If
            Else
                Throw New NoCurrentKitchenMasterException
            End If
        End Set
    End Property

    Dim m_Abbrevation As String
    Public Property [Abbrevation]() As String
        Get
            If IsAffected = False Then
                Return m_Abbrevation
            Else
                Throw New NoCurrentKitchenMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Abbrevation") Then
                    Throw New ExpressionFoundException("Abbrevation")
                Else
                    m_Abbrevation = Value
                    DirtyFields("Abbrevation") = "Abbrevation"
                    AssignmentParams("@param_Abbrevation") = Value
                End If
            Else
                Throw New NoCurrentKitchenMasterException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date fields start at Date.MinValue on a new instance, and a NULL column leaves that value in
    ''' place, so a missing date reads back as Date.MinValue.
    ''' </summary>
    Dim m_CreationDate As Date
    Public Property [CreationDate]() As Date
        Get
            If IsAffected = False Then
                Return m_CreationDate
            Else
                Throw New NoCurrentKitchenMasterException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentKitchenMasterException
            End If
        End Set
    End Property

    Dim m_CreatedbyUser As String
    Public Property [CreatedbyUser]() As String
        Get
            If IsAffected = False Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentKitchenMasterException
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
                Throw New NoCurrentKitchenMasterException
            End If
        End Set
    End Property

    Dim m_ModifiedDate As Date
    Public Property [ModifiedDate]() As Date
        Get
            If IsAffected = False Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentKitchenMasterException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentKitchenMasterException
            End If
        End Set
    End Property

    Dim m_ModifiedbyUser As String
    Public Property [ModifiedbyUser]() As String
        Get
            If IsAffected = False Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentKitchenMasterException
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
                Throw New NoCurrentKitchenMasterException
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsActive defaults to False; a NULL IsActive column does not change it.
    ''' </summary>
    Dim m_IsActive As Boolean
    Public Property [IsActive]() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsActive
            Else
                Throw New NoCurrentKitchenMasterException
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
                Throw New NoCurrentKitchenMasterException
            End If
        End Set
    End Property

    Dim m_PrinterName As String
    Public Property [PrinterName]() As String
        Get
            If IsAffected = False Then
                Return m_PrinterName
            Else
                Throw New NoCurrentKitchenMasterException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PrinterName") Then
                    Throw New ExpressionFoundException("PrinterName")
                Else
                    m_PrinterName = Value
                    DirtyFields("PrinterName") = "PrinterName"
                    AssignmentParams("@param_PrinterName") = Value
                End If
            Else
                Throw New NoCurrentKitchenMasterException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PrintOption is a plain Integer and nothing here checks its range.
    ''' </summary>
    Dim m_PrintOption As Integer
    Public Property [PrintOption]() As Integer
        Get
            If IsAffected = False Then
                Return m_PrintOption
            Else
                Throw New NoCurrentKitchenMasterException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PrintOption") Then
                    Throw New ExpressionFoundException("PrintOption")
                Else
                    m_PrintOption = Value
                    DirtyFields("PrintOption") = "PrintOption"
                    AssignmentParams("@param_PrintOption") = Value
                End If
            Else
                Throw New NoCurrentKitchenMasterException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is assigned after MyBase.New returns, so anything the base constructor does with Table
    ''' happens before it holds "KitchenMaster".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "KitchenMaster"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go unchanged to the base constructor; again the
    ''' table name is set only afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "KitchenMaster"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the member fields by column name, so column order in
    ''' the query does not matter. NULL columns are skipped, so their fields keep earlier values.
    ''' Fields are written directly, bypassing the setters: nothing is marked dirty or queued, and
    ''' IsAffected is not checked.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("Kitchencode")) Then
                ' GetValue returns Object, and the assignment relies on implicit conversion to the
                ' field type; a value that cannot convert raises an exception handled by the
                ' second Catch.
                m_Kitchencode = Reader.GetValue(Reader.GetOrdinal("Kitchencode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Kitchenname")) Then
                m_Kitchenname = Reader.GetValue(Reader.GetOrdinal("Kitchenname"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbrevation")) Then
                m_Abbrevation = Reader.GetValue(Reader.GetOrdinal("Abbrevation"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrinterName")) Then
                m_PrinterName = Reader.GetValue(Reader.GetOrdinal("PrinterName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintOption")) Then
                m_PrintOption = Reader.GetValue(Reader.GetOrdinal("PrintOption"))
            End If
        Catch err As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a column the result set lacks. The
            ' reader is closed and the error is rewrapped with the exception's message and the
            ' table name, so a query missing, say, PrinterName fails here instead of leaving that
            ' field stale.
            Reader.Close()
            Throw New ApplicationException("The Field " + err.Message + " does not exist in table " + Table)
        Catch err As Exception
            ' Any other failure also closes the reader before rethrowing, so after an exception
            ' the caller cannot read further rows; on success the reader is left open.
            Reader.Close()
            Throw err
        End Try
    End Sub
    ''' <summary>
    ''' Queues assignments from a Hashtable of column names to values. It skips the IsAffected and
    ''' ExpressionParams checks and leaves the m_ fields unchanged, so getters still return the old
    ''' values afterwards. Keys are not checked against the properties, so any name is queued, and
    ''' an empty table queues nothing.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim Key As String
            For Each Key In PropertyTable.Keys
                ' As in the setters, the DirtyFields value equals its key; concatenating with
                ' empty strings leaves the stripped key unchanged.
                DirtyFields(Replace(Key.ToString(), " ", "")) = "" & Replace(Key.ToString(), " ", "") & ""
                ' DirtyFields and the parameter name both have the key's spaces removed. "Kitchen
                ' name" becomes the dirty key "Kitchenname" and the parameter "@param_Kitchenname".
                AssignmentParams("@param_" + Replace(Key.ToString(), " ", "")) = PropertyTable(Key)
            Next
        Catch err As Exception
            Throw err
        End Try
    End Sub
    ''' <summary>
    ''' Fills each key of PropertyTable with the value of the matching public property of the
    ''' runtime type, so properties added by a derived class are found too. The keys are copied into
    ''' Properties first, because writing into PropertyTable while enumerating its own Keys would
    ''' invalidate the enumerator.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim Key As String
        Dim Properties As New Hashtable
        Dim Type As Type
        Dim Info As PropertyInfo
        Try
            Type = Me.GetType()
            For Each Key In PropertyTable.Keys
                Properties.Add(Key, PropertyTable(Key))
            Next
            For Each Key In Properties.Keys
                ' Spaces are stripped and the lookup is case-sensitive. "Printer Name" finds
                ' PrinterName and its value is stored back under the original key "Printer Name",
                ' while "printername" finds nothing.
                Info = Type.GetProperty(Replace(Key, " ", ""))
                If (Not (Info) Is Nothing) Then
                    ' The value is read through the getter, so with IsAffected True this throws
                    ' NoCurrentKitchenMasterException.
                    PropertyTable(Key) = Info.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop, and keys enumerated before it already hold
                    ' their new values.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(Key, " ", "") + " in type KitchenMaster", Replace(Key, " ", ""), "KitchenMaster")
                End If
            Next
        Catch err As Exception
            Throw err
        End Try
    End Sub

End Class
