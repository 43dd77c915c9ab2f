' Maps one row of the MarqueeSettings table onto a typed object built on GenericWrapper. Data
' comes in two ways: SetFieldValuesToFieldMembers copies a reader's current row straight into the
' private m_ fields, while each property setter stores a caller's value and also records it in the
' inherited DirtyFields and AssignmentParams collections under the column name and "@param_" plus
' that name. All sixteen properties refuse to get or set once the inherited IsAffected flag is
' True. A setter also refuses when ExpressionParams already holds its parameter name. The table
' name is fixed by both constructors after the base constructor has run.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Fennoren


''' <summary>
''' MustInherit with only Protected constructors, so only a derived class can be created; the
''' Serializable attribute lets the private m_ fields travel with the object when it is serialized.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMarqueeSetting
    Inherits GenericWrapper

    ''' <summary>
    ''' Every property here follows one pattern: the getter returns its m_ field only while
    ''' IsAffected is False, and the setter either throws or updates the field and registers the
    ''' change.
    ''' </summary>
    Public Property Id() As Int32
        Get
            ' When IsAffected is True the If is skipped and control falls to the throw, so the m_
            ' field is never returned in that state.
            If Not Me.IsAffected Then
                Return m_Id

            End If
            Throw New NoCurrentMarqueeSettingException()
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                ' A column may carry either a plain value or an entry in ExpressionParams, not
                ' both. The key checked here is the same "@param_Id" that AssignmentParams
                ' receives below, so renaming one without the other breaks the check.
                If ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New ExpressionFoundException("Id")
                End If
                m_Id = Value
                ' Both key and value are the property name, which is also the column name that
                ' SetFieldValuesToFieldMembers reads. For example, setting Id = 5 leaves
                ' DirtyFields("Id") = "Id" and AssignmentParams("@param_Id") = 5.
                DirtyFields("Id") = "Id"
                AssignmentParams("@param_Id") = Value
            Else
                ' The setter throws in the same state as the getter, so nothing is recorded once
                ' IsAffected is True.
                Throw New NoCurrentMarqueeSettingException()
            End If
        End Set
    End Property

    Public Property MId() As Int32
        Get
            If Not Me.IsAffected Then
                Return m_MId

            End If
            Throw New NoCurrentMarqueeSettingException()
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MId") Then
                    Throw New ExpressionFoundException("MId")
                End If
                m_MId = Value
                DirtyFields("MId") = "MId"
                AssignmentParams("@param_MId") = Value
            Else
                Throw New NoCurrentMarqueeSettingException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String property. Nothing is accepted and stored as is, and it is also what the getter
    ''' returns until a non-NULL value is read or set.
    ''' </summary>
    Public Property MarqueeName() As String
        Get
            If Not Me.IsAffected Then
                Return m_MarqueeName

            End If
            Throw New NoCurrentMarqueeSettingException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarqueeName") Then
                    Throw New ExpressionFoundException("MarqueeName")
                End If
                m_MarqueeName = Value
                DirtyFields("MarqueeName") = "MarqueeName"
                AssignmentParams("@param_MarqueeName") = Value
            Else
                Throw New NoCurrentMarqueeSettingException()
            End If
        End Set
    End Property

    Public Property OptionDescription() As String
        Get
            If Not Me.IsAffected Then
                Return m_OptionDescription

            End If
            Throw New NoCurrentMarqueeSettingException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OptionDescription") Then
                    Throw New ExpressionFoundException("OptionDescription")
                End If
                m_OptionDescription = Value
                DirtyFields("OptionDescription") = "OptionDescription"
                AssignmentParams("@param_OptionDescription") = Value
            Else
                Throw New NoCurrentMarqueeSettingException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean property. Setting False still marks the column dirty, because the setter records
    ''' every assignment whether or not the value changed.
    ''' </summary>
    Public Property Status() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_Status

            End If
            Throw New NoCurrentMarqueeSettingException()
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Status") Then
                    Throw New ExpressionFoundException("Status")
                End If
                m_Status = Value
                DirtyFields("Status") = "Status"
                AssignmentParams("@param_Status") = Value
            Else
                Throw New NoCurrentMarqueeSettingException()
            End If
        End Set
    End Property

    Public Property ColorofText() As String
        Get
            If Not Me.IsAffected Then
                Return m_ColorofText

            End If
            Throw New NoCurrentMarqueeSettingException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ColorofText") Then
                    Throw New ExpressionFoundException("ColorofText")
                End If
                m_ColorofText = Value
                DirtyFields("ColorofText") = "ColorofText"
                AssignmentParams("@param_ColorofText") = Value
            Else
                Throw New NoCurrentMarqueeSettingException()
            End If
        End Set
    End Property

    Public Property OptionValue() As String
        Get
            If Not Me.IsAffected Then
                Return m_OptionValue

            End If
            Throw New NoCurrentMarqueeSettingException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OptionValue") Then
                    Throw New ExpressionFoundException("OptionValue")
                End If
                m_OptionValue = Value
                DirtyFields("OptionValue") = "OptionValue"
                AssignmentParams("@param_OptionValue") = Value
            Else
                Throw New NoCurrentMarqueeSettingException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte property, so values are limited to 0 through 255 both here and when read through CByte.
    ''' </summary>
    Public Property ScheduleOption() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_ScheduleOption

            End If
            Throw New NoCurrentMarqueeSettingException()
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ScheduleOption") Then
                    Throw New ExpressionFoundException("ScheduleOption")
                End If
                m_ScheduleOption = Value
                DirtyFields("ScheduleOption") = "ScheduleOption"
                AssignmentParams("@param_ScheduleOption") = Value
            Else
                Throw New NoCurrentMarqueeSettingException()
            End If
        End Set
    End Property

    Public Property ScheduleValue() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_ScheduleValue

            End If
            Throw New NoCurrentMarqueeSettingException()
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ScheduleValue") Then
                    Throw New ExpressionFoundException("ScheduleValue")
                End If
                m_ScheduleValue = Value
                DirtyFields("ScheduleValue") = "ScheduleValue"
                AssignmentParams("@param_ScheduleValue") = Value
            Else
                Throw New NoCurrentMarqueeSettingException()
            End If
        End Set
    End Property

    Public Property Effect() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_Effect

            End If
            Throw New NoCurrentMarqueeSettingException()
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Effect") Then
                    Throw New ExpressionFoundException("Effect")
                End If
                m_Effect = Value
                DirtyFields("Effect") = "Effect"
                AssignmentParams("@param_Effect") = Value
            Else
                Throw New NoCurrentMarqueeSettingException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The three SP properties are plain strings like the others; nothing here ties their values
    ''' together or checks them.
    ''' </summary>
    Public Property SPName() As String
        Get
            If Not Me.IsAffected Then
                Return m_SPName

            End If
            Throw New NoCurrentMarqueeSettingException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SPName") Then
                    Throw New ExpressionFoundException("SPName")
                End If
                m_SPName = Value
                DirtyFields("SPName") = "SPName"
                AssignmentParams("@param_SPName") = Value
            Else
                Throw New NoCurrentMarqueeSettingException()
            End If
        End Set
    End Property

    Public Property SPParameter() As String
        Get
            If Not Me.IsAffected Then
                Return m_SPParameter

            End If
            Throw New NoCurrentMarqueeSettingException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SPParameter") Then
                    Throw New ExpressionFoundException("SPParameter")
                End If
                m_SPParameter = Value
                DirtyFields("SPParameter") = "SPParameter"
                AssignmentParams("@param_SPParameter") = Value
            Else
                Throw New NoCurrentMarqueeSettingException()
            End If
        End Set
    End Property

    Public Property SPParamValue() As String
        Get
            If Not Me.IsAffected Then
                Return m_SPParamValue

            End If
            Throw New NoCurrentMarqueeSettingException()
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SPParamValue") Then
                    Throw New ExpressionFoundException("SPParamValue")
                End If
                m_SPParamValue = Value
                DirtyFields("SPParamValue") = "SPParamValue"
                AssignmentParams("@param_SPParamValue") = Value
            Else
                Throw New NoCurrentMarqueeSettingException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SizeOfText and StyleOfText are Byte values held independently of ColorofText; no setter
    ''' looks at another property's value.
    ''' </summary>
    Public Property SizeOfText() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_SizeOfText

            End If
            Throw New NoCurrentMarqueeSettingException()
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SizeOfText") Then
                    Throw New ExpressionFoundException("SizeOfText")
                End If
                m_SizeOfText = Value
                DirtyFields("SizeOfText") = "SizeOfText"
                AssignmentParams("@param_SizeOfText") = Value
            Else
                Throw New NoCurrentMarqueeSettingException()
            End If
        End Set
    End Property

    Public Property StyleOfText() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_StyleOfText

            End If
            Throw New NoCurrentMarqueeSettingException()
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StyleOfText") Then
                    Throw New ExpressionFoundException("StyleOfText")
                End If
                m_StyleOfText = Value
                DirtyFields("StyleOfText") = "StyleOfText"
                AssignmentParams("@param_StyleOfText") = Value
            Else
                Throw New NoCurrentMarqueeSettingException()
            End If
        End Set
    End Property

    Public Property Mode() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_Mode

            End If
            Throw New NoCurrentMarqueeSettingException()
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Mode") Then
                    Throw New ExpressionFoundException("Mode")
                End If
                m_Mode = Value
                DirtyFields("Mode") = "Mode"
                AssignmentParams("@param_Mode") = Value
            Else
                Throw New NoCurrentMarqueeSettingException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Builds an object with no row, on the given connection and optional transaction. Table is
    ''' assigned only after MyBase.New returns.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        'this section can be modified
        Table = "MarqueeSettings"
    End Sub


    ''' <summary>
    ''' Condition, Transaction and IsLockRequired pass to the base constructor unchanged. Because
    ''' Table is assigned after that call, anything the base constructor does runs before this class
    ''' has named its table.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        'this section can be modified
        Table = "MarqueeSettings"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the m_ fields without going through the setters. A
    ''' loaded row therefore adds nothing to DirtyFields or AssignmentParams, and IsAffected is not
    ''' checked. The reader must already be on a row and must expose all sixteen column names, since
    ''' GetOrdinal is called for each.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column leaves its field untouched rather than clearing it. On a reused object
            ' the previous value survives; on a new one the field stays 0, False or Nothing.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                ' CInt converts whatever numeric type the provider returns; a value outside the
                ' Int32 range raises OverflowException.
                m_Id = CInt(Reader.GetValue(Reader.GetOrdinal("Id")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MId")) Then
                m_MId = CInt(Reader.GetValue(Reader.GetOrdinal("MId")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MarqueeName")) Then
                m_MarqueeName = CStr(Reader.GetValue(Reader.GetOrdinal("MarqueeName")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OptionDescription")) Then
                m_OptionDescription = CStr(Reader.GetValue(Reader.GetOrdinal("OptionDescription")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then
                ' CBool maps a numeric column to True for any nonzero value, so 1 and 2 both give
                ' True and 0 gives False.
                m_Status = CBool(Reader.GetValue(Reader.GetOrdinal("Status")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ColorofText")) Then
                m_ColorofText = CStr(Reader.GetValue(Reader.GetOrdinal("ColorofText")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("OptionValue")) Then
                m_OptionValue = CStr(Reader.GetValue(Reader.GetOrdinal("OptionValue")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ScheduleOption")) Then
                ' CByte raises OverflowException for a stored value outside 0 to 255, such as 300.
                ' Columns read before it then hold the new row while later ones keep their old
                ' values.
                m_ScheduleOption = CByte(Reader.GetValue(Reader.GetOrdinal("ScheduleOption")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ScheduleValue")) Then
                m_ScheduleValue = CByte(Reader.GetValue(Reader.GetOrdinal("ScheduleValue")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Effect")) Then
                m_Effect = CByte(Reader.GetValue(Reader.GetOrdinal("Effect")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SPName")) Then
                m_SPName = CStr(Reader.GetValue(Reader.GetOrdinal("SPName")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SPParameter")) Then
                m_SPParameter = CStr(Reader.GetValue(Reader.GetOrdinal("SPParameter")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SPParamValue")) Then
                m_SPParamValue = CStr(Reader.GetValue(Reader.GetOrdinal("SPParamValue")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SizeOfText")) Then
                m_SizeOfText = CByte(Reader.GetValue(Reader.GetOrdinal("SizeOfText")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("StyleOfText")) Then
                m_StyleOfText = CByte(Reader.GetValue(Reader.GetOrdinal("StyleOfText")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Mode")) Then
                m_Mode = CByte(Reader.GetValue(Reader.GetOrdinal("Mode")))
            End If

            'this section can be modified

        Catch ex As Exception
            ' Any failure, whether a missing column, a cast or an overflow, goes on to the caller.
            ' Fields assigned before the failure keep their new values.
            Throw ex
            'this section can be modified

        End Try


    End Sub

    ''' <summary>
    ''' Backing fields start at 0, False or Nothing. Each holds the last value either set through
    ''' its property or read from a row.
    ''' </summary>
    Private m_Id As Int32
    Private m_MId As Int32
    Private m_MarqueeName As String
    Private m_OptionDescription As String
    Private m_Status As Boolean
    Private m_ColorofText As String
    Private m_OptionValue As String
    Private m_ScheduleOption As Byte
    Private m_ScheduleValue As Byte
    Private m_Effect As Byte
    Private m_SPName As String
    Private m_SPParameter As String
    Private m_SPParamValue As String
    Private m_SizeOfText As Byte
    Private m_StyleOfText As Byte
    Private m_Mode As Byte
End Class
