' Holds one row of the billtracking table as typed members on top of GenericWrapper. Getters
' return the member unless IsAffected is True, in which case they throw
' NoCurrentBillTrackingException. Setters also refuse a field already present in ExpressionParams;
' otherwise they record the change in DirtyFields under the field name and in AssignmentParams
' under an "@param_" key. SetFieldValuesToFieldMembers loads the members directly from a data
' reader without touching those change collections.
Option Strict Off
Option Explicit On

Imports System.Data

<Serializable()> Public MustInherit Class Genericbilltracking
    Inherits GenericWrapper

#Region "Field Members"
    Private m_TransDate As Date
    Private m_TransNo As String
    Private m_Salesrep As Integer
    Private m_BillStatus As Integer
    ''' <summary>
    ''' Ispicklist is an Integer rather than a Boolean, so any integer value round-trips unchanged.
    ''' </summary>
    Private m_Ispicklist As Integer
    Private m_LocationId As Integer
    ''' <summary>
    ''' TransTime and TransDate are separate Date members, and neither is built from the other.
    ''' </summary>
    Private m_TransTime As Date
    Private m_BillDate As Date
#End Region

    ' Instantiates a transaction entity using a connection
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Table is assigned only after the base constructor returns, so code inside MyBase.New
        ' does not see "billtracking".
        MyBase.New(Connection, Transaction)
        Table = "billtracking"
    End Sub

    ' Instantiates a transaction entity using the Condition provided and a connection
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired go to GenericWrapper unchanged, and both
        ' constructors must name the same table.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "billtracking"
    End Sub

#Region "Field Members Accessors"
    ''Field Name:      TransDate
    ''Type:            DateTime
    Public Property TransDate() As Date
        Get
            ' While IsAffected is True, every getter throws NoCurrentBillTrackingException instead
            ' of returning the member.
            If Not (IsAffected) Then
                Return m_TransDate
            Else
                Throw New NoCurrentBillTrackingException()
            End If

        End Get
        Set(ByVal Value As Date)
            ' IsAffected is checked first, so an affected object reports
            ' NoCurrentBillTrackingException even when an expression is also registered.
            If Not (IsAffected) Then
                ' The key must be "@param_" plus the exact field name, matching the key that
                ' AssignmentParams receives below.
                If (ExpressionParams.ContainsKey("@param_TransDate")) Then
                    Throw New ExpressionFoundException("TransDate")
                Else

                    ' The member changes before the collections are written, so a failure in
                    ' either collection leaves the member already updated.
                    m_TransDate = Value
                    DirtyFields("TransDate") = "TransDate"
                    AssignmentParams("@param_TransDate") = Value

                End If
            Else
                Throw New NoCurrentBillTrackingException()
            End If
        End Set
    End Property

    ''Field Name:      TransNo
    ''Type:            String
    Public Property TransNo() As String
        Get
            If Not (IsAffected) Then
                Return m_TransNo
            Else
                Throw New NoCurrentBillTrackingException()
            End If

        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TransNo")) Then
                    Throw New ExpressionFoundException("TransNo")
                Else

                    m_TransNo = Value
                    DirtyFields("TransNo") = "TransNo"
                    AssignmentParams("@param_TransNo") = Value

                End If
            Else
                Throw New NoCurrentBillTrackingException()
            End If
        End Set
    End Property

    ''Field Name:      Salesrep
    ''Type:            Integer numeric
    Public Property Salesrep() As Integer
        Get
            ' Salesrep accepts any Integer, and no range check is made.
            If Not (IsAffected) Then
                Return m_Salesrep
            Else
                Throw New NoCurrentBillTrackingException()
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Salesrep")) Then
                    Throw New ExpressionFoundException("Salesrep")
                Else

                    m_Salesrep = Value
                    DirtyFields("Salesrep") = "Salesrep"
                    AssignmentParams("@param_Salesrep") = Value

                End If
            Else
                Throw New NoCurrentBillTrackingException()
            End If
        End Set
    End Property

    ''Field Name:      BillStatus
    ''Type:            Integer numeric
    Public Property BillStatus() As Integer
        Get
            ' BillStatus is a plain Integer with no restriction on which values are allowed.
            If Not (IsAffected) Then
                Return m_BillStatus
            Else
                Throw New NoCurrentBillTrackingException()
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_BillStatus")) Then
                    Throw New ExpressionFoundException("BillStatus")
                Else

                    m_BillStatus = Value
                    DirtyFields("BillStatus") = "BillStatus"
                    AssignmentParams("@param_BillStatus") = Value

                End If
            Else
                Throw New NoCurrentBillTrackingException()
            End If
        End Set
    End Property

    ''Field Name:      Ispicklist
    ''Type:            Integer numeric
    Public Property Ispicklist() As Integer
        Get
            ' Ispicklist keys its change record as "Ispicklist" and "@param_Ispicklist", with the
            ' same capitalisation as the property name.
            If Not (IsAffected) Then
                Return m_Ispicklist
            Else
                Throw New NoCurrentBillTrackingException()
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Ispicklist")) Then
                    Throw New ExpressionFoundException("Ispicklist")
                Else

                    m_Ispicklist = Value
                    DirtyFields("Ispicklist") = "Ispicklist"
                    AssignmentParams("@param_Ispicklist") = Value

                End If
            Else
                Throw New NoCurrentBillTrackingException()
            End If
        End Set
    End Property

    ''Field Name:      LocationId
    ''Type:            Integer numeric
    Public Property LocationId() As Integer
        Get
            ' LocationId accepts any Integer, with no lookup in this class.
            If Not (IsAffected) Then
                Return m_LocationId
            Else
                Throw New NoCurrentBillTrackingException()
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LocationId")) Then
                    Throw New ExpressionFoundException("LocationId")
                Else

                    m_LocationId = Value
                    DirtyFields("LocationId") = "LocationId"
                    AssignmentParams("@param_LocationId") = Value

                End If
            Else
                Throw New NoCurrentBillTrackingException()
            End If
        End Set
    End Property

    ''Field Name:      TransTime
    ''Type:            DateTime
    Public Property TransTime() As Date
        Get
            ' TransTime stores a full Date as given, and no date part is stripped.
            If Not (IsAffected) Then
                Return m_TransTime
            Else
                Throw New NoCurrentBillTrackingException()
            End If

        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TransTime")) Then
                    Throw New ExpressionFoundException("TransTime")
                Else

                    m_TransTime = Value
                    DirtyFields("TransTime") = "TransTime"
                    AssignmentParams("@param_TransTime") = Value

                End If
            Else
                Throw New NoCurrentBillTrackingException()
            End If
        End Set
    End Property

    ''Field Name:      BillDate
    ''Type:            DateTime
    Public Property BillDate() As Date
        Get
            ' This BillDate is separate from the one in GenericBillPayment; it belongs to a
            ' different table and throws NoCurrentBillTrackingException.
            If Not (IsAffected) Then
                Return m_BillDate
            Else
                Throw New NoCurrentBillTrackingException()
            End If

        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_BillDate")) Then
                    Throw New ExpressionFoundException("BillDate")
                Else

                    m_BillDate = Value
                    DirtyFields("BillDate") = "BillDate"
                    AssignmentParams("@param_BillDate") = Value

                End If
            Else
                Throw New NoCurrentBillTrackingException()
            End If
        End Set
    End Property

#End Region

    ' Sets the values retrieved from the database to their corresponding members
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are found by name through GetOrdinal, so the reader must include all eight of
        ' them. A missing column throws after the earlier members are already overwritten, and the
        ' exception reaches the caller.
        Try
            ' A NULL column is skipped, so the member keeps its prior or default value.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TransDate"))) Then
                m_TransDate = CType(Reader.GetValue(Reader.GetOrdinal("TransDate")), Date)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TransNo"))) Then
                m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Salesrep"))) Then
                ' A numeric column outside the Integer range raises an OverflowException during
                ' this conversion.
                m_Salesrep = CType(Reader.GetValue(Reader.GetOrdinal("Salesrep")), Integer)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("BillStatus"))) Then
                m_BillStatus = CType(Reader.GetValue(Reader.GetOrdinal("BillStatus")), Integer)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Ispicklist"))) Then
                ' If the column returns a Boolean, CType to Integer yields -1 for True and 0 for
                ' False.
                m_Ispicklist = CType(Reader.GetValue(Reader.GetOrdinal("Ispicklist")), Integer)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("LocationId"))) Then
                m_LocationId = CType(Reader.GetValue(Reader.GetOrdinal("LocationId")), Integer)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TransTime"))) Then
                m_TransTime = CType(Reader.GetValue(Reader.GetOrdinal("TransTime")), Date)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("BillDate"))) Then
                ' A text value here is parsed with the current culture's date rules.
                m_BillDate = CType(Reader.GetValue(Reader.GetOrdinal("BillDate")), Date)
            End If
        Catch ex As Exception : Throw ex : End Try
    End Sub

End Class
