' Represents one row of the MasterAutolist table as fifteen private fields behind guarded
' properties, built on GenericWrapper. Loading runs from an IDataReader through
' SetFieldValuesToFieldMembers, which fills only the fields whose columns are not NULL. Editing
' runs through the setters, which store the value, list the property name in DirtyFields and put
' the value in AssignmentParams under "@param_" plus the name. Any access while IsAffected is True
' raises NoCurrentMasterAutolistException, and a setter whose key exists in ExpressionParams
' raises ExpressionFoundException. Default and current columns are stored independently.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.ShopaidExceptions
''' <summary>
''' As a MustInherit, Serializable class it is created only through a derived type, and its private
''' fields, including the paired Default ones, are what binary serialization carries.
''' </summary>
<Serializable()> _
    Public MustInherit Class GenericMasterAutolist
        Inherits Fennoren.GenericWrapper
        ''' <summary>
        ''' FormId and FieldId are plain Integers with no uniqueness or range check here. They start
        ''' at 0 and change only through a load or their setters.
        ''' </summary>
        Private m_FormId As Integer
        Private m_FieldId As Integer
        Private m_FieldOrder As Integer
        Private m_FieldName As String
        Private m_DefaultFieldCaption As String
        Private m_FieldCaption As String
        Private m_DefaultVisibility As Boolean
        Private m_Visible As Boolean
        ''' <summary>
        ''' DefaultWidth and Width are Double, so they can hold fractional values such as 120.5, and
        ''' their setters accept any Double the caller passes, including negative numbers.
        ''' </summary>
        Private m_DefaultWidth As Double
        Private m_Width As Double
        Private m_DefaultSearchMode As Boolean
        Private m_SearchMode As Boolean
        ''' <summary>
        ''' IsHide and UpdAutolist are separate flags; nothing in this class ties IsHide to Visible
        ''' or DefaultVisibility.
        ''' </summary>
        Private m_IsHide As Boolean
        Private m_UpdAutolist As Boolean
        Private m_CustomizeFieldOrder As Integer

        ''' <summary>
        ''' Every property repeats one guarded pattern. The getter throws instead of returning a
        ''' default, so code that reads FormId must first make sure the base's IsAffected is False.
        ''' </summary>
        Public Property FormId() As Integer
            Get
                ' Returning early leaves the throw as the only path when the check fails; there is
                ' no fallback value.
                If Not MyBase.IsAffected Then
                    Return m_FormId
                End If
                Throw New NoCurrentMasterAutolistException
            End Get
            Set(ByVal Value As Integer)
                If Not MyBase.IsAffected Then
                    ' For FormId the lookup key is "@param_FormId". An entry there makes this
                    ' assignment fail with ExpressionFoundException carrying "FormId", and nothing
                    ' else changes.
                    If ExpressionParams.ContainsKey("@param_" & "FormId") Then
                        Throw New ExpressionFoundException("FormId")
                    Else
                        ' The field, DirtyFields and AssignmentParams are updated together, so
                        ' after FormId = 4 the getter returns 4, DirtyFields("FormId") holds
                        ' "FormId" and AssignmentParams("@param_FormId") holds a boxed 4.
                        ' Assigning the same value again still writes both collections, so an
                        ' unchanged value is still recorded as dirty.
                        m_FormId = Value
                        DirtyFields("FormId") = "FormId"
                        AssignmentParams("@param_" & "FormId") = Value
                    End If
                Else
                    Throw New NoCurrentMasterAutolistException
                End If
            End Set
        End Property

        Public Property FieldId() As Integer
            Get
                If Not MyBase.IsAffected Then
                    Return m_FieldId
                End If
                Throw New NoCurrentMasterAutolistException
            End Get
            Set(ByVal Value As Integer)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "FieldId") Then
                        Throw New ExpressionFoundException("FieldId")
                    Else
                        m_FieldId = Value
                        DirtyFields("FieldId") = "FieldId"
                        AssignmentParams("@param_" & "FieldId") = Value
                    End If
                Else
                    Throw New NoCurrentMasterAutolistException
                End If
            End Set
        End Property

        Public Property FieldOrder() As Integer
            Get
                If Not MyBase.IsAffected Then
                    Return m_FieldOrder
                End If
                Throw New NoCurrentMasterAutolistException
            End Get
            Set(ByVal Value As Integer)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "FieldOrder") Then
                        Throw New ExpressionFoundException("FieldOrder")
                    Else
                        m_FieldOrder = Value
                        DirtyFields("FieldOrder") = "FieldOrder"
                        AssignmentParams("@param_" & "FieldOrder") = Value
                    End If
                Else
                    Throw New NoCurrentMasterAutolistException
                End If
            End Set
        End Property

        Public Property FieldName() As String
            Get
                If Not MyBase.IsAffected Then
                    Return m_FieldName
                End If
                Throw New NoCurrentMasterAutolistException
            End Get
            Set(ByVal Value As String)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "FieldName") Then
                        Throw New ExpressionFoundException("FieldName")
                    Else
                        m_FieldName = Value
                        DirtyFields("FieldName") = "FieldName"
                        AssignmentParams("@param_" & "FieldName") = Value
                    End If
                Else
                    Throw New NoCurrentMasterAutolistException
                End If
            End Set
        End Property

        Public Property DefaultFieldCaption() As String
            Get
                If Not MyBase.IsAffected Then
                    Return m_DefaultFieldCaption
                End If
                Throw New NoCurrentMasterAutolistException
            End Get
            Set(ByVal Value As String)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "DefaultFieldCaption") Then
                        Throw New ExpressionFoundException("DefaultFieldCaption")
                    Else
                        m_DefaultFieldCaption = Value
                        DirtyFields("DefaultFieldCaption") = "DefaultFieldCaption"
                        AssignmentParams("@param_" & "DefaultFieldCaption") = Value
                    End If
                Else
                    Throw New NoCurrentMasterAutolistException
                End If
            End Set
        End Property

        Public Property FieldCaption() As String
            Get
                If Not MyBase.IsAffected Then
                    Return m_FieldCaption
                End If
                Throw New NoCurrentMasterAutolistException
            End Get
            Set(ByVal Value As String)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "FieldCaption") Then
                        Throw New ExpressionFoundException("FieldCaption")
                    Else
                        m_FieldCaption = Value
                        DirtyFields("FieldCaption") = "FieldCaption"
                        AssignmentParams("@param_" & "FieldCaption") = Value
                    End If
                Else
                    Throw New NoCurrentMasterAutolistException
                End If
            End Set
        End Property

        ''' <summary>
        ''' DefaultVisibility and Visible are written independently; setting Visible to False leaves
        ''' DefaultVisibility and its DirtyFields entry exactly as they were.
        ''' </summary>
        Public Property DefaultVisibility() As Boolean
            Get
                If Not MyBase.IsAffected Then
                    Return m_DefaultVisibility
                End If
                Throw New NoCurrentMasterAutolistException
            End Get
            Set(ByVal Value As Boolean)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "DefaultVisibility") Then
                        Throw New ExpressionFoundException("DefaultVisibility")
                    Else
                        m_DefaultVisibility = Value
                        DirtyFields("DefaultVisibility") = "DefaultVisibility"
                        AssignmentParams("@param_" & "DefaultVisibility") = Value
                    End If
                Else
                    Throw New NoCurrentMasterAutolistException
                End If
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                If Not MyBase.IsAffected Then
                    Return m_Visible
                End If
                Throw New NoCurrentMasterAutolistException
            End Get
            Set(ByVal Value As Boolean)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "Visible") Then
                        Throw New ExpressionFoundException("Visible")
                    Else
                        m_Visible = Value
                        DirtyFields("Visible") = "Visible"
                        AssignmentParams("@param_" & "Visible") = Value
                    End If
                Else
                    Throw New NoCurrentMasterAutolistException
                End If
            End Set
        End Property

        ''' <summary>
        ''' The setter stores the Double boxed, so AssignmentParams receives the Double itself
        ''' rather than a rounded or converted number.
        ''' </summary>
        Public Property DefaultWidth() As Double
            Get
                If Not MyBase.IsAffected Then
                    Return m_DefaultWidth
                End If
                Throw New NoCurrentMasterAutolistException
            End Get
            Set(ByVal Value As Double)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "DefaultWidth") Then
                        Throw New ExpressionFoundException("DefaultWidth")
                    Else
                        m_DefaultWidth = Value
                        DirtyFields("DefaultWidth") = "DefaultWidth"
                        AssignmentParams("@param_" & "DefaultWidth") = Value
                    End If
                Else
                    Throw New NoCurrentMasterAutolistException
                End If
            End Set
        End Property

        ''' <summary>
        ''' Width changes only its own state. A caller restoring the default must copy DefaultWidth
        ''' into Width explicitly, which also marks Width dirty.
        ''' </summary>
        Public Property Width() As Double
            Get
                If Not MyBase.IsAffected Then
                    Return m_Width
                End If
                Throw New NoCurrentMasterAutolistException
            End Get
            Set(ByVal Value As Double)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "Width") Then
                        Throw New ExpressionFoundException("Width")
                    Else
                        m_Width = Value
                        DirtyFields("Width") = "Width"
                        AssignmentParams("@param_" & "Width") = Value
                    End If
                Else
                    Throw New NoCurrentMasterAutolistException
                End If
            End Set
        End Property

        Public Property DefaultSearchMode() As Boolean
            Get
                If Not MyBase.IsAffected Then
                    Return m_DefaultSearchMode
                End If
                Throw New NoCurrentMasterAutolistException
            End Get
            Set(ByVal Value As Boolean)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "DefaultSearchMode") Then
                        Throw New ExpressionFoundException("DefaultSearchMode")
                    Else
                        m_DefaultSearchMode = Value
                        DirtyFields("DefaultSearchMode") = "DefaultSearchMode"
                        AssignmentParams("@param_" & "DefaultSearchMode") = Value
                    End If
                Else
                    Throw New NoCurrentMasterAutolistException
                End If
            End Set
        End Property

        Public Property SearchMode() As Boolean
            Get
                If Not MyBase.IsAffected Then
                    Return m_SearchMode
                End If
                Throw New NoCurrentMasterAutolistException
            End Get
            Set(ByVal Value As Boolean)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "SearchMode") Then
                        Throw New ExpressionFoundException("SearchMode")
                    Else
                        m_SearchMode = Value
                        DirtyFields("SearchMode") = "SearchMode"
                        AssignmentParams("@param_" & "SearchMode") = Value
                    End If
                Else
                    Throw New NoCurrentMasterAutolistException
                End If
            End Set
        End Property

        Public Property IsHide() As Boolean
            Get
                If Not MyBase.IsAffected Then
                    Return m_IsHide
                End If
                Throw New NoCurrentMasterAutolistException
            End Get
            Set(ByVal Value As Boolean)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "IsHide") Then
                        Throw New ExpressionFoundException("IsHide")
                    Else
                        m_IsHide = Value
                        DirtyFields("IsHide") = "IsHide"
                        AssignmentParams("@param_" & "IsHide") = Value
                    End If
                Else
                    Throw New NoCurrentMasterAutolistException
                End If
            End Set
        End Property

        ''' <summary>
        ''' A rejected assignment, whether caused by IsAffected or by an ExpressionParams entry,
        ''' throws before m_UpdAutolist is touched.
        ''' </summary>
        Public Property UpdAutolist() As Boolean
            Get
                If Not MyBase.IsAffected Then
                    Return m_UpdAutolist
                End If
                Throw New NoCurrentMasterAutolistException
            End Get
            Set(ByVal Value As Boolean)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "UpdAutolist") Then
                        Throw New ExpressionFoundException("UpdAutolist")
                    Else
                        m_UpdAutolist = Value
                        DirtyFields("UpdAutolist") = "UpdAutolist"
                        AssignmentParams("@param_" & "UpdAutolist") = Value
                    End If
                Else
                    Throw New NoCurrentMasterAutolistException
                End If
            End Set
        End Property

        ''' <summary>
        ''' CustomizeFieldOrder is an Integer separate from FieldOrder. Neither setter reads or
        ''' adjusts the other, so keeping the two orders consistent is left to the caller.
        ''' </summary>
        Public Property CustomizeFieldOrder() As Integer
            Get
                If Not MyBase.IsAffected Then
                    Return m_CustomizeFieldOrder
                End If
                Throw New NoCurrentMasterAutolistException
            End Get
            Set(ByVal Value As Integer)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "CustomizeFieldOrder") Then
                        Throw New ExpressionFoundException("CustomizeFieldOrder")
                    Else
                        m_CustomizeFieldOrder = Value
                        DirtyFields("CustomizeFieldOrder") = "CustomizeFieldOrder"
                        AssignmentParams("@param_" & "CustomizeFieldOrder") = Value
                    End If
                Else
                    Throw New NoCurrentMasterAutolistException
                End If
            End Set
        End Property

        ''' <summary>
        ''' Passes the connection and optional transaction to the base, then names the table, so the
        ''' base constructor runs while Table has not yet been set by this class.
        ''' </summary>
        Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ' The table name set here is what the missing-column error message reports.
            Table = "MasterAutolist"
        End Sub

        ''' <summary>
        ''' Works like the other constructor but also forwards a Condition string and an
        ''' IsLockRequired flag, which defaults to False; this class does nothing with either beyond
        ''' passing them on.
        ''' </summary>
        Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Table = "MasterAutolist"
        End Sub

        ''' <summary>
        ''' Fills the fields from the row the reader is currently on without going through the
        ''' setters, so loading marks nothing dirty and leaves AssignmentParams alone. A derived
        ''' class may override it. The reader must contain all fifteen column names, or the method
        ''' throws.
        ''' </summary>
        Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                ' A NULL FormId leaves m_FormId as it was, 0 for a new instance; only non-NULL
                ' columns are converted.
                If Not Reader.IsDBNull(Reader.GetOrdinal("FormId")) Then
                    m_FormId = CType(Reader.GetValue(Reader.GetOrdinal("FormId")), Integer)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("FieldId")) Then
                    m_FieldId = CType(Reader.GetValue(Reader.GetOrdinal("FieldId")), Integer)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("FieldOrder")) Then
                    m_FieldOrder = CType(Reader.GetValue(Reader.GetOrdinal("FieldOrder")), Integer)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("FieldName")) Then
                    m_FieldName = CType(Reader.GetValue(Reader.GetOrdinal("FieldName")), String)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultFieldCaption")) Then
                    m_DefaultFieldCaption = CType(Reader.GetValue(Reader.GetOrdinal("DefaultFieldCaption")), String)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("FieldCaption")) Then
                    m_FieldCaption = CType(Reader.GetValue(Reader.GetOrdinal("FieldCaption")), String)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultVisibility")) Then
                    m_DefaultVisibility = CType(Reader.GetValue(Reader.GetOrdinal("DefaultVisibility")), Boolean)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("Visible")) Then
                    m_Visible = CType(Reader.GetValue(Reader.GetOrdinal("Visible")), Boolean)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultWidth")) Then
                    ' CType converts a Decimal or Single column value to Double, so a stored 80.25
                    ' arrives as 80.25. A non-numeric string in the column would throw
                    ' InvalidCastException and reach the general Catch.
                    m_DefaultWidth = CType(Reader.GetValue(Reader.GetOrdinal("DefaultWidth")), Double)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("Width")) Then
                    m_Width = CType(Reader.GetValue(Reader.GetOrdinal("Width")), Double)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultSearchMode")) Then
                    m_DefaultSearchMode = CType(Reader.GetValue(Reader.GetOrdinal("DefaultSearchMode")), Boolean)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("SearchMode")) Then
                    m_SearchMode = CType(Reader.GetValue(Reader.GetOrdinal("SearchMode")), Boolean)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("IsHide")) Then
                    ' Boolean columns use Visual Basic conversion, so a bit column arrives as True
                    ' or False and a numeric 0 becomes False.
                    m_IsHide = CType(Reader.GetValue(Reader.GetOrdinal("IsHide")), Boolean)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("UpdAutolist")) Then
                    m_UpdAutolist = CType(Reader.GetValue(Reader.GetOrdinal("UpdAutolist")), Boolean)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("CustomizeFieldOrder")) Then
                    ' This is the last column read. If an earlier GetOrdinal or conversion threw,
                    ' the fields already assigned keep their new values while the rest keep their
                    ' old ones.
                    m_CustomizeFieldOrder = CType(Reader.GetValue(Reader.GetOrdinal("CustomizeFieldOrder")), Integer)
                End If
            Catch e As IndexOutOfRangeException
                ' The reader is closed on a missing column so the caller is not left holding an
                ' open reader on the connection.
                Reader.Close()
                ' Wraps the lookup failure as an ApplicationException naming MyBase.Table, which
                ' is "MasterAutolist" once a constructor has run; the provider's message text is
                ' inserted as is.
                Throw New ApplicationException("The Field " & e.Message & " does not exist in table " & MyBase.Table)
            Catch e As Exception
                ' Other failures also close the reader and rethrow the same exception, so the
                ' caller sees, for example, the OverflowException from a conversion rather than a
                ' wrapper.
                Reader.Close()
                Throw e
            End Try
        End Sub

    End Class
