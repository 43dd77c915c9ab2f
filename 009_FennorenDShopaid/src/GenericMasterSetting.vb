<Serializable()> _
Public MustInherit Class GenericMasterSetting
    Inherits GenericWrapper

#Region "Instance Fields"
    ''' <summary>
    ''' Each field mirrors the column of the same name. Before loading, the Integer fields read 0,
    ''' the Boolean fields False and the String fields Nothing, and a NULL column in a loaded row
    ''' leaves that default in place, so 0 or False cannot show whether a value was stored.
    ''' </summary>
    Private m_FormID As Integer
    Private m_FieldID As Integer
    Private m_FieldCaption As String
    Private m_DefaultCaption As String
    Private m_FieldName As String
    Private m_FieldType As Integer
    Private m_IsVisible As Boolean
    Private m_IsMandatory As Boolean
    Private m_DefaultValue As String
    Private m_PossibleValues As String
    Private m_ToolTip As String
    Private m_AsbMasterClass As String
    Private m_AsbInputField As String
    Private m_AsbInputType As Integer
    Private m_AsbOutputField As String
    Private m_CanModify As Boolean
    Private m_Locked As Boolean
    Private m_FieldOrder As Integer
    Private m_MaxLength As Integer
    Private m_MinLength As Integer
    Private m_ParameterValue As String
#End Region

#Region "Instance Properties"
    Public Property FormID() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_FormID
            Else
                ' After IsAffected turns True the field still holds its value, but the property
                ' throws instead of returning it, and the same holds for every getter in this
                ' class.
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' The parameter key, the DirtyFields name and the ExpressionFoundException
                ' argument are three separate literals. Renaming the property means changing all
                ' three, or the expression check and the change tracking would refer to different
                ' names.
                If Me.ExpressionParams.ContainsKey("@param_FormID") Then
                    Throw New ExpressionFoundException("FormID")
                Else
                    m_FormID = Value
                    Me.DirtyFields("FormID") = "FormID"
                    Me.AssignmentParams("@param_FormID") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property FieldID() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_FieldID
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FieldID") Then
                    Throw New ExpressionFoundException("FieldID")
                Else
                    ' The field is written before the two collections, so a get right after a set
                    ' returns the new value. Until then, only the in-memory collections record the
                    ' change.
                    m_FieldID = Value
                    Me.DirtyFields("FieldID") = "FieldID"
                    Me.AssignmentParams("@param_FieldID") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property FieldCaption() As String
        Get
            If Not Me.IsAffected Then
                Return m_FieldCaption
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FieldCaption") Then
                    Throw New ExpressionFoundException("FieldCaption")
                Else
                    ' FieldCaption and DefaultCaption are independent: setting one neither reads
                    ' nor changes the other, and each gets its own DirtyFields entry and
                    ' parameter.
                    m_FieldCaption = Value
                    Me.DirtyFields("FieldCaption") = "FieldCaption"
                    Me.AssignmentParams("@param_FieldCaption") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property DefaultCaption() As String
        Get
            If Not Me.IsAffected Then
                Return m_DefaultCaption
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DefaultCaption") Then
                    Throw New ExpressionFoundException("DefaultCaption")
                Else
                    m_DefaultCaption = Value
                    Me.DirtyFields("DefaultCaption") = "DefaultCaption"
                    Me.AssignmentParams("@param_DefaultCaption") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property FieldName() As String
        Get
            If Not Me.IsAffected Then
                Return m_FieldName
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FieldName") Then
                    Throw New ExpressionFoundException("FieldName")
                Else
                    ' Any String is accepted, including Nothing or an empty string, and Nothing is
                    ' then stored under @param_FieldName as Nothing.
                    m_FieldName = Value
                    Me.DirtyFields("FieldName") = "FieldName"
                    Me.AssignmentParams("@param_FieldName") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property FieldType() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_FieldType
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FieldType") Then
                    Throw New ExpressionFoundException("FieldType")
                Else
                    ' FieldType is kept as a bare Integer; this class attaches no meaning or range
                    ' to it and does not use it when handling DefaultValue or PossibleValues.
                    m_FieldType = Value
                    Me.DirtyFields("FieldType") = "FieldType"
                    Me.AssignmentParams("@param_FieldType") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property IsVisible() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsVisible
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsVisible") Then
                    Throw New ExpressionFoundException("IsVisible")
                Else
                    ' The value goes into AssignmentParams as a boxed Boolean, not as a number,
                    ' and the same applies to IsMandatory, CanModify and Locked.
                    m_IsVisible = Value
                    Me.DirtyFields("IsVisible") = "IsVisible"
                    Me.AssignmentParams("@param_IsVisible") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property IsMandatory() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_IsMandatory
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsMandatory") Then
                    Throw New ExpressionFoundException("IsMandatory")
                Else
                    m_IsMandatory = Value
                    Me.DirtyFields("IsMandatory") = "IsMandatory"
                    Me.AssignmentParams("@param_IsMandatory") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property DefaultValue() As String
        Get
            If Not Me.IsAffected Then
                Return m_DefaultValue
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DefaultValue") Then
                    Throw New ExpressionFoundException("DefaultValue")
                Else
                    ' DefaultValue is held as a String whatever FieldType says. No conversion
                    ' happens here, and nothing checks it against PossibleValues or the length
                    ' limits.
                    m_DefaultValue = Value
                    Me.DirtyFields("DefaultValue") = "DefaultValue"
                    Me.AssignmentParams("@param_DefaultValue") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property PossibleValues() As String
        Get
            If Not Me.IsAffected Then
                Return m_PossibleValues
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PossibleValues") Then
                    Throw New ExpressionFoundException("PossibleValues")
                Else
                    ' PossibleValues is kept as one String; this class neither splits nor parses
                    ' it.
                    m_PossibleValues = Value
                    Me.DirtyFields("PossibleValues") = "PossibleValues"
                    Me.AssignmentParams("@param_PossibleValues") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property ToolTip() As String
        Get
            If Not Me.IsAffected Then
                Return m_ToolTip
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ToolTip") Then
                    Throw New ExpressionFoundException("ToolTip")
                Else
                    m_ToolTip = Value
                    Me.DirtyFields("ToolTip") = "ToolTip"
                    Me.AssignmentParams("@param_ToolTip") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property AsbMasterClass() As String
        Get
            If Not Me.IsAffected Then
                Return m_AsbMasterClass
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AsbMasterClass") Then
                    Throw New ExpressionFoundException("AsbMasterClass")
                Else
                    ' AsbMasterClass, AsbInputField, AsbInputType and AsbOutputField are plain
                    ' column mirrors; this class sets and reads each on its own and keeps no rule
                    ' between them.
                    m_AsbMasterClass = Value
                    Me.DirtyFields("AsbMasterClass") = "AsbMasterClass"
                    Me.AssignmentParams("@param_AsbMasterClass") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property AsbInputField() As String
        Get
            If Not Me.IsAffected Then
                Return m_AsbInputField
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AsbInputField") Then
                    Throw New ExpressionFoundException("AsbInputField")
                Else
                    m_AsbInputField = Value
                    Me.DirtyFields("AsbInputField") = "AsbInputField"
                    Me.AssignmentParams("@param_AsbInputField") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property AsbInputType() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_AsbInputType
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AsbInputType") Then
                    Throw New ExpressionFoundException("AsbInputType")
                Else
                    m_AsbInputType = Value
                    Me.DirtyFields("AsbInputType") = "AsbInputType"
                    Me.AssignmentParams("@param_AsbInputType") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property AsbOutputField() As String
        Get
            If Not Me.IsAffected Then
                Return m_AsbOutputField
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AsbOutputField") Then
                    Throw New ExpressionFoundException("AsbOutputField")
                Else
                    m_AsbOutputField = Value
                    Me.DirtyFields("AsbOutputField") = "AsbOutputField"
                    Me.AssignmentParams("@param_AsbOutputField") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property CanModify() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_CanModify
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CanModify") Then
                    Throw New ExpressionFoundException("CanModify")
                Else
                    ' CanModify and Locked are stored values only. Neither one blocks any setter
                    ' in this class, whose only gates are IsAffected and ExpressionParams, so a
                    ' setting with CanModify False can still have every property changed.
                    m_CanModify = Value
                    Me.DirtyFields("CanModify") = "CanModify"
                    Me.AssignmentParams("@param_CanModify") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property Locked() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_Locked
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Locked") Then
                    Throw New ExpressionFoundException("Locked")
                Else
                    m_Locked = Value
                    Me.DirtyFields("Locked") = "Locked"
                    Me.AssignmentParams("@param_Locked") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property FieldOrder() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_FieldOrder
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FieldOrder") Then
                    Throw New ExpressionFoundException("FieldOrder")
                Else
                    ' No ordering or uniqueness is enforced: two settings can hold the same
                    ' FieldOrder, and negative values are accepted as they are.
                    m_FieldOrder = Value
                    Me.DirtyFields("FieldOrder") = "FieldOrder"
                    Me.AssignmentParams("@param_FieldOrder") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property MaxLength() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_MaxLength
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MaxLength") Then
                    Throw New ExpressionFoundException("MaxLength")
                Else
                    ' MaxLength and MinLength are set independently, so the pair can be stored
                    ' with MinLength above MaxLength, for example 10 and 5. This class makes no
                    ' check between them.
                    m_MaxLength = Value
                    Me.DirtyFields("MaxLength") = "MaxLength"
                    Me.AssignmentParams("@param_MaxLength") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property MinLength() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_MinLength
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MinLength") Then
                    Throw New ExpressionFoundException("MinLength")
                Else
                    m_MinLength = Value
                    Me.DirtyFields("MinLength") = "MinLength"
                    Me.AssignmentParams("@param_MinLength") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

    Public Property ParameterValue() As String
        Get
            If Not Me.IsAffected Then
                Return m_ParameterValue
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ParameterValue") Then
                    Throw New ExpressionFoundException("ParameterValue")
                Else
                    ' ParameterValue is held as a String, like DefaultValue, and is tracked under
                    ' @param_ParameterValue.
                    m_ParameterValue = Value
                    Me.DirtyFields("ParameterValue") = "ParameterValue"
                    Me.AssignmentParams("@param_ParameterValue") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException()
            End If
        End Set
    End Property

#End Region

#Region "Constructors"
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' The table name is set only after MyBase.New returns, so the base constructor runs before
        ' Table reads "MasterSettings".
        Me.Table = "MasterSettings"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired reach the base constructor unchanged, and only
        ' the table name is added afterwards.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "MasterSettings"
    End Sub

#End Region

    ''' <summary>
    ''' Copies the reader's current row into all twenty-one backing fields by column name. It writes
    ''' the fields directly, so it bypasses the IsAffected check and adds nothing to DirtyFields or
    ''' AssignmentParams. Every listed column must exist in the reader, because GetOrdinal fails for
    ''' a missing name and the error is passed on to the caller.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try

            ' A NULL column is skipped rather than cleared, so a reused object keeps the earlier
            ' row's value for that field instead of returning to 0, False or Nothing.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FormID")) Then
                ' CInt accepts any numeric column type and rounds ties to the nearest even number,
                ' so 4.5 becomes 4 and 5.5 becomes 6. A value outside the Integer range raises
                ' OverflowException.
                m_FormID = CInt(Reader.GetValue(Reader.GetOrdinal("FormID")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FieldID")) Then
                m_FieldID = CInt(Reader.GetValue(Reader.GetOrdinal("FieldID")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FieldCaption")) Then
                ' CStr returns a text column as it is and turns other column types into text, so a
                ' numeric 12 becomes "12".
                m_FieldCaption = CStr(Reader.GetValue(Reader.GetOrdinal("FieldCaption")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultCaption")) Then
                m_DefaultCaption = CStr(Reader.GetValue(Reader.GetOrdinal("DefaultCaption")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FieldName")) Then
                m_FieldName = CStr(Reader.GetValue(Reader.GetOrdinal("FieldName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FieldType")) Then
                m_FieldType = CInt(Reader.GetValue(Reader.GetOrdinal("FieldType")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsVisible")) Then
                ' CBool turns a numeric column into True for any nonzero value and False for 0,
                ' and a text column reading "True" or "False" into the matching value. Other text
                ' raises InvalidCastException.
                m_IsVisible = CBool(Reader.GetValue(Reader.GetOrdinal("IsVisible")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsMandatory")) Then
                m_IsMandatory = CBool(Reader.GetValue(Reader.GetOrdinal("IsMandatory")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultValue")) Then
                m_DefaultValue = CStr(Reader.GetValue(Reader.GetOrdinal("DefaultValue")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PossibleValues")) Then
                m_PossibleValues = CStr(Reader.GetValue(Reader.GetOrdinal("PossibleValues")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ToolTip")) Then
                m_ToolTip = CStr(Reader.GetValue(Reader.GetOrdinal("ToolTip")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AsbMasterClass")) Then
                m_AsbMasterClass = CStr(Reader.GetValue(Reader.GetOrdinal("AsbMasterClass")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AsbInputField")) Then
                m_AsbInputField = CStr(Reader.GetValue(Reader.GetOrdinal("AsbInputField")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AsbInputType")) Then
                m_AsbInputType = CInt(Reader.GetValue(Reader.GetOrdinal("AsbInputType")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AsbOutputField")) Then
                m_AsbOutputField = CStr(Reader.GetValue(Reader.GetOrdinal("AsbOutputField")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CanModify")) Then
                m_CanModify = CBool(Reader.GetValue(Reader.GetOrdinal("CanModify")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Locked")) Then
                ' Locked is loaded like any other flag; a True value stops neither this loader nor
                ' later setters from changing the fields.
                m_Locked = CBool(Reader.GetValue(Reader.GetOrdinal("Locked")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FieldOrder")) Then
                m_FieldOrder = CInt(Reader.GetValue(Reader.GetOrdinal("FieldOrder")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MaxLength")) Then
                m_MaxLength = CInt(Reader.GetValue(Reader.GetOrdinal("MaxLength")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MinLength")) Then
                m_MinLength = CInt(Reader.GetValue(Reader.GetOrdinal("MinLength")))
            End If
            ' ParameterValue is the last of the twenty-one columns. A column added to the table
            ' needs a new field, a new property and a new block here with the same NULL check, or
            ' it will never be loaded.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterValue")) Then
                m_ParameterValue = CStr(Reader.GetValue(Reader.GetOrdinal("ParameterValue")))
            End If

        Catch e As Exception
            Throw e
        End Try
    End Sub

End Class
