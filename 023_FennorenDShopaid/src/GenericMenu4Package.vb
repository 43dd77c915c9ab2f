' Maps one row of the Menu4Package table onto three typed members using GenericWrapper's
' IsAffected flag, ExpressionParams, DirtyFields, AssignmentParams and Table.
' SetFieldValuesToFieldMembers fills the members from a data reader without touching the change
' tracking. Each property setter stores the value, marks the column dirty and records it under
' "@param_" plus the column name. Reads and writes throw NoCurrentMenu4PackageException while
' IsAffected is true.
Imports System.Data
''' <summary>
''' Only a derived class can create an instance, because the class is MustInherit and both
''' constructors are protected.
''' </summary>
<Serializable()> Public MustInherit Class GenericMenu4Package
    Inherits GenericWrapper
#Region "Data Members"
    Private m_ModuleId As Integer
    Private m_ModuleName As String
    Private m_PackageId As Integer
#End Region
#Region "Properties"
    Public Property ModuleId() As Integer
        Get
            If Not IsAffected Then
                Return m_ModuleId
            Else
                Throw New NoCurrentMenu4PackageException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A write to a column that already has an entry in ExpressionParams is rejected
                ' before the field or either dictionary changes.
                If ExpressionParams.ContainsKey("@param_ModuleId") Then
                    Throw New ExpressionFoundException("ModuleId")
                End If
                m_ModuleId = Value
                DirtyFields("ModuleId") = "ModuleId"
                AssignmentParams.Item("@param_ModuleId") = Value
            Else
                Throw New NoCurrentMenu4PackageException
            End If
        End Set
    End Property
    Public Property ModuleName() As String
        Get
            If Not IsAffected Then
                Return m_ModuleName
            Else
                Throw New NoCurrentMenu4PackageException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModuleName") Then
                    Throw New ExpressionFoundException("ModuleName")
                End If
                m_ModuleName = Value
                DirtyFields("ModuleName") = "ModuleName"
                AssignmentParams.Item("@param_ModuleName") = Value
            Else
                Throw New NoCurrentMenu4PackageException
            End If
        End Set
    End Property
    Public Property PackageId() As Integer
        Get
            If Not IsAffected Then
                Return m_PackageId
            Else
                Throw New NoCurrentMenu4PackageException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PackageId") Then
                    Throw New ExpressionFoundException("PackageId")
                End If
                m_PackageId = Value
                DirtyFields("PackageId") = "PackageId"
                AssignmentParams.Item("@param_PackageId") = Value
            Else
                Throw New NoCurrentMenu4PackageException
            End If
        End Set
    End Property
#End Region
#Region "Methods"


    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)


        MyBase.New(Connection, Transaction)
        ' Table is set to Menu4Package after the base constructor returns and is reused in the
        ' missing-column message.
        Table = "Menu4Package"
    End Sub
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "Menu4Package"
    End Sub

    ''' <summary>
    ''' Fields are set directly, so loading records nothing in DirtyFields or AssignmentParams; the
    ''' reader must already be on a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column leaves the member at its previous value, which is 0 or Nothing on a
            ' new instance.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then m_ModuleId = Reader.GetValue(Reader.GetOrdinal("ModuleId"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleName")) Then m_ModuleName = Reader.GetValue(Reader.GetOrdinal("ModuleName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PackageId")) Then m_PackageId = Reader.GetValue(Reader.GetOrdinal("PackageId"))
        Catch ex As System.IndexOutOfRangeException
            Reader.Close()
            Throw New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As System.Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

#End Region

End Class
