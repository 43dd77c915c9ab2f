' Wraps one row of the PriceRevisionDetail table on top of GenericWrapper, which supplies the
' Table name, the IsAffected flag and the ExpressionParams, DirtyFields and AssignmentParams
' collections. Each property keeps its value in a private m_ field. A setter changes that field,
' records the column in DirtyFields and stores the value under "@param_<Column>" in
' AssignmentParams. SetFieldValuesToFieldMembers loads the m_ fields straight from a data reader
' on a row and leaves those collections alone. Reading or writing any property while IsAffected is
' True throws NoCurrentPriceRevisionDetailException.
Imports System.Data
Imports Fennoren

''' <summary>
''' Being MustInherit, it is only created through a derived type, which can call these protected
''' constructors and may override SetFieldValuesToFieldMembers.
''' </summary>
<Serializable()> Public MustInherit Class GenericPriceRevisionDetail
    Inherits GenericWrapper
    ' Constructor
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor returns, so anything that base
        ' constructor does runs before Table holds "PriceRevisionDetail".
        Me.Table = "PriceRevisionDetail"
    End Sub

    'OverLoaded Constructor
    'The Current Entity will have Values according to Condition after instantiation
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired are passed on unchanged, and the lock flag
        ' defaults to False.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "PriceRevisionDetail"
    End Sub

    ''' <summary>
    ''' The only 64-bit member; loading converts it with CLng, so a stored value outside Int64 range
    ''' would raise OverflowException.
    ''' </summary>
    Private m_Id As Int64
    Public Property Id() As Int64
        Get
            ' Every getter and setter tests IsAffected before touching the field; while it is True
            ' the access is refused with NoCurrentPriceRevisionDetailException.
            If IsAffected = False Then
                Return (m_Id)
            Else
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Get
        Set(ByVal Value As Int64)
            If IsAffected = False Then
                ' A column already set as an expression in ExpressionParams cannot also take a
                ' literal value. The check runs before any state changes, so a refused assignment
                ' leaves everything as it was.
                If ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New ExpressionFoundException("Id")
                Else
                    m_Id = Value
                    ' The column name is both key and value in DirtyFields, so repeated sets leave
                    ' one entry, and AssignmentParams keeps only the latest value.
                    DirtyFields.Item("Id") = "Id"
                    AssignmentParams("@param_Id") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Set
    End Property

    Private m_PriceRevisionCode As Int32
    Public Property PriceRevisionCode() As Int32
        Get
            If IsAffected = False Then
                Return (m_PriceRevisionCode)
            Else
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_PriceRevisionCode") Then
                    Throw New ExpressionFoundException("PriceRevisionCode")
                Else
                    m_PriceRevisionCode = Value
                    DirtyFields.Item("PriceRevisionCode") = "PriceRevisionCode"
                    AssignmentParams("@param_PriceRevisionCode") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Set
    End Property

    Private m_Productcode As Int32
    Public Property Productcode() As Int32
        Get
            If IsAffected = False Then
                Return (m_Productcode)
            Else
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Productcode") Then
                    Throw New ExpressionFoundException("Productcode")
                Else
                    m_Productcode = Value
                    DirtyFields.Item("Productcode") = "Productcode"
                    AssignmentParams("@param_Productcode") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as Double, so a decimal column value passes through CDbl and may not be exact; 0.1, for
    ''' instance, has no exact binary Double form.
    ''' </summary>
    Private m_Rate As Double
    Public Property Rate() As Double
        Get
            If IsAffected = False Then
                Return (m_Rate)
            Else
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Rate") Then
                    Throw New ExpressionFoundException("Rate")
                Else
                    m_Rate = Value
                    DirtyFields.Item("Rate") = "Rate"
                    AssignmentParams("@param_Rate") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Set
    End Property

    Private m_IsActive As Boolean
    Public Property IsActive() As Boolean
        Get
            If IsAffected = False Then
                Return (m_IsActive)
            Else
                Throw New NoCurrentPriceRevisionDetailException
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
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' No link between DiscountType and DiscountValue is enforced here; each setter records its own
    ''' column independently and accepts any value.
    ''' </summary>
    Private m_DiscountType As Int32
    Public Property DiscountType() As Int32
        Get
            If IsAffected = False Then
                Return (m_DiscountType)
            Else
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DiscountType") Then
                    Throw New ExpressionFoundException("DiscountType")
                Else
                    m_DiscountType = Value
                    DirtyFields.Item("DiscountType") = "DiscountType"
                    AssignmentParams("@param_DiscountType") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Set
    End Property

    Private m_DiscountValue As Double
    Public Property DiscountValue() As Double
        Get
            If IsAffected = False Then
                Return (m_DiscountValue)
            Else
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DiscountValue") Then
                    Throw New ExpressionFoundException("DiscountValue")
                Else
                    m_DiscountValue = Value
                    DirtyFields.Item("DiscountValue") = "DiscountValue"
                    AssignmentParams("@param_DiscountValue") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds Nothing until assigned or loaded from a non-NULL column.
    ''' </summary>
    Private m_CreatedBy As String
    Public Property CreatedBy() As String
        Get
            If IsAffected = False Then
                Return (m_CreatedBy)
            Else
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreatedBy") Then
                    Throw New ExpressionFoundException("CreatedBy")
                Else
                    m_CreatedBy = Value
                    DirtyFields.Item("CreatedBy") = "CreatedBy"
                    AssignmentParams("@param_CreatedBy") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Defaults to Date.MinValue until set or loaded; nothing here fills it automatically.
    ''' </summary>
    Private m_CreationDate As Date
    Public Property CreationDate() As Date
        Get
            If IsAffected = False Then
                Return (m_CreationDate)
            Else
                Throw New NoCurrentPriceRevisionDetailException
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
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Set
    End Property

    Private m_ModifiedBy As String
    Public Property ModifiedBy() As String
        Get
            If IsAffected = False Then
                Return (m_ModifiedBy)
            Else
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedBy") Then
                    Throw New ExpressionFoundException("ModifiedBy")
                Else
                    m_ModifiedBy = Value
                    DirtyFields.Item("ModifiedBy") = "ModifiedBy"
                    AssignmentParams("@param_ModifiedBy") = Value
                End If
            Else
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Set
    End Property

    Private m_ModifiedDate As Date
    Public Property ModifiedDate() As Date
        Get
            If IsAffected = False Then
                Return (m_ModifiedDate)
            Else
                Throw New NoCurrentPriceRevisionDetailException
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
                Throw New NoCurrentPriceRevisionDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copies the current row of Reader into the m_ fields by column name. It bypasses the setters,
    ''' so IsAffected is not checked and DirtyFields and AssignmentParams are untouched. The reader
    ''' must already be on a row, and it stays open on success.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column is skipped, not cleared, so the member keeps its earlier value: 0,
            ' False or Nothing on a fresh object, or whatever was there before.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                m_Id = CLng(Reader.GetValue(Reader.GetOrdinal("Id")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PriceRevisionCode")) Then
                ' CInt rounds half to even, so a stored 2.5 gives 2 and 3.5 gives 4; an
                ' out-of-range value raises OverflowException, handled by the general Catch.
                m_PriceRevisionCode = CInt(Reader.GetValue(Reader.GetOrdinal("PriceRevisionCode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then
                m_Productcode = CInt(Reader.GetValue(Reader.GetOrdinal("Productcode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
                ' CDbl accepts any numeric column type, and a value it cannot convert raises
                ' InvalidCastException, handled by the general Catch.
                m_Rate = CDbl(Reader.GetValue(Reader.GetOrdinal("Rate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
                ' CBool maps any non-zero number to True, so 1 gives True and 0 gives False.
                m_IsActive = CBool(Reader.GetValue(Reader.GetOrdinal("IsActive")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountType")) Then
                m_DiscountType = CInt(Reader.GetValue(Reader.GetOrdinal("DiscountType")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountValue")) Then
                m_DiscountValue = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscountValue")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedBy")) Then
                m_CreatedBy = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedBy")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                ' CDate takes a date value, or a string it can parse in the current culture; an
                ' unparsable string raises InvalidCastException.
                m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedBy")) Then
                m_ModifiedBy = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedBy")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If

        Catch ex As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a column the row lacks. The reader is
            ' closed, and the error is raised again with the table name, using the caught
            ' exception's message as the field text. Members read before the missing column keep
            ' their new values.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure also closes the reader before the exception is rethrown, so
            ' callers must not read from it afterwards.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
