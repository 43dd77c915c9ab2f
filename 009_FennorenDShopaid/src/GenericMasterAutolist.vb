' Wraps one row of the MasterAutolist table in a typed object on top of GenericWrapper.
' SetFieldValuesToFieldMembers fills the private m_ fields directly from a data reader. The public
' properties read those fields, and on assignment also record the column in DirtyFields and the
' value in AssignmentParams under "@param_" plus the column name. Both access paths in every
' property are blocked by throwing NoCurrentMasterAutolistException when the inherited IsAffected
' flag is True. A setter is also blocked when ExpressionParams already has its key. Both
' constructors set Table after the base constructor returns.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren

''' <summary>
''' Cannot be created directly; derived classes call the Protected constructors. Serializable makes
''' the m_ fields part of the object's serialized state.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMasterAutolist
    Inherits GenericWrapper

    Public Property FormId() As Int32
        Get
            ' Only the False branch returns; with IsAffected True execution reaches the throw
            ' below.
            If Not Me.IsAffected Then
                Return m_FormId

            End If
            Throw New NoCurrentMasterAutolistException()
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                ' This rejects a plain value for a column that ExpressionParams already has under
                ' "@param_FormId". The thrown exception carries the property name, which matches
                ' the column name.
                If ExpressionParams.ContainsKey("@param_FormId") Then
                    Throw New ExpressionFoundException("FormId")
                End If
                m_FormId = Value
                ' For example, setting FormId = 7 stores 7 in m_FormId, puts "FormId" under key
                ' "FormId" in DirtyFields, and puts 7 under "@param_FormId" in AssignmentParams.
                DirtyFields("FormId") = "FormId"
                AssignmentParams("@param_FormId") = Value
            Else
                Throw New NoCurrentMasterAutolistException()
            End If
        End Set
    End Property

    Public Property FieldId() As Int32
        Get
            If Not Me.IsAffected Then
                Return m_FieldId

            End If
            Throw New NoCurrentMasterAutolistException()
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FieldId") Then
                    Throw New ExpressionFoundException("FieldId")
                End If
                m_FieldId = Value
                DirtyFields("FieldId") = "FieldId"
                AssignmentParams("@param_FieldId") = Value
            Else
                Throw New NoCurrentMasterAutolistException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' FieldOrder and CustomizeFieldOrder are separate Int32 columns; setting one never changes the
    ''' other.
    ''' </summary>
    Public Property FieldOrder() As Int32
        Get
            If Not Me.IsAffected Then
                Return m_FieldOrder

            End If
            Throw New NoCurrentMasterAutolistException()
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FieldOrder") Then
                    Throw New ExpressionFoundException("FieldOrder")
                End If
                m_FieldOrder = Value
                DirtyFields("FieldOrder") = "FieldOrder"
                AssignmentParams("@param_FieldOrder") = Value
            Else
                Throw New NoCurrentMasterAutolistException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String properties accept Nothing without a check and record it like any other value.
    ''' </summary>
    Public Property FieldName() As String
        Get
            If Not Me.IsAffected Then
                Return m_FieldName

            End If
            Throw New NoCurrentMasterAutolistException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FieldName") Then
                    Throw New ExpressionFoundException("FieldName")
                End If
                m_FieldName = Value
                DirtyFields("FieldName") = "FieldName"
                AssignmentParams("@param_FieldName") = Value
            Else
                Throw New NoCurrentMasterAutolistException()
            End If
        End Set
    End Property

    Public Property DefaultFieldCaption() As String
        Get
            If Not Me.IsAffected Then
                Return m_DefaultFieldCaption

            End If
            Throw New NoCurrentMasterAutolistException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultFieldCaption") Then
                    Throw New ExpressionFoundException("DefaultFieldCaption")
                End If
                m_DefaultFieldCaption = Value
                DirtyFields("DefaultFieldCaption") = "DefaultFieldCaption"
                AssignmentParams("@param_DefaultFieldCaption") = Value
            Else
                Throw New NoCurrentMasterAutolistException()
            End If
        End Set
    End Property

    Public Property FieldCaption() As String
        Get
            If Not Me.IsAffected Then
                Return m_FieldCaption

            End If
            Throw New NoCurrentMasterAutolistException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FieldCaption") Then
                    Throw New ExpressionFoundException("FieldCaption")
                End If
                m_FieldCaption = Value
                DirtyFields("FieldCaption") = "FieldCaption"
                AssignmentParams("@param_FieldCaption") = Value
            Else
                Throw New NoCurrentMasterAutolistException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each Default* property is a column of its own beside its partner: DefaultVisibility and
    ''' Visible, DefaultWidth and Width, DefaultSearchMode and SearchMode. No setter copies or
    ''' compares one with the other.
    ''' </summary>
    Public Property DefaultVisibility() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_DefaultVisibility

            End If
            Throw New NoCurrentMasterAutolistException()
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultVisibility") Then
                    Throw New ExpressionFoundException("DefaultVisibility")
                End If
                m_DefaultVisibility = Value
                DirtyFields("DefaultVisibility") = "DefaultVisibility"
                AssignmentParams("@param_DefaultVisibility") = Value
            Else
                Throw New NoCurrentMasterAutolistException()
            End If
        End Set
    End Property

    Public Property Visible() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_Visible

            End If
            Throw New NoCurrentMasterAutolistException()
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Visible") Then
                    Throw New ExpressionFoundException("Visible")
                End If
                m_Visible = Value
                DirtyFields("Visible") = "Visible"
                AssignmentParams("@param_Visible") = Value
            Else
                Throw New NoCurrentMasterAutolistException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double property with no range check, so negative values are stored and recorded like any
    ''' other value.
    ''' </summary>
    Public Property DefaultWidth() As Double
        Get
            If Not Me.IsAffected Then
                Return m_DefaultWidth

            End If
            Throw New NoCurrentMasterAutolistException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultWidth") Then
                    Throw New ExpressionFoundException("DefaultWidth")
                End If
                m_DefaultWidth = Value
                DirtyFields("DefaultWidth") = "DefaultWidth"
                AssignmentParams("@param_DefaultWidth") = Value
            Else
                Throw New NoCurrentMasterAutolistException()
            End If
        End Set
    End Property

    Public Property Width() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Width

            End If
            Throw New NoCurrentMasterAutolistException()
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Width") Then
                    Throw New ExpressionFoundException("Width")
                End If
                m_Width = Value
                DirtyFields("Width") = "Width"
                AssignmentParams("@param_Width") = Value
            Else
                Throw New NoCurrentMasterAutolistException()
            End If
        End Set
    End Property

    Public Property DefaultSearchMode() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_DefaultSearchMode

            End If
            Throw New NoCurrentMasterAutolistException()
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultSearchMode") Then
                    Throw New ExpressionFoundException("DefaultSearchMode")
                End If
                m_DefaultSearchMode = Value
                DirtyFields("DefaultSearchMode") = "DefaultSearchMode"
                AssignmentParams("@param_DefaultSearchMode") = Value
            Else
                Throw New NoCurrentMasterAutolistException()
            End If
        End Set
    End Property

    Public Property SearchMode() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_SearchMode

            End If
            Throw New NoCurrentMasterAutolistException()
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SearchMode") Then
                    Throw New ExpressionFoundException("SearchMode")
                End If
                m_SearchMode = Value
                DirtyFields("SearchMode") = "SearchMode"
                AssignmentParams("@param_SearchMode") = Value
            Else
                Throw New NoCurrentMasterAutolistException()
            End If
        End Set
    End Property

    Public Property IsHide() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsHide

            End If
            Throw New NoCurrentMasterAutolistException()
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsHide") Then
                    Throw New ExpressionFoundException("IsHide")
                End If
                m_IsHide = Value
                DirtyFields("IsHide") = "IsHide"
                AssignmentParams("@param_IsHide") = Value
            Else
                Throw New NoCurrentMasterAutolistException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Boolean column like the rest. Setting it only affects this object's m_ field and the two
    ''' tracking collections.
    ''' </summary>
    Public Property UpdAutolist() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_UpdAutolist

            End If
            Throw New NoCurrentMasterAutolistException()
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UpdAutolist") Then
                    Throw New ExpressionFoundException("UpdAutolist")
                End If
                m_UpdAutolist = Value
                DirtyFields("UpdAutolist") = "UpdAutolist"
                AssignmentParams("@param_UpdAutolist") = Value
            Else
                Throw New NoCurrentMasterAutolistException()
            End If
        End Set
    End Property

    Public Property CustomizeFieldOrder() As Int32
        Get
            If Not Me.IsAffected Then
                Return m_CustomizeFieldOrder

            End If
            Throw New NoCurrentMasterAutolistException()
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomizeFieldOrder") Then
                    Throw New ExpressionFoundException("CustomizeFieldOrder")
                End If
                m_CustomizeFieldOrder = Value
                DirtyFields("CustomizeFieldOrder") = "CustomizeFieldOrder"
                AssignmentParams("@param_CustomizeFieldOrder") = Value
            Else
                Throw New NoCurrentMasterAutolistException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Creates an object holding no row yet on the connection and optional transaction. Table is
    ''' set once the base constructor is done.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        'this section can be modified
        Table = "MasterAutolist"
    End Sub


    ''' <summary>
    ''' The filter string, transaction and lock flag go to the base constructor as given. Table is
    ''' assigned after that call returns, so the base constructor runs before this class sets it to
    ''' "MasterAutolist".
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        'this section can be modified
        Table = "MasterAutolist"
    End Sub

    ''' <summary>
    ''' Fills all fifteen m_ fields from the reader's current row, bypassing the setters. Loading
    ''' therefore marks nothing dirty, adds no assignment parameters and ignores IsAffected. Every
    ''' column name must exist in the reader, because GetOrdinal is called for each one.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' The NULL test skips the assignment, so a NULL column keeps whatever the field held
            ' before: 0, False or Nothing on a fresh object, or the earlier row's value on a
            ' reused one.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FormId")) Then
                m_FormId = CInt(Reader.GetValue(Reader.GetOrdinal("FormId")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FieldId")) Then
                m_FieldId = CInt(Reader.GetValue(Reader.GetOrdinal("FieldId")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FieldOrder")) Then
                m_FieldOrder = CInt(Reader.GetValue(Reader.GetOrdinal("FieldOrder")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FieldName")) Then
                m_FieldName = CStr(Reader.GetValue(Reader.GetOrdinal("FieldName")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultFieldCaption")) Then
                m_DefaultFieldCaption = CStr(Reader.GetValue(Reader.GetOrdinal("DefaultFieldCaption")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FieldCaption")) Then
                m_FieldCaption = CStr(Reader.GetValue(Reader.GetOrdinal("FieldCaption")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultVisibility")) Then
                ' CBool gives True for any nonzero number; 0 gives False.
                m_DefaultVisibility = CBool(Reader.GetValue(Reader.GetOrdinal("DefaultVisibility")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Visible")) Then
                m_Visible = CBool(Reader.GetValue(Reader.GetOrdinal("Visible")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultWidth")) Then
                ' CDbl widens whatever numeric type the reader returns. For example, a decimal
                ' 12.5 becomes the Double 12.5.
                m_DefaultWidth = CDbl(Reader.GetValue(Reader.GetOrdinal("DefaultWidth")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Width")) Then
                m_Width = CDbl(Reader.GetValue(Reader.GetOrdinal("Width")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultSearchMode")) Then
                m_DefaultSearchMode = CBool(Reader.GetValue(Reader.GetOrdinal("DefaultSearchMode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SearchMode")) Then
                m_SearchMode = CBool(Reader.GetValue(Reader.GetOrdinal("SearchMode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsHide")) Then
                m_IsHide = CBool(Reader.GetValue(Reader.GetOrdinal("IsHide")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("UpdAutolist")) Then
                m_UpdAutolist = CBool(Reader.GetValue(Reader.GetOrdinal("UpdAutolist")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomizeFieldOrder")) Then
                ' The last column read; if an earlier conversion fails, this field and any others
                ' after the failure are left unchanged.
                m_CustomizeFieldOrder = CInt(Reader.GetValue(Reader.GetOrdinal("CustomizeFieldOrder")))
            End If

            'this section can be modified

        Catch ex As Exception
            ' The exception reaches the caller after any fields already assigned in this call have
            ' taken their new values.
            Throw ex
            'this section can be modified

        End Try


    End Sub

    ''' <summary>
    ''' Private state behind the properties, shared by the setters and SetFieldValuesToFieldMembers;
    ''' its only reads are the property getters.
    ''' </summary>
    Private m_FormId As Int32
    Private m_FieldId As Int32
    Private m_FieldOrder As Int32
    Private m_FieldName As String
    Private m_DefaultFieldCaption As String
    Private m_FieldCaption As String
    Private m_DefaultVisibility As Boolean
    Private m_Visible As Boolean
    Private m_DefaultWidth As Double
    Private m_Width As Double
    Private m_DefaultSearchMode As Boolean
    Private m_SearchMode As Boolean
    Private m_IsHide As Boolean
    Private m_UpdAutolist As Boolean
    Private m_CustomizeFieldOrder As Int32
End Class
