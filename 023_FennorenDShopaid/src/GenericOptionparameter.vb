' Maps one row of the Optionparameter table onto a serialisable object built on GenericWrapper,
' with one private field per column. Reading comes in through SetFieldValuesToFieldMembers, which
' copies the non-null columns of an open IDataReader into the fields. Changes go out through the
' property setters, which record the column name in DirtyFields and the new value in
' AssignmentParams under "@param_" plus the column name. Every getter and setter first checks the
' inherited IsAffected flag and throws NoCurrentOptionParameterException when it is True. A setter
' also refuses a column already listed in ExpressionParams. The class is MustInherit, so only a
' derived type can be constructed, and both constructors set Table to "Optionparameter".
Imports Fennoren
<Serializable()> _
   Public MustInherit Class GenericOptionparameter
       Inherits GenericWrapper

#Region " Field Declarations"


       ''' <summary>
       ''' Each backing field matches one table column and is written only by
       ''' SetFieldValuesToFieldMembers or by its property setter. A column that is NULL in the row
       ''' leaves its field as it was, which on a new instance is the type default: integers are 0,
       ''' strings Nothing and flags False.
       ''' </summary>
       Private m_Optiongroupid As Integer

       Private m_Parameterid As Integer

       Private m_Parameterdescription As String

       Private m_Parameterkey As String

       Private m_Parentid As Integer

       Private m_Parametertype As Integer

       Private m_Parametertext As String

       Private m_Defaultvalue As String

       Private m_Parametervalue As String

       Private m_IsRoleSpecific As Boolean

       ''' <summary>
       ''' A DateTime is a value type and cannot hold Nothing, so on a fresh instance a NULL
       ''' Lastmodifieddate column reads back as DateTime.MinValue.
       ''' </summary>
       Private m_Lastmodifieddate As DateTime

       Private m_Lastmodifieduser As String

       Private m_OptionOverRule As Boolean

       Private m_ModuleId As Integer

       Private m_DefaultRoleSpecific As Boolean

       Private m_OptionChange As Boolean

       ''' <summary>
       ''' ClientSpecific is stored as an Integer, unlike the Boolean flags around it. The reader's
       ''' value is converted to Integer, and the setter accepts any Integer rather than just two
       ''' states.
       ''' </summary>
       Private m_ClientSpecific As Integer

#End Region

#Region " Properties "

       ''' <summary>
       ''' This is the template for every property below. The getter returns the backing field only
       ''' while IsAffected is False. The setter stores the value, marks the column dirty and queues
       ''' its parameter, in that order.
       ''' </summary>
       Public Property Optiongroupid() As Integer
           Get
               ' Reads are gated by the same flag as writes, so once IsAffected is True even a
               ' plain read throws NoCurrentOptionParameterException instead of returning the
               ' field.
               If IsAffected = False Then
                   Return m_Optiongroupid
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   ' A column already bound to an expression in ExpressionParams cannot also take
                   ' a literal value. The check runs before anything changes, so a rejected
                   ' assignment leaves the field, DirtyFields and AssignmentParams untouched.
                   If ExpressionParams.ContainsKey("@param_Optiongroupid") Then
                       Throw New ExpressionFoundException("Optiongroupid")
                   Else
                       m_Optiongroupid = Value
                       ' DirtyFields is keyed by column name and stores that same name as the
                       ' value, so setting a property twice keeps one entry, not two.
                       DirtyFields("Optiongroupid") = "Optiongroupid"
                       ' AssignmentParams keeps only the latest value per key. For example,
                       ' setting Optiongroupid to 5 and then 7 leaves "@param_Optiongroupid" = 7,
                       ' matching m_Optiongroupid.
                       AssignmentParams("@param_Optiongroupid") = Value
                   End If
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Set
       End Property


       Public Property Parameterid() As Integer
           Get
               If IsAffected = False Then
                   Return m_Parameterid
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Parameterid") Then
                       Throw New ExpressionFoundException("Parameterid")
                   Else
                       m_Parameterid = Value
                       DirtyFields("Parameterid") = "Parameterid"
                       AssignmentParams("@param_Parameterid") = Value
                   End If
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Set
       End Property


       ''' <summary>
       ''' The string is stored exactly as given, Nothing included; this setter does no trimming or
       ''' length check.
       ''' </summary>
       Public Property Parameterdescription() As String
           Get
               If IsAffected = False Then
                   Return m_Parameterdescription
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Parameterdescription") Then
                       Throw New ExpressionFoundException("Parameterdescription")
                   Else
                       m_Parameterdescription = Value
                       DirtyFields("Parameterdescription") = "Parameterdescription"
                       AssignmentParams("@param_Parameterdescription") = Value
                   End If
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Set
       End Property


       Public Property Parameterkey() As String
           Get
               If IsAffected = False Then
                   Return m_Parameterkey
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Parameterkey") Then
                       Throw New ExpressionFoundException("Parameterkey")
                   Else
                       m_Parameterkey = Value
                       DirtyFields("Parameterkey") = "Parameterkey"
                       AssignmentParams("@param_Parameterkey") = Value
                   End If
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Set
       End Property


       ''' <summary>
       ''' Parentid is a plain Integer with no range check; a fresh instance or a NULL column leaves
       ''' it at 0.
       ''' </summary>
       Public Property Parentid() As Integer
           Get
               If IsAffected = False Then
                   Return m_Parentid
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Parentid") Then
                       Throw New ExpressionFoundException("Parentid")
                   Else
                       m_Parentid = Value
                       DirtyFields("Parentid") = "Parentid"
                       AssignmentParams("@param_Parentid") = Value
                   End If
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Set
       End Property


       ''' <summary>
       ''' Any Integer is accepted here, because this setter enforces no set of allowed values.
       ''' </summary>
       Public Property Parametertype() As Integer
           Get
               If IsAffected = False Then
                   Return m_Parametertype
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Parametertype") Then
                       Throw New ExpressionFoundException("Parametertype")
                   Else
                       m_Parametertype = Value
                       DirtyFields("Parametertype") = "Parametertype"
                       AssignmentParams("@param_Parametertype") = Value
                   End If
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Set
       End Property


       Public Property Parametertext() As String
           Get
               If IsAffected = False Then
                   Return m_Parametertext
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Parametertext") Then
                       Throw New ExpressionFoundException("Parametertext")
                   Else
                       m_Parametertext = Value
                       DirtyFields("Parametertext") = "Parametertext"
                       AssignmentParams("@param_Parametertext") = Value
                   End If
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Set
       End Property


       ''' <summary>
       ''' Defaultvalue and Parametervalue are separate columns with separate dirty entries, so
       ''' setting one never changes the other.
       ''' </summary>
       Public Property Defaultvalue() As String
           Get
               If IsAffected = False Then
                   Return m_Defaultvalue
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Defaultvalue") Then
                       Throw New ExpressionFoundException("Defaultvalue")
                   Else
                       m_Defaultvalue = Value
                       DirtyFields("Defaultvalue") = "Defaultvalue"
                       AssignmentParams("@param_Defaultvalue") = Value
                   End If
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Set
       End Property


       Public Property Parametervalue() As String
           Get
               If IsAffected = False Then
                   Return m_Parametervalue
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Parametervalue") Then
                       Throw New ExpressionFoundException("Parametervalue")
                   Else
                       m_Parametervalue = Value
                       DirtyFields("Parametervalue") = "Parametervalue"
                       AssignmentParams("@param_Parametervalue") = Value
                   End If
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Set
       End Property


       Public Property IsRoleSpecific() As Boolean
           Get
               If IsAffected = False Then
                   Return m_IsRoleSpecific
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Get
           Set(ByVal Value As Boolean)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_IsRoleSpecific") Then
                       Throw New ExpressionFoundException("IsRoleSpecific")
                   Else
                       m_IsRoleSpecific = Value
                       DirtyFields("IsRoleSpecific") = "IsRoleSpecific"
                       AssignmentParams("@param_IsRoleSpecific") = Value
                   End If
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Set
       End Property


       ''' <summary>
       ''' No setter in this class updates Lastmodifieddate automatically. It changes only when
       ''' assigned here or loaded from the reader.
       ''' </summary>
       Public Property Lastmodifieddate() As DateTime
           Get
               If IsAffected = False Then
                   Return m_Lastmodifieddate
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Get
           Set(ByVal Value As DateTime)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Lastmodifieddate") Then
                       Throw New ExpressionFoundException("Lastmodifieddate")
                   Else
                       m_Lastmodifieddate = Value
                       DirtyFields("Lastmodifieddate") = "Lastmodifieddate"
                       AssignmentParams("@param_Lastmodifieddate") = Value
                   End If
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Set
       End Property


       ''' <summary>
       ''' Lastmodifieduser is a free string, stored without validation alongside Lastmodifieddate.
       ''' The two are set independently.
       ''' </summary>
       Public Property Lastmodifieduser() As String
           Get
               If IsAffected = False Then
                   Return m_Lastmodifieduser
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Lastmodifieduser") Then
                       Throw New ExpressionFoundException("Lastmodifieduser")
                   Else
                       m_Lastmodifieduser = Value
                       DirtyFields("Lastmodifieduser") = "Lastmodifieduser"
                       AssignmentParams("@param_Lastmodifieduser") = Value
                   End If
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Set
       End Property


       Public Property OptionOverRule() As Boolean
           Get
               If IsAffected = False Then
                   Return m_OptionOverRule
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Get
           Set(ByVal Value As Boolean)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_OptionOverRule") Then
                       Throw New ExpressionFoundException("OptionOverRule")
                   Else
                       m_OptionOverRule = Value
                       DirtyFields("OptionOverRule") = "OptionOverRule"
                       AssignmentParams("@param_OptionOverRule") = Value
                   End If
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Set
       End Property


       Public Property ModuleId() As Integer
           Get
               If IsAffected = False Then
                   Return m_ModuleId
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_ModuleId") Then
                       Throw New ExpressionFoundException("ModuleId")
                   Else
                       m_ModuleId = Value
                       DirtyFields("ModuleId") = "ModuleId"
                       AssignmentParams("@param_ModuleId") = Value
                   End If
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Set
       End Property


       ''' <summary>
       ''' DefaultRoleSpecific and IsRoleSpecific are independent Boolean columns, and neither
       ''' setter touches the other.
       ''' </summary>
       Public Property DefaultRoleSpecific() As Boolean
           Get
               If IsAffected = False Then
                   Return m_DefaultRoleSpecific
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Get
           Set(ByVal Value As Boolean)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_DefaultRoleSpecific") Then
                       Throw New ExpressionFoundException("DefaultRoleSpecific")
                   Else
                       m_DefaultRoleSpecific = Value
                       DirtyFields("DefaultRoleSpecific") = "DefaultRoleSpecific"
                       AssignmentParams("@param_DefaultRoleSpecific") = Value
                   End If
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Set
       End Property


       Public Property OptionChange() As Boolean
           Get
               If IsAffected = False Then
                   Return m_OptionChange
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Get
           Set(ByVal Value As Boolean)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_OptionChange") Then
                       Throw New ExpressionFoundException("OptionChange")
                   Else
                       m_OptionChange = Value
                       DirtyFields("OptionChange") = "OptionChange"
                       AssignmentParams("@param_OptionChange") = Value
                   End If
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Set
       End Property


       ''' <summary>
       ''' This is the only integer among the flag-like columns, so values other than 0 and 1 pass
       ''' through unchanged.
       ''' </summary>
       Public Property ClientSpecific() As Integer
           Get
               If IsAffected = False Then
                   Return m_ClientSpecific
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_ClientSpecific") Then
                       Throw New ExpressionFoundException("ClientSpecific")
                   Else
                       m_ClientSpecific = Value
                       DirtyFields("ClientSpecific") = "ClientSpecific"
                       AssignmentParams("@param_ClientSpecific") = Value
                   End If
               Else
                   Throw New NoCurrentOptionParameterException
               End If
           End Set
       End Property

#End Region

#Region "Constructors"
	
	''' <summary>
       ''' CTor
       ''' </summary>
       ''' <param name="Connection">A database connection</param>
       Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
           ' VB requires the base constructor call to come first, so Table is assigned only after
           ' MyBase.New has run with the connection and optional transaction.
           MyBase.New(Connection, Transaction)
           Table = "Optionparameter"
       End Sub

	''' <summary>
       ''' CTor
       ''' </summary>
       ''' <param name="Connection">A database connection</param>
       Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
           ' Condition, Transaction and IsLockRequired are handed unchanged to the base
           ' constructor. This class itself only sets Table afterwards.
           MyBase.New(Condition, Connection, Transaction, IsLockRequired)
           Table = "Optionparameter"
       End Sub

#End Region

#Region "Methods"

       ''' <summary>
       ''' Copies the reader's current row into the backing fields by column name, so the caller
       ''' must already have positioned the reader on a row. It bypasses the setters: loading does
       ''' not check IsAffected, mark anything dirty or fill AssignmentParams. Column order in the
       ''' query does not matter, but every listed column must be present in the result even when
       ''' its value is NULL.
       ''' </summary>
       Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
           Try
               ' Each column is looked up twice with GetOrdinal, once for the NULL test and once
               ' for the read, and a NULL leaves the field unchanged. GetValue returns Object, and
               ' VB converts it at run time to the field's type, throwing InvalidCastException if
               ' the column cannot convert.
               If Not Reader.IsDBNull(Reader.GetOrdinal("Optiongroupid")) Then
                   m_Optiongroupid = Reader.GetValue(Reader.GetOrdinal("Optiongroupid"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("Parameterid")) Then
                   m_Parameterid = Reader.GetValue(Reader.GetOrdinal("Parameterid"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("Parameterdescription")) Then
                   ' String fields take VB's runtime string conversion, so a numeric column is
                   ' turned into its text form rather than rejected.
                   m_Parameterdescription = Reader.GetValue(Reader.GetOrdinal("Parameterdescription"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("Parameterkey")) Then
                   m_Parameterkey = Reader.GetValue(Reader.GetOrdinal("Parameterkey"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("Parentid")) Then
                   m_Parentid = Reader.GetValue(Reader.GetOrdinal("Parentid"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("Parametertype")) Then
                   m_Parametertype = Reader.GetValue(Reader.GetOrdinal("Parametertype"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("Parametertext")) Then
                   m_Parametertext = Reader.GetValue(Reader.GetOrdinal("Parametertext"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("Defaultvalue")) Then
                   m_Defaultvalue = Reader.GetValue(Reader.GetOrdinal("Defaultvalue"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("Parametervalue")) Then
                   m_Parametervalue = Reader.GetValue(Reader.GetOrdinal("Parametervalue"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("IsRoleSpecific")) Then
                   ' A numeric value converts to Boolean by VB rules: 0 becomes False and any
                   ' other number becomes True.
                   m_IsRoleSpecific = Reader.GetValue(Reader.GetOrdinal("IsRoleSpecific"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifieddate")) Then
                   m_Lastmodifieddate = Reader.GetValue(Reader.GetOrdinal("Lastmodifieddate"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("Lastmodifieduser")) Then
                   m_Lastmodifieduser = Reader.GetValue(Reader.GetOrdinal("Lastmodifieduser"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("OptionOverRule")) Then
                   m_OptionOverRule = Reader.GetValue(Reader.GetOrdinal("OptionOverRule"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then
                   m_ModuleId = Reader.GetValue(Reader.GetOrdinal("ModuleId"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultRoleSpecific")) Then
                   m_DefaultRoleSpecific = Reader.GetValue(Reader.GetOrdinal("DefaultRoleSpecific"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("OptionChange")) Then
                   m_OptionChange = Reader.GetValue(Reader.GetOrdinal("OptionChange"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("ClientSpecific")) Then
                   ' This is the last column read. Adding a column means adding a field, a
                   ' property and a block here, using the same column name in all three places.
                   m_ClientSpecific = Reader.GetValue(Reader.GetOrdinal("ClientSpecific"))
               End If
           Catch ex As IndexOutOfRangeException
               ' GetOrdinal throws IndexOutOfRangeException when a column name is absent from the
               ' result. The reader is closed, and an ApplicationException is raised whose text
               ' embeds that exception's message and the Table name.
               Reader.Close()
               Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
           Catch ex As Exception
               ' Any other failure, such as a failed conversion, also closes the reader before the
               ' exception propagates. After this method throws, the reader can no longer be used.
               Reader.Close()
               Throw ex
           End Try
       End Sub
#End Region

   End Class
