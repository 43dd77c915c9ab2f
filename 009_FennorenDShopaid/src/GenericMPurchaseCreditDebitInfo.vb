' Defines an abstract, serializable record class for the MPurchaseCreditDebitInfo table, built on
' GenericWrapper. It keeps one private field per column. Each property setter records the change
' in the base class's DirtyFields and AssignmentParams collections. SetFieldValuesToFieldMembers
' fills the fields from an open data reader row without touching those collections. Every property
' getter and setter first checks IsAffected and throws NoCurrentMPurchaseCreditDebitInfoException
' when it is set. Setters also refuse a column that already has an entry in ExpressionParams.
Imports System.Collections
Imports System.Data
Imports Fennoren


''' <summary>
''' The abstract generic class that defines the mechanisms to access a MPurchaseCreditDebitInfo record in the [MPurchaseCreditDebitInfo] table.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMPurchaseCreditDebitInfo
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing fields hold the current column values; they change only through the property setters
    ''' or SetFieldValuesToFieldMembers, and keep their type default until a non-null value is
    ''' loaded or assigned.
    ''' </summary>
    Private m_ID As Integer
    Private m_GrnNumber As Integer
    Private m_GrnDate As DateTime
    Private m_CreditDebitId As Integer
    Private m_Amount As Double
    Private m_TransDateTime As DateTime
    Private m_InvStatus As String
    Private m_ModifiedDate As DateTime
    Private m_ModifiedBy As String
    Private m_ModifyCount As Integer
    ''' <summary>
    ''' Byte-typed fields accept only 0 to 255, so loading or assigning outside that range fails in
    ''' conversion rather than being stored.
    ''' </summary>
    Private m_TempSaveTag As Byte
    Private m_DcSaveTag As Boolean
    Private m_InvoiceSeries As String
    Private m_SeriesTransID As Byte
    Private m_TransNo As String

    ''' <summary>
    ''' Instantiates a MPurchaseCreditDebitInfo object WITHOUT obtaining any data
    ''' 
    '''  </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        ' The base constructor runs before Table is assigned, so Table is not yet set while the
        ' base class is constructing.
        MyBase.New(Connection, Transaction)

        ' Table is set for every instance so base-class members that use it refer to the
        ' MPurchaseCreditDebitInfo table.
        Table = "MPurchaseCreditDebitInfo"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are handed to the base constructor unchanged;
    ''' Transaction defaults to Nothing and IsLockRequired to False when omitted.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        ' Same table assignment as the other constructor, again only after the base constructor
        ' has finished.
        Table = "MPurchaseCreditDebitInfo"
    End Sub

    #Region "Properties"

    ''' <summary>
    ''' Each property below follows one pattern: both accessors are guarded by IsAffected, and the
    ''' setter updates the field, DirtyFields and AssignmentParams together.
    ''' </summary>
    Public Property ID() As Integer

        Get
            ' Reads are refused once IsAffected is True, so callers cannot see a field value while
            ' that state holds.
            If Not Me.IsAffected Then

                Return m_ID

            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Get

        Set(ByVal value As Integer)

            ' The IsAffected guard runs before any other check, so in that state the setter throws
            ' without changing the field or either collection.
            If Not Me.IsAffected Then

                ' A column that already has an expression parameter cannot also take a plain
                ' value. The check comes before any write, so the throw leaves the field,
                ' DirtyFields and AssignmentParams as they were.
                If Me.ExpressionParams.ContainsKey("@param_ID") Then

                    Throw New ExpressionFoundException("ID")

                Else

                    ' The field, dirty marker and parameter are written together. For example,
                    ' setting ID to 42 stores 42 in m_ID, DirtyFields("ID") = "ID" and
                    ' AssignmentParams("@param_ID") = 42.
                    m_ID = value
                    ' The dirty entry uses the column name as both key and value. Setting the
                    ' property again rewrites the same key rather than adding a new name.
                    Me.DirtyFields("ID") = "ID"
                    ' The parameter key is the column name with an "@param_" prefix; setting the
                    ' property again replaces the earlier value under that key.
                    Me.AssignmentParams("@param_ID") = value
                End If
            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property GrnNumber() As Integer

        Get
            If Not Me.IsAffected Then

                Return m_GrnNumber

            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then

                If Me.ExpressionParams.ContainsKey("@param_GrnNumber") Then

                    Throw New ExpressionFoundException("GrnNumber")

                Else

                    m_GrnNumber = value
                    Me.DirtyFields("GrnNumber") = "GrnNumber"
                    Me.AssignmentParams("@param_GrnNumber") = value
                End If
            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property GrnDate() As DateTime

        Get
            If Not Me.IsAffected Then

                Return m_GrnDate

            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Get

        Set(ByVal value As DateTime)

            If Not Me.IsAffected Then

                If Me.ExpressionParams.ContainsKey("@param_GrnDate") Then

                    Throw New ExpressionFoundException("GrnDate")

                Else

                    m_GrnDate = value
                    Me.DirtyFields("GrnDate") = "GrnDate"
                    Me.AssignmentParams("@param_GrnDate") = value
                End If
            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property CreditDebitId() As Integer

        Get
            If Not Me.IsAffected Then

                Return m_CreditDebitId

            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then

                If Me.ExpressionParams.ContainsKey("@param_CreditDebitId") Then

                    Throw New ExpressionFoundException("CreditDebitId")

                Else

                    m_CreditDebitId = value
                    Me.DirtyFields("CreditDebitId") = "CreditDebitId"
                    Me.AssignmentParams("@param_CreditDebitId") = value
                End If
            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Amount is a Double, so a value such as 12.5 is stored and passed on as 12.5 without
    ''' rounding.
    ''' </summary>
    Public Property Amount() As Double

        Get
            If Not Me.IsAffected Then

                Return m_Amount

            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Get

        Set(ByVal value As Double)

            If Not Me.IsAffected Then

                If Me.ExpressionParams.ContainsKey("@param_Amount") Then

                    Throw New ExpressionFoundException("Amount")

                Else

                    ' Assigning the same value that is already held still marks Amount dirty and
                    ' writes the parameter; no equality check is made.
                    m_Amount = value
                    Me.DirtyFields("Amount") = "Amount"
                    Me.AssignmentParams("@param_Amount") = value
                End If
            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property TransDateTime() As DateTime

        Get
            If Not Me.IsAffected Then

                Return m_TransDateTime

            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Get

        Set(ByVal value As DateTime)

            If Not Me.IsAffected Then

                If Me.ExpressionParams.ContainsKey("@param_TransDateTime") Then

                    Throw New ExpressionFoundException("TransDateTime")

                Else

                    m_TransDateTime = value
                    Me.DirtyFields("TransDateTime") = "TransDateTime"
                    Me.AssignmentParams("@param_TransDateTime") = value
                End If
            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property InvStatus() As String

        Get
            If Not Me.IsAffected Then

                Return m_InvStatus

            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Get

        Set(ByVal value As String)

            If Not Me.IsAffected Then

                If Me.ExpressionParams.ContainsKey("@param_InvStatus") Then

                    Throw New ExpressionFoundException("InvStatus")

                Else

                    m_InvStatus = value
                    Me.DirtyFields("InvStatus") = "InvStatus"
                    Me.AssignmentParams("@param_InvStatus") = value
                End If
            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As DateTime

        Get
            If Not Me.IsAffected Then

                Return m_ModifiedDate

            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Get

        Set(ByVal value As DateTime)

            If Not Me.IsAffected Then

                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then

                    Throw New ExpressionFoundException("ModifiedDate")

                Else

                    m_ModifiedDate = value
                    Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                    Me.AssignmentParams("@param_ModifiedDate") = value
                End If
            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property ModifiedBy() As String

        Get
            If Not Me.IsAffected Then

                Return m_ModifiedBy

            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Get

        Set(ByVal value As String)

            If Not Me.IsAffected Then

                If Me.ExpressionParams.ContainsKey("@param_ModifiedBy") Then

                    Throw New ExpressionFoundException("ModifiedBy")

                Else

                    m_ModifiedBy = value
                    Me.DirtyFields("ModifiedBy") = "ModifiedBy"
                    Me.AssignmentParams("@param_ModifiedBy") = value
                End If
            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property ModifyCount() As Integer

        Get
            If Not Me.IsAffected Then

                Return m_ModifyCount

            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then

                If Me.ExpressionParams.ContainsKey("@param_ModifyCount") Then

                    Throw New ExpressionFoundException("ModifyCount")

                Else

                    m_ModifyCount = value
                    Me.DirtyFields("ModifyCount") = "ModifyCount"
                    Me.AssignmentParams("@param_ModifyCount") = value
                End If
            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter takes a Byte, so callers must convert first; a value such as 300 cannot reach
    ''' this property without failing in their conversion.
    ''' </summary>
    Public Property TempSaveTag() As Byte

        Get
            If Not Me.IsAffected Then

                Return m_TempSaveTag

            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Get

        Set(ByVal value As Byte)

            If Not Me.IsAffected Then

                If Me.ExpressionParams.ContainsKey("@param_TempSaveTag") Then

                    Throw New ExpressionFoundException("TempSaveTag")

                Else

                    m_TempSaveTag = value
                    Me.DirtyFields("TempSaveTag") = "TempSaveTag"
                    Me.AssignmentParams("@param_TempSaveTag") = value
                End If
            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DcSaveTag is held as a Boolean both here and in the reader load, where any non-zero numeric
    ''' column value converts to True.
    ''' </summary>
    Public Property DcSaveTag() As Boolean

        Get
            If Not Me.IsAffected Then

                Return m_DcSaveTag

            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Get

        Set(ByVal value As Boolean)

            If Not Me.IsAffected Then

                If Me.ExpressionParams.ContainsKey("@param_DcSaveTag") Then

                    Throw New ExpressionFoundException("DcSaveTag")

                Else

                    m_DcSaveTag = value
                    Me.DirtyFields("DcSaveTag") = "DcSaveTag"
                    Me.AssignmentParams("@param_DcSaveTag") = value
                End If
            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property InvoiceSeries() As String

        Get
            If Not Me.IsAffected Then

                Return m_InvoiceSeries

            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Get

        Set(ByVal value As String)

            If Not Me.IsAffected Then

                If Me.ExpressionParams.ContainsKey("@param_InvoiceSeries") Then

                    Throw New ExpressionFoundException("InvoiceSeries")

                Else

                    m_InvoiceSeries = value
                    Me.DirtyFields("InvoiceSeries") = "InvoiceSeries"
                    Me.AssignmentParams("@param_InvoiceSeries") = value
                End If
            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    Public Property SeriesTransID() As Byte

        Get
            If Not Me.IsAffected Then

                Return m_SeriesTransID

            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Get

        Set(ByVal value As Byte)

            If Not Me.IsAffected Then

                If Me.ExpressionParams.ContainsKey("@param_SeriesTransID") Then

                    Throw New ExpressionFoundException("SeriesTransID")

                Else

                    m_SeriesTransID = value
                    Me.DirtyFields("SeriesTransID") = "SeriesTransID"
                    Me.AssignmentParams("@param_SeriesTransID") = value
                End If
            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransNo is the last column handled; like the other string columns it defaults to Nothing
    ''' until loaded or assigned.
    ''' </summary>
    Public Property TransNo() As String

        Get
            If Not Me.IsAffected Then

                Return m_TransNo

            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Get

        Set(ByVal value As String)

            If Not Me.IsAffected Then

                If Me.ExpressionParams.ContainsKey("@param_TransNo") Then

                    Throw New ExpressionFoundException("TransNo")

                Else

                    m_TransNo = value
                    Me.DirtyFields("TransNo") = "TransNo"
                    Me.AssignmentParams("@param_TransNo") = value
                End If
            Else

                Throw New NoCurrentMPurchaseCreditDebitInfoException
            End If
        End Set
    End Property

    #End Region

    #Region "Methods"

    ''' <summary>
    ''' Copies one row from an already positioned reader into the private fields. It bypasses the
    ''' setters, so loaded values are not marked dirty and get no assignment parameters. Overrides
    ''' can call this version and then read extra columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        ' Columns are read in a fixed order, and a failure stops the load midway. Fields read
        ' before the failing column keep their new values, and later ones keep their old values.
        Try

            ' Each column is looked up by name, so the reader must expose all fifteen names used
            ' here; GetOrdinal raises an error for a name it does not contain.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then _
                m_ID = CInt(Reader.GetValue(Reader.GetOrdinal("ID")))

            ' A DBNull column is skipped rather than cleared, so the field keeps whatever it held
            ' before. A reused instance can therefore carry an old value over a null.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) Then _
                m_GrnNumber = CInt(Reader.GetValue(Reader.GetOrdinal("GrnNumber")))

            ' CDate converts the raw column value; a date column comes back as a DateTime and is
            ' stored unchanged.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) Then _
                m_GrnDate = CDate(Reader.GetValue(Reader.GetOrdinal("GrnDate")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreditDebitId")) Then _
                m_CreditDebitId = CInt(Reader.GetValue(Reader.GetOrdinal("CreditDebitId")))

            ' CDbl widens numeric column types. A decimal 12.50 becomes the Double 12.5, and a
            ' string column would be parsed and fail if not numeric.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then _
                m_Amount = CDbl(Reader.GetValue(Reader.GetOrdinal("Amount")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransDateTime")) Then _
                m_TransDateTime = CDate(Reader.GetValue(Reader.GetOrdinal("TransDateTime")))

            ' CStr on a non-string column produces its text form. For example, a numeric 7 would
            ' be stored as "7".
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvStatus")) Then _
                m_InvStatus = CStr(Reader.GetValue(Reader.GetOrdinal("InvStatus")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then _
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedBy")) Then _
                m_ModifiedBy = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedBy")))

            ' CInt rounds a fractional value to the nearest even integer on a tie. A value of 2.5
            ' would load as 2 and 3.5 as 4.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifyCount")) Then _
                m_ModifyCount = CInt(Reader.GetValue(Reader.GetOrdinal("ModifyCount")))

            ' CByte raises an overflow error for values outside 0 to 255. A stored 300 would stop
            ' the load at this column, leaving earlier fields already updated.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempSaveTag")) Then _
                m_TempSaveTag = CByte(Reader.GetValue(Reader.GetOrdinal("TempSaveTag")))

            ' CBool turns any non-zero numeric into True and zero into False. A bit column of 1
            ' loads as True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DcSaveTag")) Then _
                m_DcSaveTag = CBool(Reader.GetValue(Reader.GetOrdinal("DcSaveTag")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) Then _
                m_InvoiceSeries = CStr(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")))

            ' SeriesTransID has the same 0 to 255 limit as TempSaveTag when converted with CByte.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then _
                m_SeriesTransID = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then _
                m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
        Catch e As Exception

            ' Any lookup or conversion error is passed on to the caller; nothing here retries or
            ' resets fields that were already loaded.
            Throw e
        End Try
    End Sub

    #End Region

End Class
