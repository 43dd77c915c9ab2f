Imports Fennoren

''' <summary>
''' Base for records of the BatchReleasedInformation table. While IsAffected is True, every getter
''' and setter throws NoCurrentBatchReleasedInformationException. This class defines no
''' SetProperties or GetProperties, so here values change only through the setters.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericBatchReleasedInformation
    Inherits GenericWrapper

#Region "Fields"
    'generic Fields 
    Private m_ProductCode As Integer

    Private m_BatchCode As Integer

    Private m_ReleasedDate As Date

    Private m_ReleasedUser As String

    Private m_Status As String

    Private m_ModuleStatus As String

#End Region

#Region "Properties"
    ''' <summary>
    ''' Each getter only reads its backing field, so it returns whatever the last setter or
    ''' SetFieldValuesToFieldMembers stored there. The IsAffected test comes first, so a getter
    ''' throws before the field is read.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then

                Return m_ProductCode
            Else
                Throw New Fennoren.NoCurrentBatchReleasedInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            ' Each setter runs its steps in this order: the IsAffected test, then the expression
            ' check, then the writes. A setter that throws therefore leaves the field, DirtyFields
            ' and AssignmentParams exactly as they were.
            If Not IsAffected Then

                ' A column already bound through ExpressionParams is refused a plain value. The
                ' throw comes before AssignmentParams is touched, so the two dictionaries never
                ' both hold @param_ProductCode from this setter.
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                End If


                m_ProductCode = Value
                ' DirtyFields and AssignmentParams are written by key, so repeated sets do not
                ' pile up. Setting ProductCode to 5 and then 7 leaves one dirty entry and
                ' @param_ProductCode holding 7.
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams("@param_ProductCode") = Value
            Else
                Throw New Fennoren.NoCurrentBatchReleasedInformationException
            End If
        End Set
    End Property

    Public Property BatchCode() As Integer
        Get
            If Not IsAffected Then

                Return m_BatchCode
            Else
                Throw New Fennoren.NoCurrentBatchReleasedInformationException
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then

                ' This is the same guard as ProductCode. The name given to
                ' ExpressionFoundException matches the suffix of the parameter key it checks.
                If ExpressionParams.ContainsKey("@param_BatchCode") Then
                    Throw New ExpressionFoundException("BatchCode")
                End If


                m_BatchCode = Value
                DirtyFields("BatchCode") = "BatchCode"
                AssignmentParams("@param_BatchCode") = Value
            Else
                Throw New Fennoren.NoCurrentBatchReleasedInformationException
            End If
        End Set
    End Property

    Public Property ReleasedDate() As Date
        Get
            If Not IsAffected Then

                Return m_ReleasedDate
            Else
                Throw New Fennoren.NoCurrentBatchReleasedInformationException
            End If
        End Get

        Set(ByVal Value As Date)
            If Not IsAffected Then

                ' ReleasedDate is a Date value, so it can never be Nothing. An unset date is the
                ' default Date, and assigning it still marks the column dirty.
                If ExpressionParams.ContainsKey("@param_ReleasedDate") Then
                    Throw New ExpressionFoundException("ReleasedDate")
                End If


                m_ReleasedDate = Value
                DirtyFields("ReleasedDate") = "ReleasedDate"
                AssignmentParams("@param_ReleasedDate") = Value
            Else
                Throw New Fennoren.NoCurrentBatchReleasedInformationException
            End If
        End Set
    End Property

    Public Property ReleasedUser() As String
        Get
            If Not IsAffected Then

                Return m_ReleasedUser
            Else
                Throw New Fennoren.NoCurrentBatchReleasedInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then

                ' The string setters do not check their value. Nothing is stored in the field and
                ' recorded as the @param_ReleasedUser value just like any other string.
                If ExpressionParams.ContainsKey("@param_ReleasedUser") Then
                    Throw New ExpressionFoundException("ReleasedUser")
                End If


                m_ReleasedUser = Value
                DirtyFields("ReleasedUser") = "ReleasedUser"
                AssignmentParams("@param_ReleasedUser") = Value
            Else
                Throw New Fennoren.NoCurrentBatchReleasedInformationException
            End If
        End Set
    End Property

    Public Property Status() As String
        Get
            If Not IsAffected Then

                Return m_Status
            Else
                Throw New Fennoren.NoCurrentBatchReleasedInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then

                ' Status follows the same order as the other setters, so an expression-bound
                ' Status throws before m_Status changes.
                If ExpressionParams.ContainsKey("@param_Status") Then
                    Throw New ExpressionFoundException("Status")
                End If


                m_Status = Value
                DirtyFields("Status") = "Status"
                AssignmentParams("@param_Status") = Value
            Else
                Throw New Fennoren.NoCurrentBatchReleasedInformationException
            End If
        End Set
    End Property

    Public Property ModuleStatus() As String
        Get
            If Not IsAffected Then

                Return m_ModuleStatus
            Else
                Throw New Fennoren.NoCurrentBatchReleasedInformationException
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then

                ' ModuleStatus is the last of the six columns, and its setter matches the others
                ' exactly: the dirty key is the property name and the parameter key is "@param_"
                ' plus that name.
                If ExpressionParams.ContainsKey("@param_ModuleStatus") Then
                    Throw New ExpressionFoundException("ModuleStatus")
                End If


                m_ModuleStatus = Value
                DirtyFields("ModuleStatus") = "ModuleStatus"
                AssignmentParams("@param_ModuleStatus") = Value
            Else
                Throw New Fennoren.NoCurrentBatchReleasedInformationException
            End If
        End Set
    End Property

#End Region

#Region "Constructors"
    'constructors

    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New returns, so it is not yet set while the base
        ' constructor runs.
        Me.Table = "BatchReleasedInformation"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        ' Condition, Transaction and IsLockRequired are passed to the base constructor unchanged.
        ' As in the other constructor, Table is set only after that call returns.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "BatchReleasedInformation"
    End Sub

#End Region

#Region "Member Functions"
    'member functions
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Copies one reader row into the six fields. A DBNull column leaves its field unchanged:
        ' on a fresh object ProductCode and BatchCode stay 0, ReleasedDate keeps the default Date,
        ' and the strings stay Nothing. Loading is not recorded as an edit. GetOrdinal throws if
        ' any of the six columns is missing.
        Try

            ' ProductCode and BatchCode are held as Integer, so CType throws for a stored value
            ' outside its range, such as 2147483648.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)

            ' Each column is looked up by name twice, once for the null test and once for the
            ' read. A missing column throws at the first lookup.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), Integer)

            ' CType to Date throws for a stored value that is neither a date nor a string that
            ' converts to one.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReleasedDate")) Then m_ReleasedDate = CType(Reader.GetValue(Reader.GetOrdinal("ReleasedDate")), Date)

            ' ReleasedUser, Status and ModuleStatus are converted with CType to String. A
            ' non-string column value is converted rather than rejected.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReleasedUser")) Then m_ReleasedUser = CType(Reader.GetValue(Reader.GetOrdinal("ReleasedUser")), String)

            If Not Reader.IsDBNull(Reader.GetOrdinal("Status")) Then m_Status = CType(Reader.GetValue(Reader.GetOrdinal("Status")), String)

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleStatus")) Then m_ModuleStatus = CType(Reader.GetValue(Reader.GetOrdinal("ModuleStatus")), String)


        Catch ex As System.Exception
            ' Any exception reaches the caller after earlier columns have already been copied. If
            ' the ReleasedDate conversion throws, m_ProductCode and m_BatchCode hold the new row's
            ' values while the four later fields keep their previous ones.
            Throw ex
        End Try
    End Sub

#End Region

End Class
