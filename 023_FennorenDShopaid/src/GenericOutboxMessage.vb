' Maps one row of the OutboxMessage table onto a serialisable object derived from GenericWrapper,
' with one private field per column. SetFieldValuesToFieldMembers loads the non-null columns from
' an IDataReader into the fields. The property setters record each change in DirtyFields and in
' AssignmentParams under "@param_" plus the column name. Every accessor throws
' NoCurrentOutboxMessageException while the inherited IsAffected flag is True, and a setter
' refuses a column already bound in ExpressionParams. Being MustInherit, it is only constructed
' through a derived type, and both constructors set Table to "OutboxMessage".
Imports Fennoren
<Serializable()> _
   Public MustInherit Class GenericOutboxMessage
       Inherits GenericWrapper

#Region " Field Declarations"


       Private m_ID As Integer

       Private m_MobileNo As String

       Private m_Message As String

       Private m_Status As String

       ''' <summary>
       ''' Tries is a Byte, so it holds 0 to 255. Loading a larger number from the reader fails the
       ''' implicit conversion with an OverflowException, which the load routine's general handler
       ''' rethrows after closing the reader.
       ''' </summary>
       Private m_Tries As Byte

       Private m_RealStatus As String

       ''' <summary>
       ''' SentDate and SentTime are separate DateTime fields filled from separate columns, and
       ''' nothing here combines them. A NULL in either leaves that field at its prior value, which
       ''' is DateTime.MinValue on a new instance.
       ''' </summary>
       Private m_SentDate As DateTime

       Private m_SentTime As DateTime

       Private m_DateStamp As DateTime

#End Region

#Region " Properties "

       Public Property ID() As Integer
           Get
               If IsAffected = False Then
                   Return m_ID
               Else
                   Throw New NoCurrentOutboxMessageException
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   ' The expression check comes before the assignment, so a rejected ID leaves the
                   ' field, DirtyFields and AssignmentParams as they were.
                   If ExpressionParams.ContainsKey("@param_ID") Then
                       Throw New ExpressionFoundException("ID")
                   Else
                       m_ID = Value
                       DirtyFields("ID") = "ID"
                       ' For example, setting ID to 42 and then 43 leaves a single DirtyFields
                       ' entry "ID" and "@param_ID" = 43.
                       AssignmentParams("@param_ID") = Value
                   End If
               Else
                   Throw New NoCurrentOutboxMessageException
               End If
           End Set
       End Property


       ''' <summary>
       ''' MobileNo is stored exactly as given, Nothing included, because this setter checks no
       ''' format or length.
       ''' </summary>
       Public Property MobileNo() As String
           Get
               If IsAffected = False Then
                   Return m_MobileNo
               Else
                   Throw New NoCurrentOutboxMessageException
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_MobileNo") Then
                       Throw New ExpressionFoundException("MobileNo")
                   Else
                       m_MobileNo = Value
                       DirtyFields("MobileNo") = "MobileNo"
                       AssignmentParams("@param_MobileNo") = Value
                   End If
               Else
                   Throw New NoCurrentOutboxMessageException
               End If
           End Set
       End Property


       Public Property Message() As String
           Get
               If IsAffected = False Then
                   Return m_Message
               Else
                   Throw New NoCurrentOutboxMessageException
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Message") Then
                       Throw New ExpressionFoundException("Message")
                   Else
                       m_Message = Value
                       DirtyFields("Message") = "Message"
                       AssignmentParams("@param_Message") = Value
                   End If
               Else
                   Throw New NoCurrentOutboxMessageException
               End If
           End Set
       End Property


       ''' <summary>
       ''' Status and RealStatus are distinct columns with distinct dirty entries, so setting one
       ''' leaves the other unchanged.
       ''' </summary>
       Public Property Status() As String
           Get
               If IsAffected = False Then
                   Return m_Status
               Else
                   Throw New NoCurrentOutboxMessageException
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Status") Then
                       Throw New ExpressionFoundException("Status")
                   Else
                       m_Status = Value
                       DirtyFields("Status") = "Status"
                       AssignmentParams("@param_Status") = Value
                   End If
               Else
                   Throw New NoCurrentOutboxMessageException
               End If
           End Set
       End Property


       ''' <summary>
       ''' Because the setter takes a Byte, a caller converting from an Integer must stay within 0
       ''' to 255, or the conversion fails before the setter runs.
       ''' </summary>
       Public Property Tries() As Byte
           Get
               If IsAffected = False Then
                   Return m_Tries
               Else
                   Throw New NoCurrentOutboxMessageException
               End If
           End Get
           Set(ByVal Value As Byte)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_Tries") Then
                       Throw New ExpressionFoundException("Tries")
                   Else
                       m_Tries = Value
                       DirtyFields("Tries") = "Tries"
                       AssignmentParams("@param_Tries") = Value
                   End If
               Else
                   Throw New NoCurrentOutboxMessageException
               End If
           End Set
       End Property


       Public Property RealStatus() As String
           Get
               If IsAffected = False Then
                   Return m_RealStatus
               Else
                   Throw New NoCurrentOutboxMessageException
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_RealStatus") Then
                       Throw New ExpressionFoundException("RealStatus")
                   Else
                       m_RealStatus = Value
                       DirtyFields("RealStatus") = "RealStatus"
                       AssignmentParams("@param_RealStatus") = Value
                   End If
               Else
                   Throw New NoCurrentOutboxMessageException
               End If
           End Set
       End Property


       Public Property SentDate() As DateTime
           Get
               If IsAffected = False Then
                   Return m_SentDate
               Else
                   Throw New NoCurrentOutboxMessageException
               End If
           End Get
           Set(ByVal Value As DateTime)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_SentDate") Then
                       Throw New ExpressionFoundException("SentDate")
                   Else
                       m_SentDate = Value
                       DirtyFields("SentDate") = "SentDate"
                       AssignmentParams("@param_SentDate") = Value
                   End If
               Else
                   Throw New NoCurrentOutboxMessageException
               End If
           End Set
       End Property


       ''' <summary>
       ''' SentTime is typed DateTime even though only its time part may be meaningful. The whole
       ''' value is stored and queued as given.
       ''' </summary>
       Public Property SentTime() As DateTime
           Get
               If IsAffected = False Then
                   Return m_SentTime
               Else
                   Throw New NoCurrentOutboxMessageException
               End If
           End Get
           Set(ByVal Value As DateTime)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_SentTime") Then
                       Throw New ExpressionFoundException("SentTime")
                   Else
                       m_SentTime = Value
                       DirtyFields("SentTime") = "SentTime"
                       AssignmentParams("@param_SentTime") = Value
                   End If
               Else
                   Throw New NoCurrentOutboxMessageException
               End If
           End Set
       End Property


       ''' <summary>
       ''' DateStamp is set only here or by loading, since no other setter in this class fills it
       ''' in.
       ''' </summary>
       Public Property DateStamp() As DateTime
           Get
               If IsAffected = False Then
                   Return m_DateStamp
               Else
                   Throw New NoCurrentOutboxMessageException
               End If
           End Get
           Set(ByVal Value As DateTime)
               If Not IsAffected Then
                   If ExpressionParams.ContainsKey("@param_DateStamp") Then
                       Throw New ExpressionFoundException("DateStamp")
                   Else
                       m_DateStamp = Value
                       DirtyFields("DateStamp") = "DateStamp"
                       AssignmentParams("@param_DateStamp") = Value
                   End If
               Else
                   Throw New NoCurrentOutboxMessageException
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
           ' Table is set after the base constructor returns, because VB requires MyBase.New to be
           ' the first statement.
           MyBase.New(Connection, Transaction)
           Table = "OutboxMessage"
       End Sub

	''' <summary>
       ''' CTor
       ''' </summary>
       ''' <param name="Connection">A database connection</param>
       Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
           ' Condition, Transaction and IsLockRequired pass straight through to the base
           ' constructor.
           MyBase.New(Condition, Connection, Transaction, IsLockRequired)
           Table = "OutboxMessage"
       End Sub

#End Region

#Region "Methods"

       ''' <summary>
       ''' Copies the reader's current row into the backing fields by column name, bypassing the
       ''' setters, so nothing is marked dirty and IsAffected is not checked. Every listed column
       ''' must be in the result set, even if its value is NULL.
       ''' </summary>
       Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
           Try
               ' A NULL column is skipped, so the field keeps its existing value. Otherwise
               ' GetValue's Object is converted at run time to the field's type.
               If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                   m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("MobileNo")) Then
                   m_MobileNo = Reader.GetValue(Reader.GetOrdinal("MobileNo"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("Message")) Then
                   m_Message = Reader.GetValue(Reader.GetOrdinal("Message"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then
                   m_Status = Reader.GetValue(Reader.GetOrdinal("Status"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("Tries")) Then
                   ' Conversion to Byte succeeds only for values between 0 and 255. Anything
                   ' outside that range raises OverflowException inside this Try.
                   m_Tries = Reader.GetValue(Reader.GetOrdinal("Tries"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("RealStatus")) Then
                   m_RealStatus = Reader.GetValue(Reader.GetOrdinal("RealStatus"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("SentDate")) Then
                   m_SentDate = Reader.GetValue(Reader.GetOrdinal("SentDate"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("SentTime")) Then
                   m_SentTime = Reader.GetValue(Reader.GetOrdinal("SentTime"))
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("DateStamp")) Then
                   m_DateStamp = Reader.GetValue(Reader.GetOrdinal("DateStamp"))
               End If
           Catch ex As IndexOutOfRangeException
               ' A missing column name makes GetOrdinal throw IndexOutOfRangeException. The reader
               ' is closed, and an ApplicationException is raised whose text embeds that
               ' exception's message and the Table name.
               Reader.Close()
               Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
           Catch ex As Exception
               ' Other errors also close the reader before being rethrown, so callers cannot keep
               ' reading after a failed load.
               Reader.Close()
               Throw ex
           End Try
       End Sub
#End Region

   End Class
