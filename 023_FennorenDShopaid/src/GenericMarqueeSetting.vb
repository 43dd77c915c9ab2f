' Maps one row of the MarqueeSettings table onto sixteen private fields behind guarded properties,
' on top of GenericWrapper. SetFieldValuesToFieldMembers copies the non-NULL columns of an
' IDataReader row into the fields. Each setter updates its field and records the change in
' DirtyFields and in AssignmentParams, under the key "@param_" plus the property name. Every
' getter and setter throws NoCurrentMarqueeSettingException while the base's IsAffected is True,
' and a setter throws ExpressionFoundException when its key is already in ExpressionParams. Both
' constructors forward their arguments to the base and then set Table to "MarqueeSettings".
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.ShopaidExceptions
''' <summary>
''' The class is MustInherit, so an instance exists only through a derived class, which reaches the
''' two Protected constructors below. Serializable lets the runtime's binary serializer copy the
''' private fields; for a derived instance, every base type in the chain must also carry the
''' attribute.
''' </summary>
<Serializable()> _
    Public MustInherit Class GenericMarqueeSetting
        Inherits Fennoren.GenericWrapper
        ''' <summary>
        ''' The backing fields hold the values of the current row. Until a load or a setter touches
        ''' them they keep the .NET defaults (0, False or Nothing), and a NULL column on load leaves
        ''' them unchanged rather than resetting them.
        ''' </summary>
        Private m_Id As Integer
        Private m_MId As Integer
        Private m_MarqueeName As String
        Private m_OptionDescription As String
        Private m_Status As Boolean
        Private m_ColorofText As String
        Private m_OptionValue As String
        ''' <summary>
        ''' The Byte fields can only hold 0 through 255, so a column or caller value outside that
        ''' range fails at conversion time instead of being stored.
        ''' </summary>
        Private m_ScheduleOption As Byte
        Private m_ScheduleValue As Byte
        Private m_Effect As Byte
        ''' <summary>
        ''' These three strings are copied as read and written as given; their setters accept
        ''' Nothing and pass it into AssignmentParams unchanged.
        ''' </summary>
        Private m_SPName As String
        Private m_SPParameter As String
        Private m_SPParamValue As String
        Private m_SizeOfText As Byte
        Private m_StyleOfText As Byte
        Private m_Mode As Byte

        ''' <summary>
        ''' All sixteen properties follow one pattern. Reads and writes are refused while the base's
        ''' IsAffected is True, and a write is also refused when the same column already has an
        ''' entry in ExpressionParams, so a setter never adds a plain value for a column that
        ''' already carries an expression entry.
        ''' </summary>
        Public Property Id() As Integer
            Get
                ' The guard reads MyBase.IsAffected on each access. The field is returned only
                ' while the flag is False; otherwise control falls through to the throw below.
                If Not MyBase.IsAffected Then
                    Return m_Id
                End If
                Throw New NoCurrentMarqueeSettingException
            End Get
            Set(ByVal Value As Integer)
                If Not MyBase.IsAffected Then
                    ' The key is built by concatenation, so for this property it is "@param_Id";
                    ' the same string is later used as the AssignmentParams key.
                    If ExpressionParams.ContainsKey("@param_" & "Id") Then
                        Throw New ExpressionFoundException("Id")
                    Else
                        ' The three writes happen only after both checks pass, so a rejected
                        ' assignment leaves the field and both collections untouched. Setting Id
                        ' to 7 and then to 9 ends with AssignmentParams("@param_Id") = 9, because
                        ' both collections are written through a keyed indexer and the second call
                        ' overwrites the first under the same key.
                        m_Id = Value
                        DirtyFields("Id") = "Id"
                        AssignmentParams("@param_" & "Id") = Value
                    End If
                Else
                    Throw New NoCurrentMarqueeSettingException
                End If
            End Set
        End Property

        Public Property MId() As Integer
            Get
                If Not MyBase.IsAffected Then
                    Return m_MId
                End If
                Throw New NoCurrentMarqueeSettingException
            End Get
            Set(ByVal Value As Integer)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "MId") Then
                        Throw New ExpressionFoundException("MId")
                    Else
                        m_MId = Value
                        DirtyFields("MId") = "MId"
                        AssignmentParams("@param_" & "MId") = Value
                    End If
                Else
                    Throw New NoCurrentMarqueeSettingException
                End If
            End Set
        End Property

        Public Property MarqueeName() As String
            Get
                If Not MyBase.IsAffected Then
                    Return m_MarqueeName
                End If
                Throw New NoCurrentMarqueeSettingException
            End Get
            Set(ByVal Value As String)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "MarqueeName") Then
                        Throw New ExpressionFoundException("MarqueeName")
                    Else
                        m_MarqueeName = Value
                        DirtyFields("MarqueeName") = "MarqueeName"
                        AssignmentParams("@param_" & "MarqueeName") = Value
                    End If
                Else
                    Throw New NoCurrentMarqueeSettingException
                End If
            End Set
        End Property

        Public Property OptionDescription() As String
            Get
                If Not MyBase.IsAffected Then
                    Return m_OptionDescription
                End If
                Throw New NoCurrentMarqueeSettingException
            End Get
            Set(ByVal Value As String)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "OptionDescription") Then
                        Throw New ExpressionFoundException("OptionDescription")
                    Else
                        m_OptionDescription = Value
                        DirtyFields("OptionDescription") = "OptionDescription"
                        AssignmentParams("@param_" & "OptionDescription") = Value
                    End If
                Else
                    Throw New NoCurrentMarqueeSettingException
                End If
            End Set
        End Property

        ''' <summary>
        ''' Status is a value type, so after a load where the column was NULL it still reports the
        ''' previous value, or False on a fresh instance; callers cannot tell NULL apart from a
        ''' stored False.
        ''' </summary>
        Public Property Status() As Boolean
            Get
                If Not MyBase.IsAffected Then
                    Return m_Status
                End If
                Throw New NoCurrentMarqueeSettingException
            End Get
            Set(ByVal Value As Boolean)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "Status") Then
                        Throw New ExpressionFoundException("Status")
                    Else
                        m_Status = Value
                        DirtyFields("Status") = "Status"
                        AssignmentParams("@param_" & "Status") = Value
                    End If
                Else
                    Throw New NoCurrentMarqueeSettingException
                End If
            End Set
        End Property

        Public Property ColorofText() As String
            Get
                If Not MyBase.IsAffected Then
                    Return m_ColorofText
                End If
                Throw New NoCurrentMarqueeSettingException
            End Get
            Set(ByVal Value As String)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "ColorofText") Then
                        Throw New ExpressionFoundException("ColorofText")
                    Else
                        m_ColorofText = Value
                        DirtyFields("ColorofText") = "ColorofText"
                        AssignmentParams("@param_" & "ColorofText") = Value
                    End If
                Else
                    Throw New NoCurrentMarqueeSettingException
                End If
            End Set
        End Property

        Public Property OptionValue() As String
            Get
                If Not MyBase.IsAffected Then
                    Return m_OptionValue
                End If
                Throw New NoCurrentMarqueeSettingException
            End Get
            Set(ByVal Value As String)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "OptionValue") Then
                        Throw New ExpressionFoundException("OptionValue")
                    Else
                        m_OptionValue = Value
                        DirtyFields("OptionValue") = "OptionValue"
                        AssignmentParams("@param_" & "OptionValue") = Value
                    End If
                Else
                    Throw New NoCurrentMarqueeSettingException
                End If
            End Set
        End Property

        ''' <summary>
        ''' ScheduleOption takes a Byte, so a caller converting an Integer such as 300 gets an
        ''' OverflowException before this setter is entered, and the setter only ever stores 0
        ''' through 255.
        ''' </summary>
        Public Property ScheduleOption() As Byte
            Get
                If Not MyBase.IsAffected Then
                    Return m_ScheduleOption
                End If
                Throw New NoCurrentMarqueeSettingException
            End Get
            Set(ByVal Value As Byte)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "ScheduleOption") Then
                        Throw New ExpressionFoundException("ScheduleOption")
                    Else
                        m_ScheduleOption = Value
                        DirtyFields("ScheduleOption") = "ScheduleOption"
                        AssignmentParams("@param_" & "ScheduleOption") = Value
                    End If
                Else
                    Throw New NoCurrentMarqueeSettingException
                End If
            End Set
        End Property

        Public Property ScheduleValue() As Byte
            Get
                If Not MyBase.IsAffected Then
                    Return m_ScheduleValue
                End If
                Throw New NoCurrentMarqueeSettingException
            End Get
            Set(ByVal Value As Byte)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "ScheduleValue") Then
                        Throw New ExpressionFoundException("ScheduleValue")
                    Else
                        m_ScheduleValue = Value
                        DirtyFields("ScheduleValue") = "ScheduleValue"
                        AssignmentParams("@param_" & "ScheduleValue") = Value
                    End If
                Else
                    Throw New NoCurrentMarqueeSettingException
                End If
            End Set
        End Property

        Public Property Effect() As Byte
            Get
                If Not MyBase.IsAffected Then
                    Return m_Effect
                End If
                Throw New NoCurrentMarqueeSettingException
            End Get
            Set(ByVal Value As Byte)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "Effect") Then
                        Throw New ExpressionFoundException("Effect")
                    Else
                        m_Effect = Value
                        DirtyFields("Effect") = "Effect"
                        AssignmentParams("@param_" & "Effect") = Value
                    End If
                Else
                    Throw New NoCurrentMarqueeSettingException
                End If
            End Set
        End Property

        ''' <summary>
        ''' The string setters do not trim, validate or check length, so whatever the caller passes,
        ''' including Nothing, ends up in both the field and AssignmentParams.
        ''' </summary>
        Public Property SPName() As String
            Get
                If Not MyBase.IsAffected Then
                    Return m_SPName
                End If
                Throw New NoCurrentMarqueeSettingException
            End Get
            Set(ByVal Value As String)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "SPName") Then
                        Throw New ExpressionFoundException("SPName")
                    Else
                        m_SPName = Value
                        DirtyFields("SPName") = "SPName"
                        AssignmentParams("@param_" & "SPName") = Value
                    End If
                Else
                    Throw New NoCurrentMarqueeSettingException
                End If
            End Set
        End Property

        Public Property SPParameter() As String
            Get
                If Not MyBase.IsAffected Then
                    Return m_SPParameter
                End If
                Throw New NoCurrentMarqueeSettingException
            End Get
            Set(ByVal Value As String)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "SPParameter") Then
                        Throw New ExpressionFoundException("SPParameter")
                    Else
                        m_SPParameter = Value
                        DirtyFields("SPParameter") = "SPParameter"
                        AssignmentParams("@param_" & "SPParameter") = Value
                    End If
                Else
                    Throw New NoCurrentMarqueeSettingException
                End If
            End Set
        End Property

        Public Property SPParamValue() As String
            Get
                If Not MyBase.IsAffected Then
                    Return m_SPParamValue
                End If
                Throw New NoCurrentMarqueeSettingException
            End Get
            Set(ByVal Value As String)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "SPParamValue") Then
                        Throw New ExpressionFoundException("SPParamValue")
                    Else
                        m_SPParamValue = Value
                        DirtyFields("SPParamValue") = "SPParamValue"
                        AssignmentParams("@param_" & "SPParamValue") = Value
                    End If
                Else
                    Throw New NoCurrentMarqueeSettingException
                End If
            End Set
        End Property

        Public Property SizeOfText() As Byte
            Get
                If Not MyBase.IsAffected Then
                    Return m_SizeOfText
                End If
                Throw New NoCurrentMarqueeSettingException
            End Get
            Set(ByVal Value As Byte)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "SizeOfText") Then
                        Throw New ExpressionFoundException("SizeOfText")
                    Else
                        m_SizeOfText = Value
                        DirtyFields("SizeOfText") = "SizeOfText"
                        AssignmentParams("@param_" & "SizeOfText") = Value
                    End If
                Else
                    Throw New NoCurrentMarqueeSettingException
                End If
            End Set
        End Property

        Public Property StyleOfText() As Byte
            Get
                If Not MyBase.IsAffected Then
                    Return m_StyleOfText
                End If
                Throw New NoCurrentMarqueeSettingException
            End Get
            Set(ByVal Value As Byte)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "StyleOfText") Then
                        Throw New ExpressionFoundException("StyleOfText")
                    Else
                        m_StyleOfText = Value
                        DirtyFields("StyleOfText") = "StyleOfText"
                        AssignmentParams("@param_" & "StyleOfText") = Value
                    End If
                Else
                    Throw New NoCurrentMarqueeSettingException
                End If
            End Set
        End Property

        ''' <summary>
        ''' Each property's DirtyFields key is the property name itself, and that name matches the
        ''' column SetFieldValuesToFieldMembers reads, so "Mode" names the same column on both the
        ''' load and the change path.
        ''' </summary>
        Public Property Mode() As Byte
            Get
                If Not MyBase.IsAffected Then
                    Return m_Mode
                End If
                Throw New NoCurrentMarqueeSettingException
            End Get
            Set(ByVal Value As Byte)
                If Not MyBase.IsAffected Then
                    If ExpressionParams.ContainsKey("@param_" & "Mode") Then
                        Throw New ExpressionFoundException("Mode")
                    Else
                        m_Mode = Value
                        DirtyFields("Mode") = "Mode"
                        AssignmentParams("@param_" & "Mode") = Value
                    End If
                Else
                    Throw New NoCurrentMarqueeSettingException
                End If
            End Set
        End Property

        ''' <summary>
        ''' Creates an instance without a Condition; the connection and optional transaction go
        ''' straight to the base constructor. Table is assigned only after MyBase.New returns, so
        ''' the base constructor runs before this class has named its table.
        ''' </summary>
        Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ' Table names the table for the base class, and it also appears in the error message
            ' built when a column is missing from the reader.
            Table = "MarqueeSettings"
        End Sub

        ''' <summary>
        ''' Adds a Condition string and an IsLockRequired flag, both passed unchanged to the base
        ''' along with the connection and transaction; IsLockRequired defaults to False when
        ''' omitted. As in the other constructor, Table is set after the base constructor completes.
        ''' </summary>
        Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Table = "MarqueeSettings"
        End Sub

        ''' <summary>
        ''' Copies the current row of Reader into the backing fields, so the reader must already be
        ''' positioned on a row. It bypasses the setters: a load does not consult IsAffected or
        ''' ExpressionParams and adds nothing to DirtyFields or AssignmentParams. It is Overridable
        ''' so a derived class can replace or extend the mapping.
        ''' </summary>
        Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                ' Each column is looked up by name twice, once for the NULL test and once for the
                ' value. A name absent from the result set makes GetOrdinal throw
                ' IndexOutOfRangeException, which the first Catch turns into an
                ' ApplicationException. Skipping NULL columns keeps a field's previous value, so
                ' reusing an instance for a second row can leave earlier values in fields whose
                ' columns are NULL there.
                If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                    ' CType from Object follows Visual Basic conversion rules, so a numeric column
                    ' of another type, such as a Decimal 12, still converts to Integer 12, while a
                    ' value beyond Integer range throws OverflowException.
                    m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("MId")) Then
                    m_MId = CType(Reader.GetValue(Reader.GetOrdinal("MId")), Integer)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("MarqueeName")) Then
                    m_MarqueeName = CType(Reader.GetValue(Reader.GetOrdinal("MarqueeName")), String)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("OptionDescription")) Then
                    m_OptionDescription = CType(Reader.GetValue(Reader.GetOrdinal("OptionDescription")), String)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then
                    ' Visual Basic converts numbers to Boolean as zero to False and anything else
                    ' to True, and it also accepts the strings "True" and "False".
                    m_Status = CType(Reader.GetValue(Reader.GetOrdinal("Status")), Boolean)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("ColorofText")) Then
                    m_ColorofText = CType(Reader.GetValue(Reader.GetOrdinal("ColorofText")), String)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("OptionValue")) Then
                    m_OptionValue = CType(Reader.GetValue(Reader.GetOrdinal("OptionValue")), String)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("ScheduleOption")) Then
                    ' A value above 255, for example an Int32 column holding 300, cannot convert
                    ' to Byte and throws OverflowException; the general Catch below handles it by
                    ' closing the reader and rethrowing. Fields assigned before the failing column
                    ' keep their new values.
                    m_ScheduleOption = CType(Reader.GetValue(Reader.GetOrdinal("ScheduleOption")), Byte)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("ScheduleValue")) Then
                    m_ScheduleValue = CType(Reader.GetValue(Reader.GetOrdinal("ScheduleValue")), Byte)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("Effect")) Then
                    m_Effect = CType(Reader.GetValue(Reader.GetOrdinal("Effect")), Byte)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("SPName")) Then
                    m_SPName = CType(Reader.GetValue(Reader.GetOrdinal("SPName")), String)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("SPParameter")) Then
                    m_SPParameter = CType(Reader.GetValue(Reader.GetOrdinal("SPParameter")), String)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("SPParamValue")) Then
                    m_SPParamValue = CType(Reader.GetValue(Reader.GetOrdinal("SPParamValue")), String)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("SizeOfText")) Then
                    m_SizeOfText = CType(Reader.GetValue(Reader.GetOrdinal("SizeOfText")), Byte)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("StyleOfText")) Then
                    m_StyleOfText = CType(Reader.GetValue(Reader.GetOrdinal("StyleOfText")), Byte)
                End If
                If Not Reader.IsDBNull(Reader.GetOrdinal("Mode")) Then
                    m_Mode = CType(Reader.GetValue(Reader.GetOrdinal("Mode")), Byte)
                End If
            Catch e As IndexOutOfRangeException
                ' Because the reader is closed before throwing, the caller gets back a closed
                ' reader on any failure inside the Try and must not read further rows from it.
                Reader.Close()
                ' The provider's exception message is embedded between "The Field " and the table
                ' name. The original IndexOutOfRangeException is not attached as InnerException.
                Throw New ApplicationException("The Field " & e.Message & " does not exist in table " & MyBase.Table)
            Catch e As Exception
                ' Any other failure, such as a conversion error, also closes the reader, and the
                ' same exception object is then rethrown to the caller.
                Reader.Close()
                Throw e
            End Try
        End Sub

    End Class
