' Wraps one row of the PriceLevelHeader table on top of GenericWrapper, which supplies the Table
' name, the IsAffected flag and the ExpressionParams, DirtyFields and AssignmentParams collections
' used here. Each property keeps its value in a private m_ field. A setter also records the column
' in DirtyFields and stores the value under "@param_<Column>" in AssignmentParams.
' SetFieldValuesToFieldMembers fills the m_ fields straight from a data reader and leaves those
' collections alone. SetProperties and GetProperties move values in bulk through a Hashtable keyed
' by column name, with spaces ignored, and every property access throws
' NoCurrentPriceLevelHeaderException while IsAffected is True.
Imports System.Collections
Imports System.Reflection
Imports System.Data
Imports Fennoren

''' <summary>
''' Being MustInherit, it is only created through a derived type; GetProperties looks properties up
''' on the runtime type, so properties that type adds can be read by name as well.
''' </summary>
<Serializable()> Public MustInherit Class GenericPriceLevelHeader
    Inherits GenericWrapper
    ' Constructor
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor returns, so anything that base
        ' constructor does runs before Table holds "PriceLevelHeader".
        Me.Table = "PriceLevelHeader"
    End Sub

    'OverLoaded Constructor
    'The Current Entity will have Values according to Condition after instantiation
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired are passed on unchanged; this constructor only
        ' adds the table name afterwards.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "PriceLevelHeader"
    End Sub

    ''' <summary>
    ''' Backing field read by the getter; it stays 0 until a setter or a non-NULL column fills it.
    ''' </summary>
    Private m_PriceLevelCode As Int32
    Public Property PriceLevelCode() As Int32
        Get
            ' Getter and setter both test IsAffected first; while it is True no value can be read
            ' or written, and NoCurrentPriceLevelHeaderException is raised instead.
            If IsAffected = False Then
                Return (m_PriceLevelCode)
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                ' A column that already has an entry in ExpressionParams cannot also take a
                ' literal value. The check runs before any state changes, so a refused assignment
                ' leaves the field, DirtyFields and AssignmentParams as they were.
                If ExpressionParams.ContainsKey("@param_PriceLevelCode") Then
                    Throw New ExpressionFoundException("PriceLevelCode")
                Else
                    m_PriceLevelCode = Value
                    ' DirtyFields is keyed and valued by the column name, so setting the property
                    ' twice leaves a single entry, and AssignmentParams keeps only the last value.
                    DirtyFields.Item("PriceLevelCode") = "PriceLevelCode"
                    AssignmentParams("@param_PriceLevelCode") = Value
                End If
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds Nothing until assigned or loaded from a non-NULL column; the setter stores whatever
    ''' string it is given, with no length check.
    ''' </summary>
    Private m_PriceLevelAbbreviation As String
    Public Property PriceLevelAbbreviation() As String
        Get
            If IsAffected = False Then
                Return (m_PriceLevelAbbreviation)
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PriceLevelAbbreviation") Then
                    Throw New ExpressionFoundException("PriceLevelAbbreviation")
                Else
                    m_PriceLevelAbbreviation = Value
                    DirtyFields.Item("PriceLevelAbbreviation") = "PriceLevelAbbreviation"
                    AssignmentParams("@param_PriceLevelAbbreviation") = Value
                End If
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Set
    End Property

    Private m_PriceLevelDescription As String
    Public Property PriceLevelDescription() As String
        Get
            If IsAffected = False Then
                Return (m_PriceLevelDescription)
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PriceLevelDescription") Then
                    Throw New ExpressionFoundException("PriceLevelDescription")
                Else
                    m_PriceLevelDescription = Value
                    DirtyFields.Item("PriceLevelDescription") = "PriceLevelDescription"
                    AssignmentParams("@param_PriceLevelDescription") = Value
                End If
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as a plain Int32; no range or allowed-value check is made here or when loading.
    ''' </summary>
    Private m_PriceLevelType As Int32
    Public Property PriceLevelType() As Int32
        Get
            If IsAffected = False Then
                Return (m_PriceLevelType)
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PriceLevelType") Then
                    Throw New ExpressionFoundException("PriceLevelType")
                Else
                    m_PriceLevelType = Value
                    DirtyFields.Item("PriceLevelType") = "PriceLevelType"
                    AssignmentParams("@param_PriceLevelType") = Value
                End If
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False until set or loaded.
    ''' </summary>
    Private m_Validity As Boolean
    Public Property Validity() As Boolean
        Get
            If IsAffected = False Then
                Return (m_Validity)
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Validity") Then
                    Throw New ExpressionFoundException("Validity")
                Else
                    m_Validity = Value
                    DirtyFields.Item("Validity") = "Validity"
                    AssignmentParams("@param_Validity") = Value
                End If
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Defaults to Date.MinValue until set or loaded; ValidFrom and ValidTo are set independently,
    ''' and neither setter compares them.
    ''' </summary>
    Private m_ValidFrom As Date
    Public Property ValidFrom() As Date
        Get
            If IsAffected = False Then
                Return (m_ValidFrom)
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ValidFrom") Then
                    Throw New ExpressionFoundException("ValidFrom")
                Else
                    m_ValidFrom = Value
                    DirtyFields.Item("ValidFrom") = "ValidFrom"
                    AssignmentParams("@param_ValidFrom") = Value
                End If
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Set
    End Property

    Private m_ValidTo As Date
    Public Property ValidTo() As Date
        Get
            If IsAffected = False Then
                Return (m_ValidTo)
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ValidTo") Then
                    Throw New ExpressionFoundException("ValidTo")
                Else
                    m_ValidTo = Value
                    DirtyFields.Item("ValidTo") = "ValidTo"
                    AssignmentParams("@param_ValidTo") = Value
                End If
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like the other audit fields, it is only filled when a caller sets it or a row supplies it;
    ''' nothing here stamps it automatically.
    ''' </summary>
    Private m_CreationDate As Date
    Public Property CreationDate() As Date
        Get
            If IsAffected = False Then
                Return (m_CreationDate)
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields.Item("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Set
    End Property

    Private m_CreatedByUser As String
    Public Property CreatedByUser() As String
        Get
            If IsAffected = False Then
                Return (m_CreatedByUser)
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreatedByUser") Then
                    Throw New ExpressionFoundException("CreatedByUser")
                Else
                    m_CreatedByUser = Value
                    DirtyFields.Item("CreatedByUser") = "CreatedByUser"
                    AssignmentParams("@param_CreatedByUser") = Value
                End If
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Set
    End Property

    Private m_ModifiedDate As Date
    Public Property ModifiedDate() As Date
        Get
            If IsAffected = False Then
                Return (m_ModifiedDate)
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Set
    End Property

    Private m_ModifiedByUser As String
    Public Property ModifiedByUser() As String
        Get
            If IsAffected = False Then
                Return (m_ModifiedByUser)
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedByUser") Then
                    Throw New ExpressionFoundException("ModifiedByUser")
                Else
                    m_ModifiedByUser = Value
                    DirtyFields.Item("ModifiedByUser") = "ModifiedByUser"
                    AssignmentParams("@param_ModifiedByUser") = Value
                End If
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False, so a freshly created object reads as inactive until the property is set
    ''' or a row is loaded.
    ''' </summary>
    Private m_IsActive As Boolean
    Public Property IsActive() As Boolean
        Get
            If IsAffected = False Then
                Return (m_IsActive)
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    m_IsActive = Value
                    DirtyFields.Item("IsActive") = "IsActive"
                    AssignmentParams("@param_IsActive") = Value
                End If
            Else
                Throw New NoCurrentPriceLevelHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copies the current row of Reader into the m_ fields by column name. It bypasses the setters,
    ''' so IsAffected is not checked and nothing is added to DirtyFields or AssignmentParams. The
    ''' reader must already be on a row, and it is left open on success.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column is skipped rather than cleared, so the member keeps its earlier value:
            ' 0 on a fresh object, or whatever a setter or an earlier row put there.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PriceLevelCode")) Then
                m_PriceLevelCode = CInt(Reader.GetValue(Reader.GetOrdinal("PriceLevelCode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PriceLevelAbbreviation")) Then
                m_PriceLevelAbbreviation = CStr(Reader.GetValue(Reader.GetOrdinal("PriceLevelAbbreviation")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PriceLevelDescription")) Then
                m_PriceLevelDescription = CStr(Reader.GetValue(Reader.GetOrdinal("PriceLevelDescription")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PriceLevelType")) Then
                ' CInt rounds a non-integral value half to even, so 2.5 becomes 2 and 3.5 becomes
                ' 4; a value outside Int32 range raises OverflowException, which the general Catch
                ' handles.
                m_PriceLevelType = CInt(Reader.GetValue(Reader.GetOrdinal("PriceLevelType")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Validity")) Then
                ' CBool maps any non-zero number to True, so a bit column holding 1 gives True and
                ' 0 gives False.
                m_Validity = CBool(Reader.GetValue(Reader.GetOrdinal("Validity")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ValidFrom")) Then
                m_ValidFrom = CDate(Reader.GetValue(Reader.GetOrdinal("ValidFrom")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ValidTo")) Then
                m_ValidTo = CDate(Reader.GetValue(Reader.GetOrdinal("ValidTo")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) Then
                m_CreatedByUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedByUser")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then
                m_ModifiedByUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                m_IsActive = CBool(Reader.GetValue(Reader.GetOrdinal("IsActive")))
            End If

        Catch ex As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a column the row lacks. The reader is
            ' closed, and the error is raised again with the table name, using the caught
            ' exception's message as the field text. Members read before the missing column have
            ' already been assigned.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a cast error from CInt or CDate, also closes the reader
            ' before the exception is rethrown, so callers must not read from it afterwards.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Queues every entry of PropertyTable for writing: the key without spaces goes into
    ''' DirtyFields and the value into AssignmentParams. Unlike the setters, it does not test
    ''' IsAffected or ExpressionParams, does not check that a key names a real column, and does not
    ''' touch the m_ fields, so the getters keep returning their old values after this call.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim sKey As String
            ' Each key must be a String because the loop variable is typed that way; an empty
            ' table changes nothing.
            For Each sKey In PropertyTable.Keys
                ' DirtyFields drops the key's spaces, as the parameter name does.
                DirtyFields.Item(Replace(sKey.ToString, " ", "")) = "" & Replace(sKey.ToString, " ", "") & ""
                ' Spaces are removed from the parameter name too. For example, the key "Price Level
                ' Code" gives "@param_PriceLevelCode". Values are stored as passed, with no type
                ' check.
                AssignmentParams("@param_" & Replace(sKey.ToString, " ", "")) = PropertyTable(sKey)
            Next
        Catch ex As Exception
            ' The exception reaches the caller, and entries recorded before the failure stay in
            ' DirtyFields and AssignmentParams.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's table in place. Each entry is replaced by the value of the public
    ''' property whose name is the key without spaces, and the original key, spaces included, is
    ''' kept. For example, key "Price Level Code" reads PriceLevelCode and stores the value back
    ''' under "Price Level Code". The ByRef parameter itself is never reassigned.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim sKey As String
        Dim oMyclassInstance As Type
        oMyclassInstance = Me.GetType
        Dim NewPropertyTable As New Hashtable
        Try
            ' The keys are copied to a separate table first, because writing PropertyTable(sKey)
            ' while enumerating PropertyTable.Keys would invalidate that enumerator and throw
            ' InvalidOperationException.
            For Each sKey In PropertyTable.Keys
                NewPropertyTable.Add(sKey, PropertyTable(sKey))
            Next
            For Each sKey In NewPropertyTable.Keys
                Dim myPropertyInfo As PropertyInfo
                ' Type.GetProperty matches public property names case-sensitively, so a key such
                ' as "pricelevelcode" is not found.
                myPropertyInfo = oMyclassInstance.GetProperty(Replace(sKey, " ", ""))
                If (Not (myPropertyInfo Is Nothing)) Then
                    ' GetValue runs the getter, so while IsAffected is True the
                    ' NoCurrentPriceLevelHeaderException arrives wrapped in a
                    ' TargetInvocationException.
                    PropertyTable(sKey) = myPropertyInfo.GetValue(Me, Nothing)
                Else
                    ' An unknown name ends the loop, but entries handled before it have already
                    ' been overwritten in PropertyTable.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(sKey, " ", "") & " in type PriceLevelHeader", Replace(sKey, " ", ""), "PriceLevelHeader")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
