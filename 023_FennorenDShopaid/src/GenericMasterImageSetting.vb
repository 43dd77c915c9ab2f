<Serializable()> _
Public MustInherit Class GenericMasterImageSetting

    Inherits GenericWrapper

#Region "Properties"

    ''' <summary>
    ''' Backing fields for the seven properties. They are written only by the setters and by
    ''' SetFieldValuesToFieldMembers, so they keep their type defaults until a row is loaded or a
    ''' value is assigned.
    ''' </summary>
    Dim m_MasterID As Integer
    Dim m_PositionX As Double
    Dim m_PositionY As Double
    Dim m_RotateAngle As Integer
    Dim m_Orientation As Integer
    Dim m_Font As String
    Dim m_Color As String

    Property MasterID() As Integer
        Get
            If Not IsAffected Then
                Return m_MasterID
            Else
                Throw New NoCurrentMasterImageSettingException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_MasterID") Then
                    Throw New ExpressionFoundException("MasterID")
                Else
                    m_MasterID = Value
                    ' DirtyFields maps the column name to itself, which marks this column as
                    ' changed.
                    DirtyFields("MasterID") = "MasterID"
                    ' The value is queued under "@param_MasterID", the parameter name used for
                    ' this column.
                    AssignmentParams("@param_MasterID") = Value
                End If
            Else
                Throw New NoCurrentMasterImageSettingException
            End If
        End Set
    End Property
    Property PositionX() As Double
        Get
            If Not IsAffected Then
                Return m_PositionX
            Else
                Throw New NoCurrentMasterImageSettingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_PositionX") Then
                    Throw New ExpressionFoundException("PositionX")
                Else
                    m_PositionX = Value
                    DirtyFields("PositionX") = "PositionX"
                    AssignmentParams("@param_PositionX") = Value
                End If
            Else
                Throw New NoCurrentMasterImageSettingException
            End If
        End Set
    End Property
    Property PositionY() As Double
        Get
            If Not IsAffected Then
                Return m_PositionY
            Else
                Throw New NoCurrentMasterImageSettingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_PositionY") Then
                    Throw New ExpressionFoundException("PositionY")
                Else
                    m_PositionY = Value
                    DirtyFields("PositionY") = "PositionY"
                    AssignmentParams("@param_PositionY") = Value
                End If
            Else
                Throw New NoCurrentMasterImageSettingException
            End If
        End Set
    End Property
    Property RotateAngle() As Integer
        Get
            If Not IsAffected Then
                Return m_RotateAngle
            Else
                Throw New NoCurrentMasterImageSettingException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_RotateAngle") Then
                    Throw New ExpressionFoundException("RotateAngle")
                Else
                    m_RotateAngle = Value
                    DirtyFields("RotateAngle") = "RotateAngle"
                    AssignmentParams("@param_RotateAngle") = Value
                End If
            Else
                Throw New NoCurrentMasterImageSettingException
            End If
        End Set
    End Property
    Property Orientation() As Integer
        Get
            If Not IsAffected Then
                Return m_Orientation
            Else
                Throw New NoCurrentMasterImageSettingException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_Orientation") Then
                    Throw New ExpressionFoundException("Orientation")
                Else
                    m_Orientation = Value
                    DirtyFields("Orientation") = "Orientation"
                    AssignmentParams("@param_Orientation") = Value
                End If
            Else
                Throw New NoCurrentMasterImageSettingException
            End If
        End Set
    End Property
    Property Font() As String
        Get
            If Not IsAffected Then
                Return m_Font
            Else
                Throw New NoCurrentMasterImageSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_Font") Then
                    Throw New ExpressionFoundException("Font")
                Else
                    m_Font = Value
                    DirtyFields("Font") = "Font"
                    AssignmentParams("@param_Font") = Value
                End If
            Else
                Throw New NoCurrentMasterImageSettingException
            End If
        End Set
    End Property
    Property Color() As String
        Get
            If Not IsAffected Then
                Return m_Color
            Else
                Throw New NoCurrentMasterImageSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not isAffected Then
                If ExpressionParams.ContainsKey("@param_Color") Then
                    Throw New ExpressionFoundException("Color")
                Else
                    m_Color = Value
                    DirtyFields("Color") = "Color"
                    AssignmentParams("@param_Color") = Value
                End If
            Else
                Throw New NoCurrentMasterImageSettingException
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The base constructor runs first, and only then is Table set to the table name that all
    ''' members of this class work against.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "MasterImageSettings"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired are handed to the base constructor unchanged; Table is set
    ''' after that call returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "MasterImageSettings"
    End Sub

    ''' <summary>
    ''' Copies one reader row into the backing fields without marking anything dirty. A DBNull
    ''' column leaves its field at its previous value, for example 0 for a fresh integer or Nothing
    ''' for a string. GetOrdinal throws if a column is missing from the result set. Each CType
    ''' converts the provider's value to the field's type.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterID")) Then
                m_MasterID = CType(Reader.GetValue(Reader.GetOrdinal("MasterID")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PositionX")) Then
                m_PositionX = CType(Reader.GetValue(Reader.GetOrdinal("PositionX")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PositionY")) Then
                m_PositionY = CType(Reader.GetValue(Reader.GetOrdinal("PositionY")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("RotateAngle")) Then
                m_RotateAngle = CType(Reader.GetValue(Reader.GetOrdinal("RotateAngle")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Orientation")) Then
                m_Orientation = CType(Reader.GetValue(Reader.GetOrdinal("Orientation")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Font")) Then
                m_Font = CType(Reader.GetValue(Reader.GetOrdinal("Font")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Color")) Then
                m_Color = CType(Reader.GetValue(Reader.GetOrdinal("Color")), String)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim Key As String
        Try
            For Each Key In PropertyTable.Keys
                ' Concatenating empty strings around the name leaves the stored value equal to the
                ' stripped name itself.
                DirtyFields(Replace(Key.ToString(), " ", "")) = "" & Replace(Key.ToString(), " ", "") & ""
                AssignmentParams("@param_" & Replace(Key.ToString(), " ", "")) = PropertyTable(Key)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills in the values of an existing table in place. Each key names a property, and any spaces
    ''' in the key are ignored when the property is looked up.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim Key As String
        Dim PropInfo As System.Reflection.PropertyInfo
        Dim ObjType As Type
        Dim TempTable As New Hashtable
        Try
            ObjType = Me.GetType()
            ' The keys are copied first because assigning into PropertyTable while enumerating its
            ' own Keys would invalidate the enumerator and throw.
            For Each Key In PropertyTable.Keys
                TempTable.Add(Key, PropertyTable(Key))
            Next
            For Each Key In TempTable.Keys
                PropInfo = ObjType.GetProperty(Replace(Key, " ", ""))
                If Not PropInfo Is Nothing Then
                    ' The value is read through the property getter, so it throws
                    ' NoCurrentMasterImageSettingException while IsAffected is True. Any entries
                    ' updated before that point keep their new values.
                    PropertyTable(Key) = PropInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the loop. Because Hashtable order is unspecified, which
                    ' entries were already filled in at that point can vary.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type MasterImageSetting", Replace(Key, " ", ""), "MasterImageSetting")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Removes every row of the table. The caller's command object is reused, and its Connection,
    ''' CommandText and Transaction are overwritten. The return value is the affected-row count
    ''' reported by ExecuteNonQuery.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            Dim SqlString As String
            SqlString = "DELETE FROM MasterImageSettings"
            With Cmd
                .Connection = Con
                .CommandText = SqlString
                ' When Trans is Nothing, the command's Transaction is cleared and the delete runs
                ' outside any transaction.
                .Transaction = Trans
                Return .ExecuteNonQuery
            End With
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Condition is appended verbatim after WHERE as raw SQL text. For example, "MasterID = 3"
    ''' produces "DELETE FROM MasterImageSettings WHERE MasterID = 3". Condition must therefore be a
    ''' complete, non-empty predicate, and the return value is the number of rows it matched.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As IDbCommand, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            Dim SqlString As String
            SqlString = "DELETE FROM MasterImageSettings WHERE " + Condition
            With Cmd
                .Connection = Con
                .CommandText = SqlString
                .Transaction = Trans
                Return .ExecuteNonQuery
            End With
        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
