' Maps one row of the TenderHeader table onto typed properties in a MustInherit base class, using
' state inherited from GenericWrapper. SetFieldValuesToFieldMembers copies reader columns into the
' private fields, and the getters return those fields. Each setter writes its field, records the
' column name in DirtyFields and stores the value in AssignmentParams under "@param_" plus the
' property name. SetProperties fills the same two collections from a Hashtable without touching
' the fields, and GetProperties reads values back by reflection. Every accessor throws
' NoCurrentTenderheaderException while IsAffected is True.
Imports System
Imports System.Collections
Imports System.Reflection
Imports System.Data


''' <version>1.5</version>
''' <date>26-12-2010</date>
''' <requires>
''' <item>Database Connection</item>
''' </requires>


<Serializable()>
Public MustInherit Class GenericTenderHeader
    Inherits GenericWrapper

#Region " Constructors "

    ''' <summary>
    ''' Initialises a new empty instance of <see cref="GenericTenderHeader" />
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The base constructor runs first. Table is assigned only after MyBase.New returns, so it
        ' names "TenderHeader" for later calls on this instance but not for work done inside the
        ' base constructor.
        MyBase.New(Connection, Transaction)

        Table = "TenderHeader"
    End Sub

    ''' <summary>
    ''' Passes the condition, connection, transaction and lock flag to the base unchanged; the lock
    ''' flag defaults to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        Table = "TenderHeader"
    End Sub


#End Region

#Region " FieldMembers "

    ''' <summary>
    ''' These backing fields stay at their type default until a reader or setter fills them: Nothing
    ''' for String, 0 for Integer, DateTime.MinValue for DateTime and False for Boolean.
    ''' </summary>
    Private m_TenderNo As String
    Private m_DocumentNo As Integer
    Private m_FromDate As DateTime
    Private m_ToDate As DateTime
    Private m_CustomerCategory As Integer
    Private m_Remarks As String
    Private m_SupplierCode As String
    Private m_CreatedBy As String
    Private m_CreatedOn As DateTime
    Private m_LastModifiedBy As String
    Private m_LastModifiedOn As DateTime
    Private m_ReferenceNo As String
    Private m_TenderDate As DateTime
    Private m_Isactive As Boolean

#End Region

#Region " Properties "
    Public Property TenderNo As String
        Get
            If Not Me.IsAffected Then
                Return m_TenderNo
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                ' The check runs before anything is written, so a rejected assignment leaves the
                ' field, DirtyFields and AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("@param_TenderNo") Then
                    Throw New ExpressionFoundException("TenderNo")
                Else
                    m_TenderNo = Value
                    ' The name stored here must match both the column name read in
                    ' SetFieldValuesToFieldMembers and the suffix of the parameter key on the next
                    ' line.
                    DirtyFields("TenderNo") = "TenderNo"
                    ' This is the same key that ExpressionParams was checked for above, so an
                    ' expression and a plain assignment can never both be recorded through this
                    ' setter.
                    AssignmentParams.Item("@param_TenderNo") = Value
                End If
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Set
    End Property


    Public Property DocumentNo As Integer
        Get
            If Not Me.IsAffected Then
                Return m_DocumentNo
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DocumentNo") Then
                    Throw New ExpressionFoundException("DocumentNo")
                Else
                    m_DocumentNo = Value
                    DirtyFields("DocumentNo") = "DocumentNo"
                    AssignmentParams.Item("@param_DocumentNo") = Value
                End If
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' The FromDate and ToDate setters do not compare the two values, so a ToDate earlier than
    ''' FromDate is accepted.
    ''' </summary>
    Public Property FromDate As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_FromDate
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_FromDate") Then
                    Throw New ExpressionFoundException("FromDate")
                Else
                    m_FromDate = Value
                    DirtyFields("FromDate") = "FromDate"
                    AssignmentParams.Item("@param_FromDate") = Value
                End If
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Set
    End Property


    Public Property ToDate As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ToDate
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ToDate") Then
                    Throw New ExpressionFoundException("ToDate")
                Else
                    m_ToDate = Value
                    DirtyFields("ToDate") = "ToDate"
                    AssignmentParams.Item("@param_ToDate") = Value
                End If
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Set
    End Property


    Public Property CustomerCategory As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CustomerCategory
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CustomerCategory") Then
                    Throw New ExpressionFoundException("CustomerCategory")
                Else
                    m_CustomerCategory = Value
                    DirtyFields("CustomerCategory") = "CustomerCategory"
                    AssignmentParams.Item("@param_CustomerCategory") = Value
                End If
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Nothing is accepted and stored as given in AssignmentParams; the setter applies no trimming
    ''' or length check.
    ''' </summary>
    Public Property Remarks As String
        Get
            If Not Me.IsAffected Then
                Return m_Remarks
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams.Item("@param_Remarks") = Value
                End If
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Set
    End Property


    Public Property SupplierCode As String
        Get
            If Not Me.IsAffected Then
                Return m_SupplierCode
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = Value
                    DirtyFields("SupplierCode") = "SupplierCode"
                    AssignmentParams.Item("@param_SupplierCode") = Value
                End If
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Set
    End Property


    Public Property CreatedBy As String
        Get
            If Not Me.IsAffected Then
                Return m_CreatedBy
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedBy") Then
                    Throw New ExpressionFoundException("CreatedBy")
                Else
                    m_CreatedBy = Value
                    DirtyFields("CreatedBy") = "CreatedBy"
                    AssignmentParams.Item("@param_CreatedBy") = Value
                End If
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' No code in this class assigns CreatedOn or LastModifiedOn automatically; only a caller's
    ''' assignment or a loaded row sets them.
    ''' </summary>
    Public Property CreatedOn As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_CreatedOn
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedOn") Then
                    Throw New ExpressionFoundException("CreatedOn")
                Else
                    m_CreatedOn = Value
                    DirtyFields("CreatedOn") = "CreatedOn"
                    AssignmentParams.Item("@param_CreatedOn") = Value
                End If
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Set
    End Property


    Public Property LastModifiedBy As String
        Get
            If Not Me.IsAffected Then
                Return m_LastModifiedBy
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastModifiedBy") Then
                    Throw New ExpressionFoundException("LastModifiedBy")
                Else
                    m_LastModifiedBy = Value
                    DirtyFields("LastModifiedBy") = "LastModifiedBy"
                    AssignmentParams.Item("@param_LastModifiedBy") = Value
                End If
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Set
    End Property


    Public Property LastModifiedOn As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_LastModifiedOn
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastModifiedOn") Then
                    Throw New ExpressionFoundException("LastModifiedOn")
                Else
                    m_LastModifiedOn = Value
                    DirtyFields("LastModifiedOn") = "LastModifiedOn"
                    AssignmentParams.Item("@param_LastModifiedOn") = Value
                End If
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Set
    End Property


    Public Property ReferenceNo As String
        Get
            If Not Me.IsAffected Then
                Return m_ReferenceNo
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReferenceNo") Then
                    Throw New ExpressionFoundException("ReferenceNo")
                Else
                    m_ReferenceNo = Value
                    DirtyFields("ReferenceNo") = "ReferenceNo"
                    AssignmentParams.Item("@param_ReferenceNo") = Value
                End If
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Set
    End Property


    Public Property TenderDate As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_TenderDate
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TenderDate") Then
                    Throw New ExpressionFoundException("TenderDate")
                Else
                    m_TenderDate = Value
                    DirtyFields("TenderDate") = "TenderDate"
                    AssignmentParams.Item("@param_TenderDate") = Value
                End If
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Isactive uses the same pattern; when loaded from a row its value is converted with CBool.
    ''' </summary>
    Public Property Isactive As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_Isactive
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Isactive") Then
                    Throw New ExpressionFoundException("Isactive")
                Else
                    m_Isactive = Value
                    DirtyFields("Isactive") = "Isactive"
                    AssignmentParams.Item("@param_Isactive") = Value
                End If
            Else
                Throw (New NoCurrentTenderheaderException)
            End If
        End Set
    End Property


#End Region

#Region " Methods "

    ''' <summary>
    ''' The fields are filled directly rather than through the setters, so loading skips the
    ''' IsAffected and ExpressionParams checks and leaves DirtyFields and AssignmentParams
    ''' untouched. The caller must already have positioned Reader on a row, because nothing here
    ''' calls Read. A DBNull column keeps the field's earlier value. If a column is missing,
    ''' GetOrdinal throws IndexOutOfRangeException, and the fields already copied stay updated.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            'If the Index is set as the FieldMember name then we should throw an IndexOutOfRange Exception accordingly!


            If Not Reader.IsDBNull(Reader.GetOrdinal("TenderNo")) Then
                m_TenderNo = CStr(Reader.GetValue(Reader.GetOrdinal("TenderNo")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DocumentNo")) Then
                ' CInt rounds halves to the nearest even number, so a stored 6.5 becomes 6 and 7.5
                ' becomes 8.
                m_DocumentNo = CInt(Reader.GetValue(Reader.GetOrdinal("DocumentNo")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FromDate")) Then
                ' A DateTime column value passes through CDate unchanged, while a string column
                ' value is parsed using the current culture.
                m_FromDate = CDate(Reader.GetValue(Reader.GetOrdinal("FromDate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ToDate")) Then
                m_ToDate = CDate(Reader.GetValue(Reader.GetOrdinal("ToDate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCategory")) Then
                m_CustomerCategory = CInt(Reader.GetValue(Reader.GetOrdinal("CustomerCategory")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedBy")) Then
                m_CreatedBy = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedBy")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedOn")) Then
                m_CreatedOn = CDate(Reader.GetValue(Reader.GetOrdinal("CreatedOn")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedBy")) Then
                m_LastModifiedBy = CStr(Reader.GetValue(Reader.GetOrdinal("LastModifiedBy")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedOn")) Then
                m_LastModifiedOn = CDate(Reader.GetValue(Reader.GetOrdinal("LastModifiedOn")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNo")) Then
                m_ReferenceNo = CStr(Reader.GetValue(Reader.GetOrdinal("ReferenceNo")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TenderDate")) Then
                m_TenderDate = CDate(Reader.GetValue(Reader.GetOrdinal("TenderDate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Isactive")) Then
                ' CBool maps any nonzero number to True, so 1 gives True and 0 gives False.
                m_Isactive = CBool(Reader.GetValue(Reader.GetOrdinal("Isactive")))
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Each key is a property name that may contain spaces. Only DirtyFields and AssignmentParams
    ''' are written. The m_ fields, IsAffected and ExpressionParams are neither changed nor checked,
    ''' and keys are not matched against real properties. As a result, the getters keep returning
    ''' their earlier values.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Dim key As String

        Try
            For Each key In PropertyTable.Keys
                ' DirtyFields and the parameter name both drop the key's spaces. For example,
                ' "Supplier Code" gives DirtyFields("SupplierCode") and "@param_SupplierCode".
                DirtyFields.Item(Replace(key.ToString, " ", "")) = "" & Replace(key.ToString, " ", "") & ""
                ' The value is stored without type conversion, so a string "5" given for "Document
                ' No" stays a string in AssignmentParams.
                AssignmentParams.Item("@param_" & Replace(key.ToString, " ", "")) = PropertyTable.Item(key)
            Next key

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' The caller supplies the keys, and their values are replaced in place with the current
    ''' property values. A key with no matching public property raises PropertyNotFoundException,
    ''' and values already written for other keys stay written. Hashtable enumeration order is
    ''' unspecified, so which values those are is not fixed.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim TypeInfo As Type
        Dim key As String
        Dim Info As PropertyInfo
        Dim _HashTable As New Hashtable

        Try
            ' GetType returns the runtime type, so properties declared in derived classes are
            ' found as well.
            TypeInfo = Me.GetType()

            ' The keys are copied first because assigning into PropertyTable while enumerating its
            ' own Keys would make the Hashtable enumerator throw InvalidOperationException.
            For Each key In PropertyTable.Keys
                _HashTable.Add(key, PropertyTable.Item(key))
            Next key

            For Each key In _HashTable.Keys
                ' The lookup is case-sensitive after spaces are removed. For example, "Tender No"
                ' finds TenderNo, but "tender no" becomes "tenderno" and raises
                ' PropertyNotFoundException.
                Info = TypeInfo.GetProperty(Replace(key, " ", ""))

                If Not Info Is Nothing Then
                    ' GetValue runs the getter, so a NoCurrentTenderheaderException thrown there
                    ' reaches the caller wrapped in TargetInvocationException.
                    PropertyTable.Item(key) = Info.GetValue(Me, Nothing)
                Else
                    Throw (New PropertyNotFoundException("Property Not Found : " & Replace(key, " ", "") & " in type TenderHeader", Replace(key, " ", ""), "TenderHeader"))
                End If
            Next key

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


#End Region


End Class
