' Holds one AIOCDInfo row as six typed members that a derived class can read and change. Data
' comes in through SetFieldValuesToFieldMembers, which copies non-NULL reader columns into the
' private fields. Data goes out through the property setters, which update the field and also
' record the column in DirtyFields and its value in AssignmentParams under an "@param_" name.
' Every getter and setter first consults IsAffected and throws NoCurrentAIOCDInfoException when it
' is True, and a setter refuses a column that already has an entry in ExpressionParams. The class
' is MustInherit, so only a subclass can be constructed.
Imports System
Imports System.Data
Imports Fennoren

'''<summary> The GenericAIOCDInfo class.</summary>
<Serializable()> Public MustInherit Class GenericAIOCDInfo
    Inherits Fennoren.GenericWrapper

#Region "Fields"

    ''' <summary>
    ''' Backing values for the six columns; a NULL column in the reader leaves the matching field at
    ''' its earlier value, which on a fresh instance is Nothing, 0 or DateTime.MinValue.
    ''' </summary>
    Private m_AIOCDCode As String
    Private m_DistributorName As String
    Private m_DivisionList As String
    Private m_CityCode As Integer
    Private m_StateCode As Integer
    Private m_LastModificationDate As DateTime
#End Region

#Region "Properties"

#Region "Value Fields"
    '''<summary> 
    '''This Property defines a Field named :  AIOCDCode in Table : AIOCDInfo
    '''</summary>
    Public Property AIOCDCode() As String
        Get
            ' Every getter in this class follows this pattern: the field is returned only while
            ' IsAffected is False, and NoCurrentAIOCDInfoException is thrown otherwise.
            If Not IsAffected Then Return m_AIOCDCode
            Throw New NoCurrentAIOCDInfoException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' The ExpressionParams check runs before anything is stored, so a rejected
                ' assignment leaves the field, DirtyFields and AssignmentParams unchanged; the
                ' other setters repeat these steps for their own column.
                If ExpressionParams.ContainsKey("@param_AIOCDCode") Then Throw New ExpressionFoundException("AIOCDCode")
                m_AIOCDCode = Value
                ' DirtyFields is keyed and valued by the column name and AssignmentParams keeps
                ' only the latest value, so setting AIOCDCode to "A" and then "B" leaves one
                ' DirtyFields entry and "@param_AIOCDCode" holding "B".
                DirtyFields("AIOCDCode") = "AIOCDCode"
                AssignmentParams.Item("@param_AIOCDCode") = Value
            Else
                Throw New NoCurrentAIOCDInfoException
            End If
        End Set
    End Property

    '''<summary> 
    '''This Property defines a Field named :  DistributorName in Table : AIOCDInfo
    '''</summary>
    Public Property DistributorName() As String
        Get
            If Not IsAffected Then Return m_DistributorName
            Throw New NoCurrentAIOCDInfoException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DistributorName") Then Throw New ExpressionFoundException("DistributorName")
                m_DistributorName = Value
                DirtyFields("DistributorName") = "DistributorName"
                AssignmentParams.Item("@param_DistributorName") = Value
            Else
                Throw New NoCurrentAIOCDInfoException
            End If
        End Set
    End Property

    '''<summary> 
    '''This Property defines a Field named :  DivisionList in Table : AIOCDInfo
    '''</summary>
    Public Property DivisionList() As String
        Get
            If Not IsAffected Then Return m_DivisionList
            Throw New NoCurrentAIOCDInfoException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionList") Then Throw New ExpressionFoundException("DivisionList")
                m_DivisionList = Value
                DirtyFields("DivisionList") = "DivisionList"
                AssignmentParams.Item("@param_DivisionList") = Value
            Else
                Throw New NoCurrentAIOCDInfoException
            End If
        End Set
    End Property

    '''<summary> 
    '''This Property defines a Field named :  CityCode in Table : AIOCDInfo
    '''</summary>
    Public Property CityCode() As Integer
        Get
            If Not IsAffected Then Return m_CityCode
            Throw New NoCurrentAIOCDInfoException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CityCode") Then Throw New ExpressionFoundException("CityCode")
                m_CityCode = Value
                DirtyFields("CityCode") = "CityCode"
                AssignmentParams.Item("@param_CityCode") = Value
            Else
                Throw New NoCurrentAIOCDInfoException
            End If
        End Set
    End Property

    '''<summary> 
    '''This Property defines a Field named :  StateCode in Table : AIOCDInfo
    '''</summary>
    Public Property StateCode() As Integer
        Get
            If Not IsAffected Then Return m_StateCode
            Throw New NoCurrentAIOCDInfoException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_StateCode") Then Throw New ExpressionFoundException("StateCode")
                m_StateCode = Value
                DirtyFields("StateCode") = "StateCode"
                AssignmentParams.Item("@param_StateCode") = Value
            Else
                Throw New NoCurrentAIOCDInfoException
            End If
        End Set
    End Property

    '''<summary> 
    '''This Property defines a Field named :  LastModificationDate in Table : AIOCDInfo
    '''</summary>
    Public Property LastModificationDate() As System.DateTime
        Get
            If Not IsAffected Then Return m_LastModificationDate
            Throw New NoCurrentAIOCDInfoException
        End Get
        Set(ByVal Value As System.DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastModificationDate") Then Throw New ExpressionFoundException("LastModificationDate")
                m_LastModificationDate = Value
                DirtyFields("LastModificationDate") = "LastModificationDate"
                AssignmentParams.Item("@param_LastModificationDate") = Value
            Else
                Throw New NoCurrentAIOCDInfoException
            End If
        End Set
    End Property
#End Region

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Table is set only after the base constructor has returned, so anything that constructor does
    ''' happens before Table holds "AIOCDInfo"; the overload below does the same.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "AIOCDInfo"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "AIOCDInfo"
    End Sub

#End Region

    ''' <summary>
    ''' Copies the current reader row into the backing fields without touching DirtyFields or
    ''' AssignmentParams, so loaded values are not marked as changed. Each column is found by name
    ''' with GetOrdinal and cast with CType to the field's type. On success the reader is left open
    ''' for the caller; on any failure it is closed before the exception leaves.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("AIOCDCode")) Then
                m_AIOCDCode = CType(Reader.GetValue(Reader.GetOrdinal("AIOCDCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DistributorName")) Then
                m_DistributorName = CType(Reader.GetValue(Reader.GetOrdinal("DistributorName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionList")) Then
                m_DivisionList = CType(Reader.GetValue(Reader.GetOrdinal("DivisionList")), String)
            End If
            ' CType to Integer converts the boxed column value, so a value outside the Integer
            ' range or a non-numeric value raises an exception that the second Catch handles.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CityCode")) Then
                m_CityCode = CType(Reader.GetValue(Reader.GetOrdinal("CityCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StateCode")) Then
                m_StateCode = CType(Reader.GetValue(Reader.GetOrdinal("StateCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModificationDate")) Then
                m_LastModificationDate = CType(Reader.GetValue(Reader.GetOrdinal("LastModificationDate")), Date)
            End If
        Catch Exp As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException when the reader has no column of that
            ' name; it becomes an ApplicationException whose text embeds the exception message and
            ' the Table name.
            Reader.Close()
            Throw New ApplicationException("The Field " + Exp.Message + " does not exist in table " + Table)
        Catch Exp As Exception
            ' Any other failure, such as a failed cast, also closes the reader before it is
            ' rethrown.
            Reader.Close()
            Throw Exp
        End Try

    End Sub

End Class
