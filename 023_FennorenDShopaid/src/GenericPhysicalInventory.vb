<Serializable()> Public MustInherit Class GenericPhysicalInventory
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Each backing field holds either the value read from the current row or the last value passed
    ''' to its setter. A column read as null leaves its field unchanged, so on a new object the
    ''' field stays 0, Nothing or DateTime.MinValue.
    ''' </summary>
    Private m_ReferenceNo As Integer
    ''' <summary>
    ''' This is a Byte, so only 0 to 255 fit; a stored number outside that range makes the load fail
    ''' with an overflow rather than wrap.
    ''' </summary>
    Private m_SearchID As Byte
    Private m_SearchName As String
    ''' <summary>
    ''' Date and time are kept in two separate DateTime fields, each loaded from its own column;
    ''' nothing in this class combines them.
    ''' </summary>
    Private m_PIDate As DateTime
    Private m_PITime As DateTime
    Private m_PIUser As String
    Private m_EnteredUser As String
    Private m_EntryStartDate As DateTime
    Private m_EntryStartTime As DateTime
    Private m_EntryEndDate As DateTime
    Private m_EntryEndTime As DateTime
    Private m_ConfirmedUser As String
    Private m_ConfirmedDate As DateTime
    Private m_ConfirmedTime As DateTime
    ''' <summary>
    ''' Also a Byte, with the same 0 to 255 limit as SearchID.
    ''' </summary>
    Private m_CountBy As Byte
    Private m_LocationID As Integer

    Public Shadows Property ReferenceNo() As Integer
        Get
            ' While IsAffected is True, reads are refused rather than given a default, so callers
            ' must check IsAffected or handle the exception before reading any field.
            If Not IsAffected Then
                Return m_ReferenceNo
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A column that already has an entry in ExpressionParams cannot also take a plain
                ' value. In that case the setter throws ExpressionFoundException naming the column
                ' and leaves the field, DirtyFields and AssignmentParams untouched.
                If ExpressionParams.ContainsKey("@param_ReferenceNo") Then
                    Throw New Fennoren.ExpressionFoundException("ReferenceNo")
                Else
                    m_ReferenceNo = Value
                    ' The key and the value are both the column name, so the entry marks the
                    ' column as changed whatever the new value is, even when it equals the old
                    ' one.
                    DirtyFields("ReferenceNo") = "ReferenceNo"
                    ' The parameter name is "@param_" followed by the exact column name. Renaming
                    ' a column means changing this key, the ExpressionParams check and the
                    ' DirtyFields entry together.
                    AssignmentParams("@param_ReferenceNo") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Follows the same pattern as ReferenceNo. A caller passing an Integer has it narrowed to Byte
    ''' at the call, so a value above 255 fails before the setter body runs.
    ''' </summary>
    Public Shadows Property SearchID() As Byte
        Get
            If Not IsAffected Then
                Return m_SearchID
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If

        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SearchID") Then
                    Throw New Fennoren.ExpressionFoundException("SearchID")
                Else
                    m_SearchID = Value
                    DirtyFields("SearchID") = "SearchID"
                    AssignmentParams("@param_SearchID") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If
        End Set

    End Property

    ''' <summary>
    ''' SearchName accepts Nothing as well as any string; no length or emptiness check is made here.
    ''' </summary>
    Public Shadows Property SearchName() As String
        Get
            If Not IsAffected Then
                Return m_SearchName
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If

        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SearchName") Then
                    Throw New Fennoren.ExpressionFoundException("SearchName")
                Else
                    m_SearchName = Value
                    DirtyFields("SearchName") = "SearchName"
                    AssignmentParams("@param_SearchName") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If
        End Set

    End Property

    Public Shadows Property PIDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_PIDate
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If

        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PIDate") Then
                    Throw New Fennoren.ExpressionFoundException("PIDate")
                Else
                    m_PIDate = Value
                    DirtyFields("PIDate") = "PIDate"
                    AssignmentParams("@param_PIDate") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If
        End Set

    End Property

    Public Shadows Property PITime() As DateTime
        Get
            If Not IsAffected Then
                Return m_PITime
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If

        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PITime") Then
                    Throw New Fennoren.ExpressionFoundException("PITime")
                Else
                    m_PITime = Value
                    DirtyFields("PITime") = "PITime"
                    AssignmentParams("@param_PITime") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If
        End Set

    End Property

    ''' <summary>
    ''' PIUser, EnteredUser and ConfirmedUser are plain strings with no validation, and each is
    ''' tracked separately in DirtyFields.
    ''' </summary>
    Public Shadows Property PIUser() As String
        Get
            If Not IsAffected Then
                Return m_PIUser
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If

        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PIUser") Then
                    Throw New Fennoren.ExpressionFoundException("PIUser")
                Else
                    m_PIUser = Value
                    DirtyFields("PIUser") = "PIUser"
                    AssignmentParams("@param_PIUser") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If
        End Set

    End Property


    Public Shadows Property EnteredUser() As String
        Get
            If Not IsAffected Then
                Return m_EnteredUser
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If

        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_EnteredUser") Then
                    Throw New Fennoren.ExpressionFoundException("EnteredUser")
                Else
                    m_EnteredUser = Value
                    DirtyFields("EnteredUser") = "EnteredUser"
                    AssignmentParams("@param_EnteredUser") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If
        End Set

    End Property

    ''' <summary>
    ''' EntryStartDate through EntryEndTime are four independent DateTime fields; the setters do not
    ''' check that the end comes after the start.
    ''' </summary>
    Public Shadows Property EntryStartDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_EntryStartDate
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If

        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_EntryStartDate") Then
                    Throw New Fennoren.ExpressionFoundException("EntryStartDate")
                Else
                    m_EntryStartDate = Value
                    DirtyFields("EntryStartDate") = "EntryStartDate"
                    AssignmentParams("@param_EntryStartDate") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If
        End Set

    End Property

    Public Shadows Property EntryStartTime() As DateTime
        Get
            If Not IsAffected Then
                Return m_EntryStartTime
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If

        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_EntryStartTime") Then
                    Throw New Fennoren.ExpressionFoundException("EntryStartTime")
                Else
                    m_EntryStartTime = Value
                    DirtyFields("EntryStartTime") = "EntryStartTime"
                    AssignmentParams("@param_EntryStartTime") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If
        End Set

    End Property

    Public Shadows Property EntryEndDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_EntryEndDate
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If

        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_EntryEndDate") Then
                    Throw New Fennoren.ExpressionFoundException("EntryEndDate")
                Else
                    m_EntryEndDate = Value
                    DirtyFields("EntryEndDate") = "EntryEndDate"
                    AssignmentParams("@param_EntryEndDate") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If
        End Set

    End Property

    Public Shadows Property EntryEndTime() As DateTime
        Get
            If Not IsAffected Then
                Return m_EntryEndTime
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If

        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_EntryEndTime") Then
                    Throw New Fennoren.ExpressionFoundException("EntryEndTime")
                Else
                    m_EntryEndTime = Value
                    DirtyFields("EntryEndTime") = "EntryEndTime"
                    AssignmentParams("@param_EntryEndTime") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If
        End Set

    End Property

    Public Shadows Property ConfirmedUser() As String
        Get
            If Not IsAffected Then
                Return m_ConfirmedUser
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If

        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConfirmedUser") Then
                    Throw New Fennoren.ExpressionFoundException("ConfirmedUser")
                Else
                    m_ConfirmedUser = Value
                    DirtyFields("ConfirmedUser") = "ConfirmedUser"
                    AssignmentParams("@param_ConfirmedUser") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If
        End Set

    End Property

    ''' <summary>
    ''' ConfirmedDate and ConfirmedTime are set independently of each other, and setting
    ''' ConfirmedUser touches neither of them.
    ''' </summary>
    Public Shadows Property ConfirmedDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ConfirmedDate
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If

        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConfirmedDate") Then
                    Throw New Fennoren.ExpressionFoundException("ConfirmedDate")
                Else
                    m_ConfirmedDate = Value
                    DirtyFields("ConfirmedDate") = "ConfirmedDate"
                    AssignmentParams("@param_ConfirmedDate") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If
        End Set

    End Property

    Public Shadows Property ConfirmedTime() As DateTime
        Get
            If Not IsAffected Then
                Return m_ConfirmedTime
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If

        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConfirmedTime") Then
                    Throw New Fennoren.ExpressionFoundException("ConfirmedTime")
                Else
                    m_ConfirmedTime = Value
                    DirtyFields("ConfirmedTime") = "ConfirmedTime"
                    AssignmentParams("@param_ConfirmedTime") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If
        End Set

    End Property

    Public Shadows Property CountBy() As Byte
        Get
            If Not IsAffected Then
                Return m_CountBy
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If

        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CountBy") Then
                    Throw New Fennoren.ExpressionFoundException("CountBy")
                Else
                    m_CountBy = Value
                    DirtyFields("CountBy") = "CountBy"
                    AssignmentParams("@param_CountBy") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If
        End Set

    End Property

    Public Shadows Property LocationID() As Integer
        Get
            If Not IsAffected Then
                Return m_LocationID
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LocationID") Then
                    Throw New Fennoren.ExpressionFoundException("LocationID")
                Else
                    m_LocationID = Value
                    DirtyFields("LocationID") = "LocationID"
                    AssignmentParams("@param_LocationID") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryException
            End If
        End Set

    End Property


    ''' <summary>
    ''' Builds an object with no row loaded. Transaction defaults to Nothing and is handed to the
    ''' base class unchanged.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New returns, so the base constructor runs before
        ' Table holds "PhysicalInventory". The error message in SetFieldValuesToFieldMembers reads
        ' this value.
        Me.Table = "PhysicalInventory"
    End Sub

    ''' <summary>
    ''' Passes Condition, Connection, Transaction and IsLockRequired straight to the base
    ''' constructor; beyond that, this class only fixes Table.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "PhysicalInventory"
    End Sub

    ''' <summary>
    ''' Copies each of the sixteen columns of the reader's current row into its backing field. It
    ''' assigns the fields directly rather than going through the setters. As a result, loading adds
    ''' nothing to DirtyFields or AssignmentParams and is not blocked by IsAffected or
    ''' ExpressionParams. The caller must already have positioned the reader on a row, and on
    ''' success the reader is left open for the caller.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try
            ' A null column is skipped, so the field keeps whatever it held before the call. A
            ' reused object therefore carries a value from an earlier row into one where that
            ' column is null.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNo")) Then
                ' GetValue returns an Object that is converted to Integer on assignment. A column
                ' type that cannot convert raises an exception, which the general Catch below
                ' handles.
                m_ReferenceNo = Reader.GetValue(Reader.GetOrdinal("ReferenceNo"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SearchID")) Then
                ' A stored number above 255 or below 0 cannot convert to Byte and surfaces as an
                ' overflow through the general Catch.
                m_SearchID = Reader.GetValue(Reader.GetOrdinal("SearchID"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SearchName")) Then
                m_SearchName = Reader.GetValue(Reader.GetOrdinal("SearchName"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PIDate")) Then
                m_PIDate = Reader.GetValue(Reader.GetOrdinal("PIDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PITime")) Then
                m_PITime = Reader.GetValue(Reader.GetOrdinal("PITime"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PIUser")) Then
                m_PIUser = Reader.GetValue(Reader.GetOrdinal("PIUser"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("EnteredUser")) Then
                m_EnteredUser = Reader.GetValue(Reader.GetOrdinal("EnteredUser"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("EntryStartDate")) Then
                m_EntryStartDate = Reader.GetValue(Reader.GetOrdinal("EntryStartDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("EntryStartTime")) Then
                m_EntryStartTime = Reader.GetValue(Reader.GetOrdinal("EntryStartTime"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("EntryEndDate")) Then
                m_EntryEndDate = Reader.GetValue(Reader.GetOrdinal("EntryEndDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("EntryEndTime")) Then
                m_EntryEndTime = Reader.GetValue(Reader.GetOrdinal("EntryEndTime"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ConfirmedUser")) Then
                m_ConfirmedUser = Reader.GetValue(Reader.GetOrdinal("ConfirmedUser"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ConfirmedDate")) Then
                m_ConfirmedDate = Reader.GetValue(Reader.GetOrdinal("ConfirmedDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ConfirmedTime")) Then
                m_ConfirmedTime = Reader.GetValue(Reader.GetOrdinal("ConfirmedTime"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CountBy")) Then
                m_CountBy = Reader.GetValue(Reader.GetOrdinal("CountBy"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationID")) Then
                m_LocationID = Reader.GetValue(Reader.GetOrdinal("LocationID"))
            End If


        Catch IEX As System.IndexOutOfRangeException
            ' The reader is closed before any exception leaves this method, so a caller that
            ' catches the exception cannot read from the reader again.
            Reader.Close()
            ' GetOrdinal raises IndexOutOfRangeException for a column name the reader does not
            ' have. That exception is rethrown as an ApplicationException whose text includes the
            ' original message and the Table name.
            Throw New ApplicationException("The Field " & IEX.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a failed conversion, also closes the reader and is thrown
            ' again.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
