''' <summary>
''' Abstract wrapper over the MasterSettings table that holds one row of form-field settings.
''' Changed columns are tracked through DirtyFields and AssignmentParams from GenericWrapper.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMasterSetting

    Inherits GenericWrapper

#Region "Properties"
    ''' <summary>
    ''' These fields are written only by the setters and by SetFieldValuesToFieldMembers.
    ''' </summary>
    Dim m_FormID As Integer
    ''' <summary>
    ''' The field types here match the CType targets in SetFieldValuesToFieldMembers. Changing one
    ''' field's type means changing its property and its CType line together.
    ''' </summary>
    Dim m_FieldID As Integer
    ''' <summary>
    ''' String fields can hold Nothing, whether from a new object or an assignment of Nothing.
    ''' Callers of the string getters need a Nothing check before calling string methods on the
    ''' result.
    ''' </summary>
    Dim m_FieldCaption As String
    Dim m_DefaultCaption As String
    Dim m_FieldName As String
    Dim m_FieldType As Integer
    Dim m_IsVisible As Boolean
    Dim m_IsMandatory As Boolean
    Dim m_DefaultValue As String
    Dim m_PossibleValues As String
    Dim m_ToolTip As String
    Dim m_AsbMasterClass As String
    Dim m_AsbInputField As String
    Dim m_AsbInputType As Integer
    Dim m_AsbOutputField As String
    Dim m_CanModify As Boolean
    Dim m_Locked As Boolean
    Dim m_FieldOrder As Integer
    Dim m_MaxLength As Integer
    Dim m_MinLength As Integer
    Dim m_ParameterValue As String
    
    ''' <summary>
    ''' FormID sets the pattern that every property in this region repeats. Both the getter and the
    ''' setter start with the IsAffected test, and the setter then checks ExpressionParams before
    ''' touching the field.
    ''' </summary>
    Property FormID() As Integer
        Get
            ' The getter returns the field only while IsAffected is False. When IsAffected is
            ' True, the cached field is not handed out and NoCurrentMasterSettingException is
            ' thrown instead.
            If Not IsAffected Then
                Return m_FormID
            Else
                ' No property name is passed to NoCurrentMasterSettingException, unlike
                ' ExpressionFoundException in the setter. The exception alone does not say which
                ' property was read.
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' isAffected and IsAffected are the same member, because Visual Basic names are not
            ' case-sensitive. This test runs before the ExpressionParams check, so in that state
            ' NoCurrentMasterSettingException is thrown even when an expression is registered for
            ' the column.
            If Not isAffected Then
                ' The ExpressionParams check comes before any assignment. When it throws, the
                ' field, DirtyFields and AssignmentParams are all left as they were, so a column
                ' never carries both an expression and a plain value.
                If ExpressionParams.ContainsKey("@param_FormID") Then
                    Throw New ExpressionFoundException("FormID")
                Else
                    m_FormID = Value
                    ' DirtyFields is keyed by the property name. Setting the same property twice
                    ' leaves one entry, and AssignmentParams keeps only the last value.
                    DirtyFields("FormID") = "FormID"
                    ' This key must match the "@param_FormID" checked above. If one is renamed
                    ' without the other, a value and an expression can both be set for the column.
                    AssignmentParams("@param_FormID") = Value
                End If
            Else
                ' When this throws, nothing is recorded: the field, DirtyFields and
                ' AssignmentParams keep their old contents.
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    Property FieldID() As Integer
        Get
            If Not IsAffected Then
                Return m_FieldID
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_FieldID") Then
                    Throw New ExpressionFoundException("FieldID")
                Else
                    m_FieldID = Value
                    ' The new value is not compared with the old one. Assigning the value that was
                    ' just loaded still adds FieldID to DirtyFields and AssignmentParams.
                    DirtyFields("FieldID") = "FieldID"
                    AssignmentParams("@param_FieldID") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FieldCaption accepts Nothing without a check. Nothing is stored in the field and in
    ''' AssignmentParams, and the column is still marked dirty.
    ''' </summary>
    Property FieldCaption() As String
        Get
            If Not IsAffected Then
                Return m_FieldCaption
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_FieldCaption") Then
                    Throw New ExpressionFoundException("FieldCaption")
                Else
                    m_FieldCaption = Value
                    DirtyFields("FieldCaption") = "FieldCaption"
                    AssignmentParams("@param_FieldCaption") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DefaultCaption and FieldCaption are separate columns. Neither setter reads or writes the
    ''' other, so changing one leaves the other as it was loaded.
    ''' </summary>
    Property DefaultCaption() As String
        Get
            If Not IsAffected Then
                Return m_DefaultCaption
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultCaption") Then
                    Throw New ExpressionFoundException("DefaultCaption")
                Else
                    m_DefaultCaption = Value
                    DirtyFields("DefaultCaption") = "DefaultCaption"
                    AssignmentParams("@param_DefaultCaption") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The string is stored exactly as given, with no trimming. MaxLength and MinLength are not
    ''' consulted by this setter.
    ''' </summary>
    Property FieldName() As String
        Get
            If Not IsAffected Then
                Return m_FieldName
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_FieldName") Then
                    Throw New ExpressionFoundException("FieldName")
                Else
                    m_FieldName = Value
                    DirtyFields("FieldName") = "FieldName"
                    AssignmentParams("@param_FieldName") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FieldType is a plain Integer with no range check. Any Integer, negative values included, is
    ''' recorded and marked dirty.
    ''' </summary>
    Property FieldType() As Integer
        Get
            If Not IsAffected Then
                Return m_FieldType
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_FieldType") Then
                    Throw New ExpressionFoundException("FieldType")
                Else
                    m_FieldType = Value
                    DirtyFields("FieldType") = "FieldType"
                    AssignmentParams("@param_FieldType") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter stores a boxed Boolean in AssignmentParams. The loader also accepts numeric
    ''' columns, so a flag read from a 0/1 column comes back as False/True and is then recorded as
    ''' Boolean if set again.
    ''' </summary>
    Property IsVisible() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsVisible
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_IsVisible") Then
                    Throw New ExpressionFoundException("IsVisible")
                Else
                    m_IsVisible = Value
                    DirtyFields("IsVisible") = "IsVisible"
                    AssignmentParams("@param_IsVisible") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' IsMandatory is recorded on its own. The setter does not look at IsVisible or DefaultValue
    ''' and enforces no combination of them.
    ''' </summary>
    Property IsMandatory() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsMandatory
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_IsMandatory") Then
                    Throw New ExpressionFoundException("IsMandatory")
                Else
                    m_IsMandatory = Value
                    DirtyFields("IsMandatory") = "IsMandatory"
                    AssignmentParams("@param_IsMandatory") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DefaultValue is held as a String whatever FieldType holds. It is not converted or checked
    ''' against FieldType or PossibleValues.
    ''' </summary>
    Property DefaultValue() As String
        Get
            If Not IsAffected Then
                Return m_DefaultValue
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultValue") Then
                    Throw New ExpressionFoundException("DefaultValue")
                Else
                    m_DefaultValue = Value
                    DirtyFields("DefaultValue") = "DefaultValue"
                    AssignmentParams("@param_DefaultValue") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PossibleValues is one String. This class does not split or parse it, so its format is left
    ''' to the code that reads the property.
    ''' </summary>
    Property PossibleValues() As String
        Get
            If Not IsAffected Then
                Return m_PossibleValues
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_PossibleValues") Then
                    Throw New ExpressionFoundException("PossibleValues")
                Else
                    m_PossibleValues = Value
                    DirtyFields("PossibleValues") = "PossibleValues"
                    AssignmentParams("@param_PossibleValues") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A second assignment before saving replaces the first, both in the field and in the single
    ''' AssignmentParams entry for the column.
    ''' </summary>
    Property ToolTip() As String
        Get
            If Not IsAffected Then
                Return m_ToolTip
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_ToolTip") Then
                    Throw New ExpressionFoundException("ToolTip")
                Else
                    m_ToolTip = Value
                    DirtyFields("ToolTip") = "ToolTip"
                    AssignmentParams("@param_ToolTip") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' AsbMasterClass, AsbInputField, AsbInputType and AsbOutputField are four separate columns.
    ''' Setting one neither requires nor changes the others.
    ''' </summary>
    Property AsbMasterClass() As String
        Get
            If Not IsAffected Then
                Return m_AsbMasterClass
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_AsbMasterClass") Then
                    Throw New ExpressionFoundException("AsbMasterClass")
                Else
                    m_AsbMasterClass = Value
                    DirtyFields("AsbMasterClass") = "AsbMasterClass"
                    AssignmentParams("@param_AsbMasterClass") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    Property AsbInputField() As String
        Get
            If Not IsAffected Then
                Return m_AsbInputField
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_AsbInputField") Then
                    Throw New ExpressionFoundException("AsbInputField")
                Else
                    m_AsbInputField = Value
                    DirtyFields("AsbInputField") = "AsbInputField"
                    AssignmentParams("@param_AsbInputField") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' AsbInputType is an Integer with no range check, like FieldType.
    ''' </summary>
    Property AsbInputType() As Integer
        Get
            If Not IsAffected Then
                Return m_AsbInputType
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_AsbInputType") Then
                    Throw New ExpressionFoundException("AsbInputType")
                Else
                    m_AsbInputType = Value
                    DirtyFields("AsbInputType") = "AsbInputType"
                    AssignmentParams("@param_AsbInputType") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    Property AsbOutputField() As String
        Get
            If Not IsAffected Then
                Return m_AsbOutputField
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_AsbOutputField") Then
                    Throw New ExpressionFoundException("AsbOutputField")
                Else
                    m_AsbOutputField = Value
                    DirtyFields("AsbOutputField") = "AsbOutputField"
                    AssignmentParams("@param_AsbOutputField") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CanModify and Locked are only stored here. No setter in this class reads them, so every
    ''' property can still be assigned whatever their values are.
    ''' </summary>
    Property CanModify() As Boolean
        Get
            If Not IsAffected Then
                Return m_CanModify
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_CanModify") Then
                    Throw New ExpressionFoundException("CanModify")
                Else
                    m_CanModify = Value
                    DirtyFields("CanModify") = "CanModify"
                    AssignmentParams("@param_CanModify") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting Locked marks only the Locked column dirty. It does not block later setter calls on
    ''' the same object.
    ''' </summary>
    Property Locked() As Boolean
        Get
            If Not IsAffected Then
                Return m_Locked
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_Locked") Then
                    Throw New ExpressionFoundException("Locked")
                Else
                    m_Locked = Value
                    DirtyFields("Locked") = "Locked"
                    AssignmentParams("@param_Locked") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FieldOrder is not checked for range or uniqueness here. Two settings holding the same order
    ''' value are both accepted by this class.
    ''' </summary>
    Property FieldOrder() As Integer
        Get
            If Not IsAffected Then
                Return m_FieldOrder
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_FieldOrder") Then
                    Throw New ExpressionFoundException("FieldOrder")
                Else
                    m_FieldOrder = Value
                    DirtyFields("FieldOrder") = "FieldOrder"
                    AssignmentParams("@param_FieldOrder") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' MaxLength and MinLength are set independently and never compared. A MinLength of 10 with a
    ''' MaxLength of 5 is recorded as given.
    ''' </summary>
    Property MaxLength() As Integer
        Get
            If Not IsAffected Then
                Return m_MaxLength
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_MaxLength") Then
                    Throw New ExpressionFoundException("MaxLength")
                Else
                    m_MaxLength = Value
                    DirtyFields("MaxLength") = "MaxLength"
                    AssignmentParams("@param_MaxLength") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    Property MinLength() As Integer
        Get
            If Not IsAffected Then
                Return m_MinLength
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_MinLength") Then
                    Throw New ExpressionFoundException("MinLength")
                Else
                    m_MinLength = Value
                    DirtyFields("MinLength") = "MinLength"
                    AssignmentParams("@param_MinLength") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ParameterValue is the last column. Adding a column means a field, a property like this one
    ''' and a matching read block in SetFieldValuesToFieldMembers.
    ''' </summary>
    Property ParameterValue() As String
        Get
            If Not IsAffected Then
                Return m_ParameterValue
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_ParameterValue") Then
                    Throw New ExpressionFoundException("ParameterValue")
                Else
                    m_ParameterValue = Value
                    DirtyFields("ParameterValue") = "ParameterValue"
                    AssignmentParams("@param_ParameterValue") = Value
                End If
            Else
                Throw New NoCurrentMasterSettingException
            End If
        End Set
    End Property
    
#End Region

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so code run inside the base constructor
    ''' does not see "MasterSettings" from this class.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is a GenericWrapper member. The error text built in SetFieldValuesToFieldMembers
        ' reads it, so after construction that text names "MasterSettings".
        Table = "MasterSettings"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed to the base unchanged. The table name
    ''' is set afterwards, as in the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "MasterSettings"
    End Sub

    ''' <summary>
    ''' Copies the current reader row straight into the fields and bypasses the setters. Nothing is
    ''' added to DirtyFields or AssignmentParams, so a freshly loaded row counts as unchanged. Every
    ''' column named below must be in the result set, because GetOrdinal throws
    ''' IndexOutOfRangeException for a missing name, even when that field is not needed.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are read in order inside one Try. If one read fails, fields read before it keep
        ' their new values and fields after it keep their old ones, so the object holds a mix
        ' after an exception.
        Try

            ' A NULL column is skipped rather than converted, so the field keeps its previous
            ' value: 0, False or Nothing on a new object, or the older value on a reused one.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FormID")) Then
                ' CType converts the boxed column value. A value that cannot be converted to
                ' Integer raises InvalidCastException, which is handled by the general Catch
                ' below.
                m_FormID = CType(Reader.GetValue(Reader.GetOrdinal("FormID")), Integer)
            End If

            ' Each column is found by name twice, once for IsDBNull and once for GetValue. The
            ' order of columns in the query therefore does not matter.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FieldID")) Then
                m_FieldID = CType(Reader.GetValue(Reader.GetOrdinal("FieldID")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FieldCaption")) Then
                ' CType to String turns a non-string value into its text; for example, a numeric
                ' 12 becomes "12". Only a value with no string conversion fails at this step.
                m_FieldCaption = CType(Reader.GetValue(Reader.GetOrdinal("FieldCaption")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultCaption")) Then
                m_DefaultCaption = CType(Reader.GetValue(Reader.GetOrdinal("DefaultCaption")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FieldName")) Then
                m_FieldName = CType(Reader.GetValue(Reader.GetOrdinal("FieldName")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FieldType")) Then
                ' A wider numeric value converts only when it fits. A 64-bit 3000000000 raises
                ' OverflowException, and a decimal 2.5 becomes 2 because Visual Basic rounds
                ' halves to the even number.
                m_FieldType = CType(Reader.GetValue(Reader.GetOrdinal("FieldType")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsVisible")) Then
                ' Converting a numeric column to Boolean gives False for 0 and True for any other
                ' number, so bit and integer flag columns both load.
                m_IsVisible = CType(Reader.GetValue(Reader.GetOrdinal("IsVisible")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsMandatory")) Then
                ' A text column also converts to Boolean: "True" and "False" parse by name. A text
                ' flag therefore loads as well as a numeric one.
                m_IsMandatory = CType(Reader.GetValue(Reader.GetOrdinal("IsMandatory")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultValue")) Then
                m_DefaultValue = CType(Reader.GetValue(Reader.GetOrdinal("DefaultValue")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PossibleValues")) Then
                m_PossibleValues = CType(Reader.GetValue(Reader.GetOrdinal("PossibleValues")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ToolTip")) Then
                m_ToolTip = CType(Reader.GetValue(Reader.GetOrdinal("ToolTip")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AsbMasterClass")) Then
                m_AsbMasterClass = CType(Reader.GetValue(Reader.GetOrdinal("AsbMasterClass")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AsbInputField")) Then
                m_AsbInputField = CType(Reader.GetValue(Reader.GetOrdinal("AsbInputField")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AsbInputType")) Then
                m_AsbInputType = CType(Reader.GetValue(Reader.GetOrdinal("AsbInputType")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AsbOutputField")) Then
                m_AsbOutputField = CType(Reader.GetValue(Reader.GetOrdinal("AsbOutputField")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CanModify")) Then
                ' CanModify and Locked load the same way as IsVisible. Their values affect nothing
                ' else in this method.
                m_CanModify = CType(Reader.GetValue(Reader.GetOrdinal("CanModify")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Locked")) Then
                m_Locked = CType(Reader.GetValue(Reader.GetOrdinal("Locked")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FieldOrder")) Then
                ' FieldOrder, MaxLength and MinLength are loaded without range checks, matching
                ' their setters. A MinLength larger than MaxLength in the row is kept as read.
                m_FieldOrder = CType(Reader.GetValue(Reader.GetOrdinal("FieldOrder")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MaxLength")) Then
                m_MaxLength = CType(Reader.GetValue(Reader.GetOrdinal("MaxLength")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MinLength")) Then
                m_MinLength = CType(Reader.GetValue(Reader.GetOrdinal("MinLength")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterValue")) Then
                ' ParameterValue is the last read. Reaching the end of the Try means every column
                ' name was found and every non-NULL value converted.
                m_ParameterValue = CType(Reader.GetValue(Reader.GetOrdinal("ParameterValue")), String)
            End If
        Catch e As IndexOutOfRangeException
            ' The reader is closed before either rethrow. After a failed load the caller's reader
            ' cannot be used for further rows, so the caller must not expect it to still be open.
            Reader.Close()
            ' Only the caught exception's Message text is kept, placed between the fixed text and
            ' the Table value. The caught exception is not attached as InnerException.
            Throw New System.ApplicationException("The Field " + e.Message + " does not exist in table " + Table)
        Catch ex As Exception
            Reader.Close()
            ' The same exception object is rethrown, so callers see its original type rather than
            ' ApplicationException.
            Throw ex
        End Try
    End Sub

End Class
