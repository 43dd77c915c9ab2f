' Maps rows of the SupplierProductMatch table onto four typed members for a wrapper built on
' Fennoren.GenericWrapper. Each protected constructor hands its connection, optional transaction
' and, for the second, a condition and lock flag to the base, then sets Table to this table.
' SetFieldValuesToFieldMembers fills the private fields from a data reader. Property setters
' instead stage changes by recording the column in DirtyFields and the value in AssignmentParams
' under "@param_" plus the column name. Every getter and setter throws
' NoCurrentSupplierProductMatchException once IsAffected is True.
#Region "GenericSupplierProductMatch Class"

''' <summary>
''' MustInherit with only protected constructors, so instances come from derived classes.
''' </summary>
<Serializable()> Public MustInherit Class GenericSupplierProductMatch
    Inherits Fennoren.GenericWrapper

    Private m_SupplierCode As String

    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then
                Return (m_SupplierCode)
            Else
                Throw New NoCurrentSupplierProductMatchException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' A column already keyed in ExpressionParams cannot also take a plain value; the
                ' setter throws ExpressionFoundException naming the property and leaves the field,
                ' DirtyFields and AssignmentParams unchanged.
                If (ExpressionParams.ContainsKey("@param_SupplierCode")) Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    ' Setting SupplierCode to "A1" stores "A1", writes DirtyFields("SupplierCode")
                    ' and sets AssignmentParams("@param_SupplierCode") to "A1"; setting it again
                    ' assigns the same two keys again.
                    m_SupplierCode = Value
                    DirtyFields("SupplierCode") = "SupplierCode"
                    AssignmentParams("@param_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentSupplierProductMatchException()
            End If
        End Set
    End Property
    Private m_SupplierProductCode As String

    Public Property SupplierProductCode() As String
        Get
            If Not IsAffected Then
                Return (m_SupplierProductCode)
            Else
                Throw New NoCurrentSupplierProductMatchException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_SupplierProductCode")) Then
                    Throw New ExpressionFoundException("SupplierProductCode")
                Else
                    m_SupplierProductCode = Value
                    DirtyFields("SupplierProductCode") = "SupplierProductCode"
                    AssignmentParams("@param_SupplierProductCode") = Value
                End If
            Else
                Throw New NoCurrentSupplierProductMatchException()
            End If
        End Set
    End Property
    Private m_SupplierProductName As String

    Public Property SupplierProductName() As String
        Get
            If Not IsAffected Then
                Return (m_SupplierProductName)
            Else
                Throw New NoCurrentSupplierProductMatchException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_SupplierProductName")) Then
                    Throw New ExpressionFoundException("SupplierProductName")
                Else
                    m_SupplierProductName = Value
                    DirtyFields("SupplierProductName") = "SupplierProductName"
                    AssignmentParams("@param_SupplierProductName") = Value
                End If
            Else
                Throw New NoCurrentSupplierProductMatchException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stays 0 until a reader supplies a non-null ProductCode or the setter runs.
    ''' </summary>
    Private m_ProductCode As Integer

    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return (m_ProductCode)
            Else
                Throw New NoCurrentSupplierProductMatchException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_ProductCode")) Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    DirtyFields("ProductCode") = "ProductCode"
                    AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentSupplierProductMatchException()
            End If
        End Set
    End Property

    'constructors...

    Protected Sub New(ByVal Connection As System.Data.IDbConnection, _
        Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor has returned.
        Table = "SupplierProductMatch"
    End Sub


    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, _
        Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, _
        Optional ByVal IsLockRequired As Boolean = False)

        ' The condition and IsLockRequired pass straight to the base; IsLockRequired is False
        ' unless the caller asks for it.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "SupplierProductMatch"
    End Sub

    ''' <summary>
    ''' Writes the private fields directly, bypassing the setters, so loaded values are neither
    ''' marked dirty nor added to AssignmentParams. Overridable so a derived class can read further
    ''' columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try

            ' A DBNull column is skipped, so the field keeps whatever it held before: Nothing for
            ' the strings or 0 for ProductCode on a fresh object. GetOrdinal throws if the reader
            ' has no column of that name.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode"))) Then
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SupplierProductCode"))) Then
                m_SupplierProductCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierProductCode")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SupplierProductName"))) Then
                m_SupplierProductName = CType(Reader.GetValue(Reader.GetOrdinal("SupplierProductName")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode"))) Then
                ' CType converts the column value to Integer and throws if it cannot be converted.
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            End If
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
End Class

#End Region
