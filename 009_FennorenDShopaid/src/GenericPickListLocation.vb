''' <summary>
''' Base record for the PickListLocation table, using the same setter and loading rules as the
''' other records in this namespace. It has no SetProperties or GetProperties.
''' </summary>
<Serializable()> Public MustInherit Class GenericPickListLocation
    Inherits GenericWrapper

    ''' <summary>
    ''' Every field except m_Code is Integer. The setters and SetFieldValuesToFieldMembers both
    ''' write them, so each holds whichever came last.
    ''' </summary>
    Private m_MasterMode As Integer
    Private m_Code As String
    Private m_LocationId As Integer
    Private m_RackCode As Integer
    Private m_AutoOrder As Integer

    ''' <summary>
    ''' Each property here follows one shape: while IsAffected is True, both get and set throw
    ''' NoCurrentPickListLocationException.
    ''' </summary>
    Public Property MasterMode() As Integer
        Get
            If Not IsAffected Then
                Return m_MasterMode
            Else
                Throw New NoCurrentPickListLocationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentPickListLocationException
            Else
                ' A field with a registered expression cannot also take a literal value. The throw
                ' comes before the field, DirtyFields or AssignmentParams is written.
                If ExpressionParams.ContainsKey("@param_MasterMode") Then
                    Throw New ExpressionFoundException("MasterMode")
                End If
                m_MasterMode = Value
                ' Assigning twice writes the same "MasterMode" and "@param_MasterMode" keys again,
                ' so only the latest value remains pending.
                DirtyFields("MasterMode") = "MasterMode"
                AssignmentParams("@param_MasterMode") = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' After a NULL load on a new object, Code is Nothing while the Integer fields are 0.
    ''' </summary>
    Public Property Code() As String
        Get
            If Not IsAffected Then
                Return m_Code
            Else
                Throw New NoCurrentPickListLocationException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected Then
                Throw New NoCurrentPickListLocationException
            Else
                If ExpressionParams.ContainsKey("@param_Code") Then
                    Throw New ExpressionFoundException("Code")
                End If
                ' Code accepts Nothing without a check, and Nothing is then recorded in
                ' AssignmentParams as the pending value.
                m_Code = Value
                DirtyFields("Code") = "Code"
                AssignmentParams("@param_Code") = Value
            End If
        End Set
    End Property
    Public Property LocationId() As Integer
        Get
            If Not IsAffected Then
                Return m_LocationId
            Else
                Throw New NoCurrentPickListLocationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentPickListLocationException
            Else
                If ExpressionParams.ContainsKey("@param_LocationId") Then
                    Throw New ExpressionFoundException("LocationId")
                End If
                ' LocationId and RackCode are plain Integers with no range check, so 0 or a
                ' negative number is stored and recorded like any other value.
                m_LocationId = Value
                DirtyFields("LocationId") = "LocationId"
                AssignmentParams("@param_LocationId") = Value
            End If
        End Set
    End Property
    Public Property RackCode() As Integer
        Get
            If Not IsAffected Then
                Return m_RackCode
            Else
                Throw New NoCurrentPickListLocationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentPickListLocationException
            Else
                If ExpressionParams.ContainsKey("@param_RackCode") Then
                    Throw New ExpressionFoundException("RackCode")
                End If
                m_RackCode = Value
                DirtyFields("RackCode") = "RackCode"
                AssignmentParams("@param_RackCode") = Value
            End If
        End Set
    End Property
    Public Property AutoOrder() As Integer
        Get
            If Not IsAffected Then
                Return m_AutoOrder
            Else
                Throw New NoCurrentPickListLocationException
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then
                Throw New NoCurrentPickListLocationException
            Else
                If ExpressionParams.ContainsKey("@param_AutoOrder") Then
                    Throw New ExpressionFoundException("AutoOrder")
                End If
                m_AutoOrder = Value
                DirtyFields("AutoOrder") = "AutoOrder"
                AssignmentParams("@param_AutoOrder") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is assigned after MyBase.New, so the base constructor runs before Table holds this
    ''' name.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "PickListLocation"

    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go straight to GenericWrapper, and Table is set
    ''' only afterwards, as in the first constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "PickListLocation"
    End Sub

    ''' <summary>
    ''' Every column named below must exist in the reader, or GetOrdinal throws. NULL columns
    ''' are skipped, and a value that cannot convert to the field's type throws.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' IsAffected is not consulted, so a load replaces field values even on an object whose
        ' getters would throw.
        Try
            ' Writing the fields directly bypasses the setters, so a freshly loaded row has
            ' nothing in DirtyFields.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterMode")) Then
                ' The Object from GetValue is converted at run time, so a Long 7 becomes Integer
                ' 7, while a Long above Integer.MaxValue throws OverflowException.
                m_MasterMode = Reader.GetValue(Reader.GetOrdinal("MasterMode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Code")) Then
                ' A numeric Code column would arrive as its text form, for example 42 as "42".
                m_Code = Reader.GetValue(Reader.GetOrdinal("Code"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then
                m_LocationId = Reader.GetValue(Reader.GetOrdinal("LocationId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then
                m_RackCode = Reader.GetValue(Reader.GetOrdinal("RackCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoOrder")) Then
                ' A missing AutoOrder column throws only after the first four fields have been
                ' written, leaving the object partly loaded.
                m_AutoOrder = Reader.GetValue(Reader.GetOrdinal("AutoOrder"))
            End If

        Catch Ex As Exception
            ' Whatever was raised, whether from GetOrdinal or from a conversion, is thrown again
            ' to the caller under the same exception type.
            Throw Ex
        End Try

    End Sub

End Class
