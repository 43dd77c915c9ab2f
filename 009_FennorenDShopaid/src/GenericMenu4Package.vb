''' <summary>
''' Represents the record from the Menu4Package table.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMenu4Package
    Inherits GenericWrapper

    ''' <summary>
    ''' Integer fields start at 0 and the name starts at Nothing until a record is loaded or a
    ''' property is set.
    ''' </summary>
    Private m_ModuleId As Integer
    Private m_ModuleName As String
    Private m_PackageId As Integer

    Public Property [ModuleId]() As Integer
        Get
            If Not IsAffected Then
                Return m_ModuleId
            Else
                Throw New NoCurrentMenu4PackageException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModuleId") Then
                    Throw New ExpressionFoundException("ModuleId")
                End If

                m_ModuleId = Value
                DirtyFields("ModuleId") = "ModuleId"
                AssignmentParams("@param_ModuleId") = Value
            Else
                Throw New NoCurrentMenu4PackageException()
            End If
        End Set
    End Property

    Public Property [ModuleName]() As String
        Get
            If Not IsAffected Then
                Return m_ModuleName
            Else
                Throw New NoCurrentMenu4PackageException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModuleName") Then
                    Throw New ExpressionFoundException("ModuleName")
                End If

                m_ModuleName = Value
                DirtyFields("ModuleName") = "ModuleName"
                AssignmentParams("@param_ModuleName") = Value
            Else
                Throw New NoCurrentMenu4PackageException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same gate and bookkeeping as ModuleId for PackageId; the conflict check runs before any
    ''' state changes.
    ''' </summary>
    Public Property [PackageId]() As Integer
        Get
            If Not IsAffected Then
                Return m_PackageId
            Else
                Throw New NoCurrentMenu4PackageException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PackageId") Then
                    Throw New ExpressionFoundException("PackageId")
                End If

                m_PackageId = Value
                DirtyFields("PackageId") = "PackageId"
                AssignmentParams("@param_PackageId") = Value
            Else
                Throw New NoCurrentMenu4PackageException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Table is assigned after GenericWrapper's constructor returns, so the base constructor runs
    ''' before Table names "Menu4Package".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "Menu4Package"
    End Sub

    ' Constructor.
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The condition and lock flag are passed through unchanged, and Table is set only
        ' afterwards.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "Menu4Package"
    End Sub

    ' Set the record values to the internal member variables.
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' All three columns must exist in the reader. NULL values are skipped, and loading
            ' bypasses the setters, so nothing is marked dirty.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then
                m_ModuleId = CType(Reader.GetValue(Reader.GetOrdinal("ModuleId")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleName")) Then
                m_ModuleName = CType(Reader.GetValue(Reader.GetOrdinal("ModuleName")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PackageId")) Then
                m_PackageId = CType(Reader.GetValue(Reader.GetOrdinal("PackageId")), Integer)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
