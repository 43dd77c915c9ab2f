' Represents one SysOrg row as an abstract base. Eight private members mirror the table's columns,
' SetFieldValuesToFieldMembers fills them from an open IDataReader, and the public properties
' expose and change them. Each setter first passes the IsAffected and ExpressionParams checks,
' then updates the member and stages the value in the inherited DirtyFields and AssignmentParams
' collections under "@param_<property>"; this is how a change is handed to GenericWrapper. While
' IsAffected is True, reading or writing any property raises NoCurrentsysOrgException. Both
' constructors fix Table to "SysOrg".
Imports System.Data


''' <summary>
''' Abstract and constructible only through its Protected constructors, so any further behaviour
''' comes from subclasses.
''' </summary>
<Serializable()> Public MustInherit Class GenericSysOrg
        Inherits GenericWrapper

#Region "Field Members"
        ''' <summary>
        ''' OrgCode is the only Integer member. The four strings start as Nothing, and the two Byte
        ''' members start at 0.
        ''' </summary>
        Private m_OrgCode As Integer
        Private m_OrgAbbr As String
        Private m_OrgAddrs As String
        Private m_LicName As String
        Private m_LicAddrs As String
        Private m_LicNo As String
        ''' <summary>
        ''' Mode and MainCompany are Byte. A setter can only receive 0 to 255, while the reader
        ''' method converts the stored column value at run time.
        ''' </summary>
        Private m_Mode As Byte
        Private m_MainCompany As Byte
#End Region

#Region "Field Properties"
        Public Property OrgCode() As Integer
            Get
                ' Getter and setter share one guard. While IsAffected is True, neither one touches
                ' m_OrgCode.
                If (Not IsAffected) Then
                    OrgCode = m_OrgCode
                Else
                    Throw New NoCurrentsysOrgException()
                End If
            End Get
            Set(ByVal Value As Integer)
                If (Not IsAffected) Then
                    ' A field that already has an entry in ExpressionParams cannot also receive a
                    ' literal value. The exception carries the field name, so the caller can see
                    ' which one clashed.
                    If (ExpressionParams.ContainsKey("@param_OrgCode")) Then
                        Throw New ExpressionFoundException("OrgCode")
                    End If
                    m_OrgCode = Value
                    ' The field name goes into DirtyFields and the value into AssignmentParams.
                    ' Both keys come from the same name, so "OrgCode" pairs with "@param_OrgCode".
                    DirtyFields("OrgCode") = "OrgCode"
                    AssignmentParams.Item("@param_OrgCode") = Value
                Else
                    Throw New NoCurrentsysOrgException()
                End If
            End Set
        End Property
        Public Property OrgAbbr() As String
            Get
                If (Not IsAffected) Then
                    OrgAbbr = m_OrgAbbr
                Else
                    Throw New NoCurrentsysOrgException()
                End If
            End Get
            Set(ByVal Value As String)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_OrgAbbr")) Then
                        Throw New ExpressionFoundException("OrgAbbr")
                    End If
                    m_OrgAbbr = Value
                    DirtyFields("OrgAbbr") = "OrgAbbr"
                    ' Assigning a value equal to the current m_OrgAbbr still marks the field dirty
                    ' and restages it, because no comparison with the old value is made.
                    AssignmentParams.Item("@param_OrgAbbr") = Value
                Else
                    Throw New NoCurrentsysOrgException()
                End If
            End Set
        End Property
        Public Property OrgAddrs() As String
            Get
                If (Not IsAffected) Then
                    OrgAddrs = m_OrgAddrs
                Else
                    Throw New NoCurrentsysOrgException()
                End If
            End Get
            Set(ByVal Value As String)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_OrgAddrs")) Then
                        Throw New ExpressionFoundException("OrgAddrs")
                    End If
                    m_OrgAddrs = Value
                    DirtyFields("OrgAddrs") = "OrgAddrs"
                    AssignmentParams.Item("@param_OrgAddrs") = Value
                Else
                    Throw New NoCurrentsysOrgException()
                End If
            End Set
        End Property
        Public Property LicName() As String
            Get
                If (Not IsAffected) Then
                    LicName = m_LicName
                Else
                    Throw New NoCurrentsysOrgException()
                End If
            End Get
            Set(ByVal Value As String)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_LicName")) Then
                        Throw New ExpressionFoundException("LicName")
                    End If
                    m_LicName = Value
                    DirtyFields("LicName") = "LicName"
                    AssignmentParams.Item("@param_LicName") = Value
                Else
                    Throw New NoCurrentsysOrgException()
                End If
            End Set
        End Property
        Public Property LicAddrs() As String
            Get
                If (Not IsAffected) Then
                    LicAddrs = m_LicAddrs
                Else
                    Throw New NoCurrentsysOrgException()
                End If
            End Get
            Set(ByVal Value As String)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_LicAddrs")) Then
                        Throw New ExpressionFoundException("LicAddrs")
                    End If
                    m_LicAddrs = Value
                    DirtyFields("LicAddrs") = "LicAddrs"
                    ' An empty string and Nothing are both accepted and staged unchanged. No
                    ' length or content rule is applied at this level.
                    AssignmentParams.Item("@param_LicAddrs") = Value
                Else
                    Throw New NoCurrentsysOrgException()
                End If
            End Set
        End Property
        Public Property LicNo() As String
            Get
                If (Not IsAffected) Then
                    LicNo = m_LicNo
                Else
                    Throw New NoCurrentsysOrgException()
                End If
            End Get
            Set(ByVal Value As String)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_LicNo")) Then
                        Throw New ExpressionFoundException("LicNo")
                    End If
                    m_LicNo = Value
                    DirtyFields("LicNo") = "LicNo"
                    AssignmentParams.Item("@param_LicNo") = Value
                Else
                    Throw New NoCurrentsysOrgException()
                End If
            End Set
        End Property
        Public Property Mode() As Byte
            Get
                If (Not IsAffected) Then
                    Mode = m_Mode
                Else
                    Throw New NoCurrentsysOrgException()
                End If
            End Get
            Set(ByVal Value As Byte)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_Mode")) Then
                        Throw New ExpressionFoundException("Mode")
                    End If
                    m_Mode = Value
                    DirtyFields("Mode") = "Mode"
                    ' Example: Mode = 2 stores 2 in m_Mode, adds "Mode" to DirtyFields, and sets
                    ' AssignmentParams("@param_Mode") to the Byte 2.
                    AssignmentParams.Item("@param_Mode") = Value
                Else
                    Throw New NoCurrentsysOrgException()
                End If
            End Set
        End Property
        Public Property MainCompany() As Byte
            Get
                If (Not IsAffected) Then
                    MainCompany = m_MainCompany
                Else
                    Throw New NoCurrentsysOrgException()
                End If
            End Get
            Set(ByVal Value As Byte)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_MainCompany")) Then
                        Throw New ExpressionFoundException("MainCompany")
                    End If
                    m_MainCompany = Value
                    DirtyFields("MainCompany") = "MainCompany"
                    ' Same staging as the other setters. After this runs, MainCompany is among the
                    ' dirty fields regardless of whether its value changed.
                    AssignmentParams.Item("@param_MainCompany") = Value
                Else
                    Throw New NoCurrentsysOrgException()
                End If
            End Set
        End Property
#End Region

#Region "Contructors"

        Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ' Table is assigned once MyBase.New has returned. It names the table in the
            ' missing-column message below.
            Me.Table = "SysOrg"
        End Sub

        Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            ' Condition, Transaction and IsLockRequired are handed unchanged to GenericWrapper,
            ' which decides how they are used. This constructor only adds the table name.
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.Table = "SysOrg"
        End Sub

#End Region

#Region "Database Methods"
        ''' <summary>
        ''' Fills the database fields into the object if Database Reader is passed
        ''' </summary>
        ''' <param name="Reader">Database Reader for filling</param>
        ''' <remarks>This method fills the Database fields for SysOrg</remarks>
        Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                ' Each column is located by name twice, once for the NULL test and once for the
                ' read. A NULL leaves the member as it was, so a reused instance keeps the
                ' previous row's value for that column.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("OrgCode"))) Then m_OrgCode = Reader.GetValue(Reader.GetOrdinal("OrgCode"))
                If (Not Reader.IsDBNull(Reader.GetOrdinal("OrgAbbr"))) Then m_OrgAbbr = Reader.GetValue(Reader.GetOrdinal("OrgAbbr"))
                If (Not Reader.IsDBNull(Reader.GetOrdinal("OrgAddrs"))) Then m_OrgAddrs = Reader.GetValue(Reader.GetOrdinal("OrgAddrs"))
                If (Not Reader.IsDBNull(Reader.GetOrdinal("LicName"))) Then m_LicName = Reader.GetValue(Reader.GetOrdinal("LicName"))
                If (Not Reader.IsDBNull(Reader.GetOrdinal("LicAddrs"))) Then m_LicAddrs = Reader.GetValue(Reader.GetOrdinal("LicAddrs"))
                If (Not Reader.IsDBNull(Reader.GetOrdinal("LicNo"))) Then m_LicNo = Reader.GetValue(Reader.GetOrdinal("LicNo"))
                ' GetValue yields Object, which is converted implicitly to Byte. A stored value of
                ' 300, for instance, does not fit and raises OverflowException; the general catch
                ' handles it and closes the reader.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("Mode"))) Then m_Mode = Reader.GetValue(Reader.GetOrdinal("Mode"))
                If (Not Reader.IsDBNull(Reader.GetOrdinal("MainCompany"))) Then m_MainCompany = Reader.GetValue(Reader.GetOrdinal("MainCompany"))
            Catch ex As IndexOutOfRangeException
                ' Reached when GetOrdinal finds no column with the requested name. The message
                ' joins the exception text with Me.Table and ends with "does not exist in table
                ' SysOrg".
                Reader.Close()
                Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
            Catch ex As Exception
                ' Because of this close, a failed fill always ends the caller's reader. A
                ' successful fill leaves the reader open, on the same row, since Read is never
                ' called here.
                Reader.Close()
                Throw ex
            End Try
        End Sub
#End Region

    End Class
