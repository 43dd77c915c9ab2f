' Holds one row of the RepackDetail table as typed members and keeps track of which ones a caller
' has changed. Every getter and setter throws NoCurrentRepackDetailException while IsAffected is
' True. Each setter also throws ExpressionFoundException when ExpressionParams already has the
' "@param_"-prefixed key for that column. A successful set stores the value, records the column
' name in DirtyFields and the value in AssignmentParams. SetFieldValuesToFieldMembers loads the
' members from a data reader row without that tracking, and both constructors bind the instance to
' the RepackDetail table after GenericWrapper is built.
Imports System.Data
Imports Fennoren

''' <summary>
''' MustInherit with only Protected constructors, so these members are reached through a derived
''' class; the Serializable attribute lets .NET serialization include its instances.
''' </summary>
<Serializable()> Public MustInherit Class GenericRepackDetail
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing store for RepackGroupCode; it is Nothing until it is loaded from a row or set
    ''' through the property.
    ''' </summary>
    Private m_RepackGroupCode As String
    Public Property [RepackGroupCode]() As String
        Get
            ' IsAffected is checked on every read, so while it is True the stored value cannot be
            ' reached through this property, even after a load.
            If Not IsAffected Then
                Return Me.m_RepackGroupCode
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                ' A column that already has an entry such as "@param_RepackGroupCode" in
                ' ExpressionParams cannot also be given a plain value; the setter throws before
                ' the field, DirtyFields or AssignmentParams change.
                If ExpressionParams.ContainsKey("@param_" & "RepackGroupCode") Then
                    Throw New ExpressionFoundException("RepackGroupCode")
                Else
                    Me.m_RepackGroupCode = value
                    ' DirtyFields is keyed and valued by the column name, so it marks the column
                    ' as written without holding the value.
                    DirtyFields("RepackGroupCode") = "RepackGroupCode"
                    ' The value is kept under "@param_RepackGroupCode", the same key form
                    ' ExpressionParams is checked with, so for one column the two collections use
                    ' the same key name.
                    AssignmentParams("@param_" & "RepackGroupCode") = value
                End If
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProductCode is an Integer here, so it reads as 0 both before any load and after loading a
    ''' row with a NULL ProductCode into a fresh object.
    ''' </summary>
    Private m_ProductCode As Integer
    Public Property [ProductCode]() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_ProductCode
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    Me.m_ProductCode = value
                    DirtyFields("ProductCode") = "ProductCode"
                    AssignmentParams("@param_" & "ProductCode") = value
                End If
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Type and Value members come in pairs (Wastage, Cleaning, Packing, Other), each an
    ''' Integer followed by a Double, and every one uses the same guarded getter and setter.
    ''' </summary>
    Private m_WastageType As Integer
    Public Property [WastageType]() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_WastageType
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "WastageType") Then
                    Throw New ExpressionFoundException("WastageType")
                Else
                    Me.m_WastageType = value
                    DirtyFields("WastageType") = "WastageType"
                    AssignmentParams("@param_" & "WastageType") = value
                End If
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double members default to 0.0; a set stores the value unchanged, with no range or sign
    ''' check, before recording it in AssignmentParams.
    ''' </summary>
    Private m_WastageValue As Double
    Public Property [WastageValue]() As Double
        Get
            If Not IsAffected Then
                Return Me.m_WastageValue
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "WastageValue") Then
                    Throw New ExpressionFoundException("WastageValue")
                Else
                    Me.m_WastageValue = value
                    DirtyFields("WastageValue") = "WastageValue"
                    ' AssignmentParams receives the Double under "@param_WastageValue"; a later
                    ' set of this property writes to the same key and replaces it.
                    AssignmentParams("@param_" & "WastageValue") = value
                End If
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Set
    End Property

    Private m_CleaningType As Integer
    Public Property [CleaningType]() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_CleaningType
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "CleaningType") Then
                    Throw New ExpressionFoundException("CleaningType")
                Else
                    Me.m_CleaningType = value
                    DirtyFields("CleaningType") = "CleaningType"
                    AssignmentParams("@param_" & "CleaningType") = value
                End If
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Set
    End Property

    Private m_CleaningValue As Double
    Public Property [CleaningValue]() As Double
        Get
            If Not IsAffected Then
                Return Me.m_CleaningValue
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "CleaningValue") Then
                    Throw New ExpressionFoundException("CleaningValue")
                Else
                    Me.m_CleaningValue = value
                    DirtyFields("CleaningValue") = "CleaningValue"
                    AssignmentParams("@param_" & "CleaningValue") = value
                End If
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Set
    End Property

    Private m_PackingType As Integer
    Public Property [PackingType]() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_PackingType
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "PackingType") Then
                    Throw New ExpressionFoundException("PackingType")
                Else
                    Me.m_PackingType = value
                    DirtyFields("PackingType") = "PackingType"
                    AssignmentParams("@param_" & "PackingType") = value
                End If
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Set
    End Property

    Private m_PackingValue As Double
    Public Property [PackingValue]() As Double
        Get
            If Not IsAffected Then
                Return Me.m_PackingValue
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "PackingValue") Then
                    Throw New ExpressionFoundException("PackingValue")
                Else
                    Me.m_PackingValue = value
                    DirtyFields("PackingValue") = "PackingValue"
                    AssignmentParams("@param_" & "PackingValue") = value
                End If
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Set
    End Property

    Private m_OtherType As Integer
    Public Property [OtherType]() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_OtherType
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "OtherType") Then
                    Throw New ExpressionFoundException("OtherType")
                Else
                    Me.m_OtherType = value
                    DirtyFields("OtherType") = "OtherType"
                    AssignmentParams("@param_" & "OtherType") = value
                End If
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Set
    End Property

    Private m_OtherValue As Double
    Public Property [OtherValue]() As Double
        Get
            If Not IsAffected Then
                Return Me.m_OtherValue
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "OtherValue") Then
                    Throw New ExpressionFoundException("OtherValue")
                Else
                    Me.m_OtherValue = value
                    DirtyFields("OtherValue") = "OtherValue"
                    AssignmentParams("@param_" & "OtherValue") = value
                End If
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalePrice, Rate1 and Rate2 are plain Doubles with the same guard and tracking as the other
    ''' properties; nothing here ties their values to one another.
    ''' </summary>
    Private m_SalePrice As Double
    Public Property [SalePrice]() As Double
        Get
            If Not IsAffected Then
                Return Me.m_SalePrice
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "SalePrice") Then
                    Throw New ExpressionFoundException("SalePrice")
                Else
                    Me.m_SalePrice = value
                    ' Setting SalePrice to the value it already holds still marks it dirty and
                    ' rewrites its AssignmentParams entry; the setter does not compare old and new
                    ' values.
                    DirtyFields("SalePrice") = "SalePrice"
                    AssignmentParams("@param_" & "SalePrice") = value
                End If
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Set
    End Property

    Private m_Rate1 As Double
    Public Property [Rate1]() As Double
        Get
            If Not IsAffected Then
                Return Me.m_Rate1
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "Rate1") Then
                    Throw New ExpressionFoundException("Rate1")
                Else
                    Me.m_Rate1 = value
                    DirtyFields("Rate1") = "Rate1"
                    AssignmentParams("@param_" & "Rate1") = value
                End If
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Set
    End Property

    Private m_Rate2 As Double
    Public Property [Rate2]() As Double
        Get
            If Not IsAffected Then
                Return Me.m_Rate2
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "Rate2") Then
                    Throw New ExpressionFoundException("Rate2")
                Else
                    Me.m_Rate2 = value
                    DirtyFields("Rate2") = "Rate2"
                    AssignmentParams("@param_" & "Rate2") = value
                End If
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' LastModifiedUser and LastModifiedDate change only when a caller assigns them or a row is
    ''' loaded; no setter in this class updates them as a side effect.
    ''' </summary>
    Private m_LastModifiedUser As String
    Public Property [LastModifiedUser]() As String
        Get
            If Not IsAffected Then
                Return Me.m_LastModifiedUser
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "LastModifiedUser") Then
                    Throw New ExpressionFoundException("LastModifiedUser")
                Else
                    Me.m_LastModifiedUser = value
                    DirtyFields("LastModifiedUser") = "LastModifiedUser"
                    AssignmentParams("@param_" & "LastModifiedUser") = value
                End If
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' An unloaded or NULL LastModifiedDate reads back as Date.MinValue on a fresh object, since
    ''' Date is a value type.
    ''' </summary>
    Private m_LastModifiedDate As Date
    Public Property [LastModifiedDate]() As Date
        Get
            If Not IsAffected Then
                Return Me.m_LastModifiedDate
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Get
        Set(ByVal value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_" & "LastModifiedDate") Then
                    Throw New ExpressionFoundException("LastModifiedDate")
                Else
                    Me.m_LastModifiedDate = value
                    DirtyFields("LastModifiedDate") = "LastModifiedDate"
                    AssignmentParams("@param_" & "LastModifiedDate") = value
                End If
            Else
                Throw New NoCurrentRepackDetailException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Passes the connection and optional transaction to GenericWrapper, then names the table; this
    ''' overload gives the base no condition or lock flag.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' The table name is assigned after MyBase.New has run, so the base constructor's own work
        ' happens before Table holds "RepackDetail".
        Me.Table = "RepackDetail"
    End Sub

    ''' <summary>
    ''' Hands the condition string, connection, transaction and IsLockRequired (False unless given)
    ''' to the base constructor unchanged before setting the table.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "RepackDetail"
    End Sub

    ''' <summary>
    ''' Reads the current reader row into the m_ fields by column name in a fixed order. It assigns
    ''' the fields directly, so no IsAffected or ExpressionParams check runs and nothing is added to
    ''' DirtyFields or AssignmentParams. It is Overridable, so a derived class can replace it, and
    ''' the caller must already have moved the reader onto a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is looked up twice with GetOrdinal, once for the NULL test and once to
            ' read it; a NULL leaves the field at its prior value instead of resetting it.
            If Not Reader.IsDBNull(Reader.GetOrdinal("RepackGroupCode")) Then _
               Me.m_RepackGroupCode = CType(Reader.GetValue(Reader.GetOrdinal("RepackGroupCode")), String)

            ' CType from Object to Integer uses Visual Basic's runtime conversion, so a
            ' non-integer numeric value is rounded to even rather than rejected, e.g. 2.5 becomes
            ' 2 and 3.5 becomes 4; a value that cannot be converted throws.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then _
               Me.m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("WastageType")) Then _
               Me.m_WastageType = CType(Reader.GetValue(Reader.GetOrdinal("WastageType")), Integer)

            ' Double columns go through the same runtime conversion, so a Decimal or Integer
            ' column value is converted to Double here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("WastageValue")) Then _
               Me.m_WastageValue = CType(Reader.GetValue(Reader.GetOrdinal("WastageValue")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("CleaningType")) Then _
               Me.m_CleaningType = CType(Reader.GetValue(Reader.GetOrdinal("CleaningType")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("CleaningValue")) Then _
               Me.m_CleaningValue = CType(Reader.GetValue(Reader.GetOrdinal("CleaningValue")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("PackingType")) Then _
               Me.m_PackingType = CType(Reader.GetValue(Reader.GetOrdinal("PackingType")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("PackingValue")) Then _
               Me.m_PackingValue = CType(Reader.GetValue(Reader.GetOrdinal("PackingValue")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherType")) Then _
               Me.m_OtherType = CType(Reader.GetValue(Reader.GetOrdinal("OtherType")), Integer)

            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherValue")) Then _
               Me.m_OtherValue = CType(Reader.GetValue(Reader.GetOrdinal("OtherValue")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then _
               Me.m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)

            ' Rate1 and Rate2 are separate columns, each with its own NULL test, so a NULL in one
            ' leaves only that field unchanged.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate1")) Then _
               Me.m_Rate1 = CType(Reader.GetValue(Reader.GetOrdinal("Rate1")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate2")) Then _
               Me.m_Rate2 = CType(Reader.GetValue(Reader.GetOrdinal("Rate2")), Double)

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser")) Then _
               Me.m_LastModifiedUser = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedUser")), String)

            ' If any column fails, the fields before it have already been written, so the object
            ' is left partly loaded from this row.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate")) Then _
               Me.m_LastModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastModifiedDate")), Date)

        Catch e As Exception
            ' Every exception is rethrown as the same object with no wrapping, and the reader is
            ' not closed here. A missing column therefore reaches the caller as the
            ' IndexOutOfRangeException from GetOrdinal, and closing the reader falls to the
            ' caller.
            Throw e
        End Try
    End Sub

End Class
