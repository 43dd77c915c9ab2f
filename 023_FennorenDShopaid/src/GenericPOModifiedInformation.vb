' Keeps one POModifiedInformation row as typed fields and tracks which columns have been changed.
' Data comes in from an IDataReader through SetFieldValuesToFieldMembers, which fills the fields
' directly. It goes out through the property getters or, by name, through GetProperties. Changes
' go in through the setters or SetProperties, which record the column in the inherited DirtyFields
' and store the value in AssignmentParams under "@param_" plus the column name. A setter refuses a
' column whose parameter already sits in ExpressionParams, and every property throws
' NoCurrentPOModifiedInformationException once IsAffected is True.
Imports System.Reflection

<Serializable()> _
Public MustInherit Class GenericPOModifiedInformation
    Inherits GenericWrapper

#Region " Field Members "

    ''' <summary>
    ''' Backing fields, one per column; each is filled by the reader method or a setter and handed
    ''' out only while IsAffected is False.
    ''' </summary>
    Private m_PONumber As Integer
    Private m_POdate As Date
    Private m_POcount As Integer
    Private m_Lastmodifieddate As Date
    ''' <summary>
    ''' Held as a String, unlike Lastmodifieddate which is a Date, so the reader value is converted
    ''' to text rather than to a date.
    ''' </summary>
    Private m_Lastmodifiedtime As String
    Private m_User As String
    Private m_Reason As String
    Private m_InvoiceSeries As String
    ''' <summary>
    ''' A Byte holds only 0 to 255, so a larger value in the column makes the implicit conversion in
    ''' SetFieldValuesToFieldMembers throw an OverflowException.
    ''' </summary>
    Private m_SeriesTransID As Byte
    Private m_TransNo As String
    Private m_POType As Boolean

#End Region

#Region " Properties "

    Public Property PONumber() As Integer
        Get
            ' When IsAffected is True both get and set throw, so the property can be neither read
            ' nor written from then on.
            If IsAffected = False Then
                Return m_PONumber
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' If a parameter of the same name is already registered as an expression, the
                ' plain assignment is refused and the field is left unchanged.
                If ExpressionParams.ContainsKey("@param_PONumber") = True Then
                    Throw New ExpressionFoundException("PONumber")
                Else
                    m_PONumber = value
                    ' DirtyFields uses the column name as both key and value, so setting the
                    ' property twice leaves one entry, and AssignmentParams keeps only the latest
                    ' value.
                    DirtyFields.Item("PONumber") = "PONumber"
                    AssignmentParams("@param_PONumber") = value
                End If
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
    End Property

    Public Property POdate() As Date
        Get
            If IsAffected = False Then
                Return m_POdate
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_POdate") = True Then
                    Throw New ExpressionFoundException("POdate")
                Else
                    m_POdate = value
                    DirtyFields.Item("POdate") = "POdate"
                    AssignmentParams("@param_POdate") = value
                End If
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
    End Property

    Public Property POcount() As Integer
        Get
            If IsAffected = False Then
                Return m_POcount
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_POcount") = True Then
                    Throw New ExpressionFoundException("POcount")
                Else
                    m_POcount = value
                    DirtyFields.Item("POcount") = "POcount"
                    AssignmentParams("@param_POcount") = value
                End If
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
    End Property

    Public Property Lastmodifieddate() As Date
        Get
            If IsAffected = False Then
                Return m_Lastmodifieddate
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Lastmodifieddate") = True Then
                    Throw New ExpressionFoundException("Lastmodifieddate")
                Else
                    m_Lastmodifieddate = value
                    DirtyFields.Item("Lastmodifieddate") = "Lastmodifieddate"
                    AssignmentParams("@param_Lastmodifieddate") = value
                End If
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
    End Property

    Public Property Lastmodifiedtime() As String
        Get
            If IsAffected = False Then
                Return m_Lastmodifiedtime
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Lastmodifiedtime") = True Then
                    Throw New ExpressionFoundException("Lastmodifiedtime")
                Else
                    m_Lastmodifiedtime = value
                    DirtyFields.Item("Lastmodifiedtime") = "Lastmodifiedtime"
                    AssignmentParams("@param_Lastmodifiedtime") = value
                End If
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
    End Property

    Public Property User() As String
        Get
            If IsAffected = False Then
                Return m_User
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_User") = True Then
                    Throw New ExpressionFoundException("User")
                Else
                    m_User = value
                    DirtyFields.Item("User") = "User"
                    AssignmentParams("@param_User") = value
                End If
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
    End Property

    Public Property Reason() As String
        Get
            If IsAffected = False Then
                Return m_Reason
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Reason") = True Then
                    Throw New ExpressionFoundException("Reason")
                Else
                    m_Reason = value
                    DirtyFields.Item("Reason") = "Reason"
                    AssignmentParams("@param_Reason") = value
                End If
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
    End Property

    Public Property InvoiceSeries() As String
        Get
            If IsAffected = False Then
                Return m_InvoiceSeries
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_InvoiceSeries") = True Then
                    Throw New ExpressionFoundException("InvoiceSeries")
                Else
                    m_InvoiceSeries = value
                    DirtyFields.Item("InvoiceSeries") = "InvoiceSeries"
                    AssignmentParams("@param_InvoiceSeries") = value
                End If
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Callers must pass a Byte, so a wider number has to be converted and must fit 0 to 255 before
    ''' it reaches this setter.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If IsAffected = False Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") = True Then
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = value
                    DirtyFields.Item("SeriesTransID") = "SeriesTransID"
                    AssignmentParams("@param_SeriesTransID") = value
                End If
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
    End Property

    Public Property TransNo() As String
        Get
            If IsAffected = False Then
                Return m_TransNo
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransNo") = True Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    m_TransNo = value
                    DirtyFields.Item("TransNo") = "TransNo"
                    AssignmentParams("@param_TransNo") = value
                End If
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Boolean column; a NULL in the database is not representable here and leaves the field at
    ''' its previous value when read.
    ''' </summary>
    Public Property POType() As Boolean
        Get
            If IsAffected = False Then
                Return m_POType
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_POType") = True Then
                    Throw New ExpressionFoundException("POType")
                Else
                    m_POType = value
                    DirtyFields.Item("POType") = "POType"
                    AssignmentParams("@param_POType") = value
                End If
            Else
                Throw New NoCurrentPOModifiedInformationException
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so the base constructor runs before Table
    ''' holds "POModifiedInformation".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Table = "POModifiedInformation"

    End Sub

    'Comment the Lock Add who ever uses it.
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        ' Condition, connection, transaction and the lock flag go straight to the base
        ' constructor; this class adds only the table name.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "POModifiedInformation"

    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Copies the reader's current row into the fields by column name, bypassing the setters, so
    ''' nothing is added to DirtyFields or AssignmentParams and IsAffected is not checked. A NULL
    ''' column leaves its field as it was; for example, Reason stays Nothing on a fresh object. Each
    ''' value is converted implicitly from Object, so a column whose type does not convert throws.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal fails when the named column is absent, so the reader must supply all
            ' eleven of these columns under these exact names.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then
                m_PONumber = Reader.GetValue(Reader.GetOrdinal("PONumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("POdate")) Then
                m_POdate = Reader.GetValue(Reader.GetOrdinal("POdate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("POcount")) Then
                m_POcount = Reader.GetValue(Reader.GetOrdinal("POcount"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifieddate")) Then
                m_Lastmodifieddate = Reader.GetValue(Reader.GetOrdinal("Lastmodifieddate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifiedtime")) Then
                m_Lastmodifiedtime = Reader.GetValue(Reader.GetOrdinal("Lastmodifiedtime"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("User")) Then
                m_User = Reader.GetValue(Reader.GetOrdinal("User"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Reason")) Then
                m_Reason = Reader.GetValue(Reader.GetOrdinal("Reason"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then
                m_InvoiceSeries = Reader.GetValue(Reader.GetOrdinal("InvoiceSeries"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("POType")) Then
                m_POType = Reader.GetValue(Reader.GetOrdinal("POType"))
            End If
        Catch ex As Exception
            ' Any failure, including a missing column or a failed conversion, passes to the caller
            ' with the reader still open.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Queues column assignments in bulk straight into DirtyFields and AssignmentParams, bypassing
    ''' the setters. Fields are not updated, IsAffected and ExpressionParams are not checked, and a
    ''' key that matches no property is still queued under its space-stripped name.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim Key As String
        Try

            For Each Key In PropertyTable.Keys
                ' DirtyFields and the parameter name both drop the key's spaces. For example, key
                ' "PO Number" gives DirtyFields "PONumber" and "@param_PONumber".
                DirtyFields.Item(Replace(Key.ToString, " ", "")) = "" & Replace(Key.ToString, " ", "") & ""
                ' The field member is not touched, so a getter still returns the previous field
                ' value after this call even though a new parameter is pending.
                AssignmentParams("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable.Item(Key)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's table in place. For each key, spaces are removed and the public property
    ''' with that exact, case-sensitive name is read through its getter; for example, key "Last
    ''' modified date" receives the Lastmodifieddate value. Because the getter is used, IsAffected
    ''' being True makes this throw NoCurrentPOModifiedInformationException.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim Key As String
        Dim objProperty As PropertyInfo
        Dim objType As Type
        Dim objHashtable As New Hashtable
        Try

            ' Me.GetType gives the runtime type, so properties declared on a derived class are
            ' found as well.
            objType = Me.GetType
            ' Keys are copied to a separate table first because setting an item in PropertyTable
            ' while enumerating its own Keys would invalidate that enumerator.
            For Each Key In PropertyTable.Keys
                objHashtable.Add(Key, PropertyTable.Item(Key))
            Next
            For Each Key In objHashtable.Keys
                objProperty = objType.GetProperty(Replace(Key, " ", ""))
                If Not objProperty Is Nothing Then
                    PropertyTable.Item(Key) = objProperty.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the loop, so entries already handled keep their new
                    ' values while the remaining ones keep what the caller passed in.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type POModifiedInformation", Replace(Key, " ", ""), "POModifiedInformation")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
