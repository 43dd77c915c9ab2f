' Represents one row of the MenuMaster table as typed members: a menu code, a description, a
' from/to time pair, an Integer active flag, creation and modification dates, and the users
' recorded for each. The properties and SetFieldValuesToFieldMembers follow the same rules as
' GenericMenu4Version, with NoCurrentMenuMasterException as the IsAffected error. SetProperties
' and GetProperties add bulk access through a Hashtable keyed by column names, with spaces removed
' before use. SetProperties writes straight into DirtyFields and AssignmentParams. GetProperties
' reads values back through the public properties by reflection.
Imports System.Data.SqlClient

<Serializable()> _
Public MustInherit Class GenericMenuMaster
    Inherits GenericWrapper


#Region "Public Class Properties"

    ''' <summary>
    ''' Until a non-null column or a setter supplies a value, the Date fields hold Date.MinValue,
    ''' the Integer fields 0 and the String fields Nothing.
    ''' </summary>
    Dim m_MenuCode As Integer
    Dim m_MenuDescription As String
    Dim m_FromTime As Date
    Dim m_ToTime As Date
    Dim m_Isactive As Integer
    Dim m_CreationDate As Date
    Dim m_ModifiedDate As Date
    Dim m_CreatedbyUser As String
    Dim m_ModifiedbyUser As String
#End Region

#Region "Properties"

    ''' <summary>
    ''' Reading or writing while IsAffected is True throws NoCurrentMenuMasterException. That is a
    ''' different type from GenericMenu4Version's exception, so a handler covering both must catch
    ''' each type.
    ''' </summary>
    Public Property MenuCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_MenuCode
            Else
                Throw New NoCurrentMenuMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MenuCode") Then
                    Throw New ExpressionFoundException("MenuCode")
                End If
                m_MenuCode = Value
                DirtyFields("MenuCode") = "MenuCode"
                AssignmentParams("@param_MenuCode") = Value
            Else
                Throw New NoCurrentMenuMasterException()
            End If
        End Set
    End Property


    Public Property MenuDescription() As String
        Get
            If Not Me.IsAffected Then
                Return m_MenuDescription
            Else
                Throw New NoCurrentMenuMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MenuDescription") Then
                    Throw New ExpressionFoundException("MenuDescription")
                End If
                m_MenuDescription = Value
                DirtyFields("MenuDescription") = "MenuDescription"
                AssignmentParams("@param_MenuDescription") = Value
            Else
                Throw New NoCurrentMenuMasterException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' FromTime and ToTime are stored as full Date values exactly as assigned. Nothing here
    ''' compares one with the other.
    ''' </summary>
    Public Property FromTime() As Date
        Get
            If Not Me.IsAffected Then
                Return m_FromTime
            Else
                Throw New NoCurrentMenuMasterException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FromTime") Then
                    Throw New ExpressionFoundException("FromTime")
                End If
                m_FromTime = Value
                DirtyFields("FromTime") = "FromTime"
                AssignmentParams("@param_FromTime") = Value
            Else
                Throw New NoCurrentMenuMasterException()
            End If
        End Set
    End Property


    Public Property ToTime() As Date
        Get
            If Not Me.IsAffected Then
                Return m_ToTime
            Else
                Throw New NoCurrentMenuMasterException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ToTime") Then
                    Throw New ExpressionFoundException("ToTime")
                End If
                m_ToTime = Value
                DirtyFields("ToTime") = "ToTime"
                AssignmentParams("@param_ToTime") = Value
            Else
                Throw New NoCurrentMenuMasterException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Isactive is an Integer rather than a Boolean, so the setter accepts and records any integer
    ''' value.
    ''' </summary>
    Public Property Isactive() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Isactive
            Else
                Throw New NoCurrentMenuMasterException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Isactive") Then
                    Throw New ExpressionFoundException("Isactive")
                End If
                m_Isactive = Value
                DirtyFields("Isactive") = "Isactive"
                AssignmentParams("@param_Isactive") = Value
            Else
                Throw New NoCurrentMenuMasterException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' CreationDate and ModifiedDate are set only by the caller or by loading. No code here fills
    ''' them in automatically when a value changes.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentMenuMasterException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                m_CreationDate = Value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = Value
            Else
                Throw New NoCurrentMenuMasterException()
            End If
        End Set
    End Property


    Public Property ModifiedDate() As Date
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentMenuMasterException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentMenuMasterException()
            End If
        End Set
    End Property


    Public Property CreatedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentMenuMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                m_CreatedbyUser = Value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentMenuMasterException()
            End If
        End Set
    End Property


    Public Property ModifiedbyUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentMenuMasterException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                m_ModifiedbyUser = Value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentMenuMasterException()
            End If
        End Set
    End Property


#End Region

#Region "Methods"

    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' As in GenericMenu4Version, Table is set to "MenuMaster" only after the base constructor
        ' has run.
        Me.Table = "MenuMaster"

    End Sub


    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "MenuMaster"
    End Sub
#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' A NULL column leaves its field untouched. A missing column becomes an ApplicationException
    ''' that names the table MenuMaster. Any failure closes the reader first.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuCode")) Then
                Me.m_MenuCode = Reader.GetValue(Reader.GetOrdinal("MenuCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MenuDescription")) Then
                Me.m_MenuDescription = Reader.GetValue(Reader.GetOrdinal("MenuDescription"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FromTime")) Then
                Me.m_FromTime = Reader.GetValue(Reader.GetOrdinal("FromTime"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ToTime")) Then
                Me.m_ToTime = Reader.GetValue(Reader.GetOrdinal("ToTime"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Isactive")) Then
                Me.m_Isactive = Reader.GetValue(Reader.GetOrdinal("Isactive"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                Me.m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                Me.m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                Me.m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                Me.m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If
        Catch ex As IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Records a batch of column values without going through the property setters. It therefore
    ''' checks neither IsAffected nor ExpressionParams and leaves the backing fields unchanged.
    ''' After a call, the getters still return the earlier values while AssignmentParams holds the
    ''' new ones. No check is made that a key names a real column. Each key is taken as a String, so
    ''' a key of another type throws InvalidCastException.
    ''' </summary>
    Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim key As String
        Try
            For Each key In PropertyTable.Keys

                ' Prefixing and suffixing "" leaves the name unchanged. DirtyFields therefore gets
                ' the stripped name as both key and value, matching what the setters write.
                Me.DirtyFields(Replace(key.ToString, " ", "")) = "" + Replace(key.ToString, " ", "") + ""
                ' Spaces are removed from both the DirtyFields key and the parameter name. For
                ' example, key "Menu Code" gives DirtyFields("MenuCode") and
                ' AssignmentParams("@param_MenuCode"). An empty table changes nothing.
                AssignmentParams("@param_" + Replace(key.ToString, " ", "")) = PropertyTable(key)

            Next
        Catch e As Exception
            Throw e
        End Try
    End Sub

    ''' <summary>
    ''' Fills the values of the caller's Hashtable in place, keeping the caller's original keys,
    ''' spaces included. The keys are first copied into presenttable because assigning
    ''' PropertyTable(key) while enumerating PropertyTable.Keys would invalidate the Hashtable
    ''' enumerator and throw InvalidOperationException.
    ''' </summary>
    Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim key As String
        Dim pro As Reflection.PropertyInfo
        Dim type As System.Type
        Dim presenttable As New Hashtable

        Try
            ' GetType gives the runtime type, so properties declared on a derived class are found
            ' as well.
            type = Me.GetType

            For Each key In PropertyTable.Keys
                presenttable.Add(key, PropertyTable(key))
            Next

            For Each key In presenttable.Keys
                ' The lookup is case-sensitive after spaces are removed. For example, "Menu
                ' Description" resolves to MenuDescription, but "menudescription" finds nothing.
                pro = type.GetProperty(Replace(key, " ", ""))
                If Not pro Is Nothing Then
                    ' The getter runs through reflection. A NoCurrentMenuMasterException raised
                    ' while IsAffected is True therefore reaches the caller wrapped in a
                    ' TargetInvocationException.
                    PropertyTable(key) = pro.GetValue(Me, Nothing)
                Else
                    ' An unknown name ends the loop, and entries handled before it keep their new
                    ' values. Hashtable order is unspecified, so which entries were already filled
                    ' cannot be predicted.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(key, " ", "") + " in type MenuMaster", Replace(key, " ", ""), "MenuMaster")
                End If

            Next
        Catch e As Exception

            Throw e
        End Try

    End Sub

#End Region

End Class
