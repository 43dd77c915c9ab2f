<Serializable()> _
Public MustInherit Class GenericQuotationDetail
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing fields for the columns of one row. Until a reader or a setter fills them, they keep
    ''' the type defaults: 0 for numbers, Nothing for strings and DateTime.MinValue for
    ''' QuotationDate.
    ''' </summary>
    Private m_Id As Integer
    Private m_QuotationNumber As String
    Private m_QuotationDate As DateTime
    Private m_DivisionCode As String
    Private m_ProductCode As Integer
    Private m_Qty As Double
    Private m_BatchCode As Integer
    Private m_Rate As Double
    ''' <summary>
    ''' Declared as Byte, so it holds only values from 0 to 255, which limits both what a setter
    ''' accepts and what a loaded row may contain.
    ''' </summary>
    Private m_SalesTaxCode As Byte
    Private m_BatchDesc As String
    Private m_TaxAmount As Double
    Private m_TransactionAmount As Double
    Private m_MRP As Double
    Private m_FreeQty As Double
    Private m_DiscAmt As Double
    Private m_DisPer As Double
    Private m_Remarks As String
    Private m_CountryCode As Integer
    Private m_Manufacturercode As String
    Private m_RefLineNo As String

    Public Property Id() As Integer
        Get
            ' Reads return the cached field, not a fresh database value, and while IsAffected is
            ' True no value is handed out at all.
            If Not MyBase.IsAffected Then
                Return m_Id
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not MyBase.IsAffected Then
                ' A setter will not add a column to AssignmentParams when ExpressionParams already
                ' holds the same "@param_" key. The ExpressionFoundException it raises carries the
                ' property name.
                If MyBase.ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New ExpressionFoundException("Id")
                Else
                    ' The field, the dirty marker and the parameter are updated together, so the
                    ' cached value matches what AssignmentParams holds. Assigning Id = 5 and then
                    ' Id = 7 overwrites both dictionary entries rather than adding new ones, which
                    ' leaves "@param_Id" at 7.
                    m_Id = Value
                    MyBase.DirtyFields("Id") = "Id"
                    MyBase.AssignmentParams("@param_Id") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    Public Property QuotationNumber() As String
        Get
            If Not MyBase.IsAffected Then
                Return m_QuotationNumber
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_QuotationNumber") Then
                    Throw New ExpressionFoundException("QuotationNumber")
                Else
                    ' Nothing is accepted and stored as is, both in the field and as the
                    ' AssignmentParams value.
                    m_QuotationNumber = Value
                    MyBase.DirtyFields("QuotationNumber") = "QuotationNumber"
                    MyBase.AssignmentParams("@param_QuotationNumber") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' If no row value or assignment ever reached this field, the getter returns DateTime.MinValue,
    ''' because the reader skips null columns.
    ''' </summary>
    Public Property QuotationDate() As DateTime
        Get
            If Not MyBase.IsAffected Then
                Return m_QuotationDate
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_QuotationDate") Then
                    Throw New ExpressionFoundException("QuotationDate")
                Else
                    m_QuotationDate = Value
                    MyBase.DirtyFields("QuotationDate") = "QuotationDate"
                    MyBase.AssignmentParams("@param_QuotationDate") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    Public Property DivisionCode() As String
        Get
            If Not MyBase.IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else
                    m_DivisionCode = Value
                    MyBase.DirtyFields("DivisionCode") = "DivisionCode"
                    MyBase.AssignmentParams("@param_DivisionCode") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    Public Property ProductCode() As Integer
        Get
            If Not MyBase.IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    MyBase.DirtyFields("ProductCode") = "ProductCode"
                    MyBase.AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    Public Property Qty() As Double
        Get
            If Not MyBase.IsAffected Then
                Return m_Qty
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_Qty") Then
                    Throw New ExpressionFoundException("Qty")
                Else
                    m_Qty = Value
                    MyBase.DirtyFields("Qty") = "Qty"
                    MyBase.AssignmentParams("@param_Qty") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    Public Property BatchCode() As Integer
        Get
            If Not MyBase.IsAffected Then
                Return m_BatchCode
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_BatchCode") Then
                    Throw New ExpressionFoundException("BatchCode")
                Else
                    m_BatchCode = Value
                    MyBase.DirtyFields("BatchCode") = "BatchCode"
                    MyBase.AssignmentParams("@param_BatchCode") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    Public Property Rate() As Double
        Get
            If Not MyBase.IsAffected Then
                Return m_Rate
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_Rate") Then
                    Throw New ExpressionFoundException("Rate")
                Else
                    m_Rate = Value
                    MyBase.DirtyFields("Rate") = "Rate"
                    MyBase.AssignmentParams("@param_Rate") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    Public Property SalesTaxCode() As Byte
        Get
            If Not MyBase.IsAffected Then
                Return m_SalesTaxCode
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
                    Throw New ExpressionFoundException("SalesTaxCode")
                Else
                    ' SetProperties does not pass through this typed setter, so a value queued
                    ' that way reaches AssignmentParams with whatever type the caller put in the
                    ' Hashtable, not necessarily Byte.
                    m_SalesTaxCode = Value
                    MyBase.DirtyFields("SalesTaxCode") = "SalesTaxCode"
                    MyBase.AssignmentParams("@param_SalesTaxCode") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    Public Property BatchDesc() As String
        Get
            If Not MyBase.IsAffected Then
                Return m_BatchDesc
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_BatchDesc") Then
                    Throw New ExpressionFoundException("BatchDesc")
                Else
                    m_BatchDesc = Value
                    MyBase.DirtyFields("BatchDesc") = "BatchDesc"
                    MyBase.AssignmentParams("@param_BatchDesc") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    Public Property TaxAmount() As Double
        Get
            If Not MyBase.IsAffected Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_TaxAmount") Then
                    Throw New ExpressionFoundException("TaxAmount")
                Else
                    m_TaxAmount = Value
                    MyBase.DirtyFields("TaxAmount") = "TaxAmount"
                    MyBase.AssignmentParams("@param_TaxAmount") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value is stored as given. Nothing in this class derives it from Qty, Rate, DiscAmt or
    ''' TaxAmount, so each amount must be set on its own.
    ''' </summary>
    Public Property TransactionAmount() As Double
        Get
            If Not MyBase.IsAffected Then
                Return m_TransactionAmount
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_TransactionAmount") Then
                    Throw New ExpressionFoundException("TransactionAmount")
                Else
                    m_TransactionAmount = Value
                    MyBase.DirtyFields("TransactionAmount") = "TransactionAmount"
                    MyBase.AssignmentParams("@param_TransactionAmount") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    Public Property MRP() As Double
        Get
            If Not MyBase.IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    m_MRP = Value
                    MyBase.DirtyFields("MRP") = "MRP"
                    MyBase.AssignmentParams("@param_MRP") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    Public Property FreeQty() As Double
        Get
            If Not MyBase.IsAffected Then
                Return m_FreeQty
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_FreeQty") Then
                    Throw New ExpressionFoundException("FreeQty")
                Else
                    m_FreeQty = Value
                    MyBase.DirtyFields("FreeQty") = "FreeQty"
                    MyBase.AssignmentParams("@param_FreeQty") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscAmt and DisPer are independent fields, and changing one does not recompute the other.
    ''' </summary>
    Public Property DiscAmt() As Double
        Get
            If Not MyBase.IsAffected Then
                Return m_DiscAmt
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_DiscAmt") Then
                    Throw New ExpressionFoundException("DiscAmt")
                Else
                    m_DiscAmt = Value
                    MyBase.DirtyFields("DiscAmt") = "DiscAmt"
                    MyBase.AssignmentParams("@param_DiscAmt") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    Public Property DisPer() As Double
        Get
            If Not MyBase.IsAffected Then
                Return m_DisPer
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_DisPer") Then
                    Throw New ExpressionFoundException("DisPer")
                Else
                    m_DisPer = Value
                    MyBase.DirtyFields("DisPer") = "DisPer"
                    MyBase.AssignmentParams("@param_DisPer") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    Public Property Remarks() As String
        Get
            If Not MyBase.IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    m_Remarks = Value
                    MyBase.DirtyFields("Remarks") = "Remarks"
                    MyBase.AssignmentParams("@param_Remarks") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    Public Property CountryCode() As Integer
        Get
            If Not MyBase.IsAffected Then
                Return m_CountryCode
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_CountryCode") Then
                    Throw New ExpressionFoundException("CountryCode")
                Else
                    m_CountryCode = Value
                    MyBase.DirtyFields("CountryCode") = "CountryCode"
                    MyBase.AssignmentParams("@param_CountryCode") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    Public Property Manufacturercode() As String
        Get
            If Not MyBase.IsAffected Then
                Return m_Manufacturercode
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_Manufacturercode") Then
                    Throw New ExpressionFoundException("Manufacturercode")
                Else
                    m_Manufacturercode = Value
                    MyBase.DirtyFields("Manufacturercode") = "Manufacturercode"
                    MyBase.AssignmentParams("@param_Manufacturercode") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property

    Public Property RefLineNo() As String
        Get
            If Not MyBase.IsAffected Then
                Return m_RefLineNo
            Else
                Throw New NoCurrentQuotationDetailException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not MyBase.IsAffected Then
                If MyBase.ExpressionParams.ContainsKey("@param_RefLineNo") Then
                    Throw New ExpressionFoundException("RefLineNo")
                Else
                    m_RefLineNo = Value
                    MyBase.DirtyFields("RefLineNo") = "RefLineNo"
                    MyBase.AssignmentParams("@param_RefLineNo") = Value
                End If
            Else
                Throw New NoCurrentQuotationDetailException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Builds an empty wrapper tied to a connection and an optional transaction. Table is assigned
    ''' only after the base constructor returns, so any work done inside the base constructor runs
    ''' before Table holds "QuotationDetail".
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        MyBase.Table = "QuotationDetail"
    End Sub

    ''' <summary>
    ''' Passes the condition string and the lock flag through to the base constructor unchanged. As
    ''' in the other constructor, Table is set only after the base call has finished.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        MyBase.Table = "QuotationDetail"
    End Sub

    ''' <summary>
    ''' Copies one reader row into the backing fields. It writes the m_ fields directly instead of
    ''' going through the setters, so loading a row marks nothing in DirtyFields or AssignmentParams
    ''' and is not blocked by IsAffected or ExpressionParams. Derived classes can override it to
    ''' read more columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' Columns are looked up by name, so their order in the query does not matter, but all
            ' twenty names must be present, because GetOrdinal fails on a missing one. A null
            ' column leaves the field at whatever it held before, so reusing an instance for a
            ' second row can carry a value over from the first.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("QuotationNumber")) Then
                m_QuotationNumber = CType(Reader.GetValue(Reader.GetOrdinal("QuotationNumber")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("QuotationDate")) Then
                m_QuotationDate = CType(Reader.GetValue(Reader.GetOrdinal("QuotationDate")), DateTime)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                ' CType from the boxed reader value converts between numeric types, so a column
                ' stored as another numeric type still loads if its value fits in an Integer.
                ' Otherwise an OverflowException is raised.
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Qty")) Then
                m_Qty = CType(Reader.GetValue(Reader.GetOrdinal("Qty")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
                m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
                m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
                ' The conversion to Byte throws OverflowException for a stored value outside 0 to
                ' 255. That stops the load, and the fields read before this column keep their new
                ' values.
                m_SalesTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDesc")) Then
                m_BatchDesc = CType(Reader.GetValue(Reader.GetOrdinal("BatchDesc")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
                m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionAmount")) Then
                m_TransactionAmount = CType(Reader.GetValue(Reader.GetOrdinal("TransactionAmount")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
                m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) Then
                m_DiscAmt = CType(Reader.GetValue(Reader.GetOrdinal("DiscAmt")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DisPer")) Then
                m_DisPer = CType(Reader.GetValue(Reader.GetOrdinal("DisPer")), Double)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CountryCode")) Then
                m_CountryCode = CType(Reader.GetValue(Reader.GetOrdinal("CountryCode")), Integer)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Manufacturercode")) Then
                m_Manufacturercode = CType(Reader.GetValue(Reader.GetOrdinal("Manufacturercode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("RefLineNo")) Then
                m_RefLineNo = CType(Reader.GetValue(Reader.GetOrdinal("RefLineNo")), String)
            End If

        Catch Ex As System.Exception
            ' Any failure, such as a missing column or a failed conversion, goes on to the caller
            ' with the fields already assigned left as they are.
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Marks columns dirty and queues their values from a Hashtable keyed by column name. It writes
    ''' straight to DirtyFields and AssignmentParams without touching the m_ fields, so getters keep
    ''' returning the earlier values after this call. It also skips the IsAffected and
    ''' ExpressionParams checks the setters make. Keys are not checked against the class's
    ''' properties, so any name is accepted.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
        Try
            Dim Key As String
            ' Keys must be strings, because a For Each with a String loop variable fails with
            ' InvalidCastException on any other key type.
            For Each Key In PropertyTable.Keys
                ' The dirty-field name and the parameter name on the next line both have the key's
                ' spaces removed. For example, the key "Batch Code" is recorded in DirtyFields as
                ' "BatchCode" and as "@param_BatchCode".
                MyBase.DirtyFields(Replace(Key.ToString, " ", "")) = "" & Replace(Key.ToString, " ", "") & ""
                ' Two keys that differ only in spaces, such as "Qty" and "Q ty", map to the same
                ' entries, so the one enumerated later wins, and Hashtable enumeration order is
                ' not defined. A Nothing value is stored as Nothing.
                MyBase.AssignmentParams("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable(Key)
            Next

        Catch Ex As System.Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's Hashtable in place. For each key, the key with its spaces removed names a
    ''' public property of the runtime type, and that property's current value replaces the entry
    ''' under the original key. For example, the key "Tax Amount" is read from TaxAmount, and the
    ''' value is written back under "Tax Amount".
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
        Dim Key As String
        Dim M As System.Reflection.PropertyInfo
        Dim T As Type
        Dim ValueTable As New System.Collections.Hashtable

        Try
            T = Me.GetType

            ' Keys and values are first copied to a separate table. Assigning PropertyTable(Key)
            ' while enumerating PropertyTable.Keys would change the Hashtable and make its
            ' enumerator throw InvalidOperationException.
            For Each Key In PropertyTable.Keys
                ValueTable.Add(Key, PropertyTable(Key))
            Next

            For Each Key In ValueTable.Keys
                ' GetProperty is case-sensitive and searches the public members of the runtime
                ' type, so properties added by a derived class are also found, but "qty" does not
                ' match Qty.
                M = T.GetProperty(Replace(Key, " ", ""))
                If Not M Is Nothing Then
                    ' Reading through reflection calls the getter. While IsAffected is True, the
                    ' NoCurrentQuotationDetailException therefore arrives wrapped in a
                    ' TargetInvocationException.
                    PropertyTable(Key) = M.GetValue(Me, Nothing)
                Else
                    ' An unknown key stops the loop, so entries already processed hold property
                    ' values while the rest still hold what the caller passed in. The message
                    ' names the key without spaces and the fixed type name "QuotationDetail",
                    ' whatever the runtime type is.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type QuotationDetail", Replace(Key, " ", ""), "QuotationDetail")
                End If
            Next

        Catch Ex As System.Exception
            Throw Ex
        End Try
    End Sub

End Class
