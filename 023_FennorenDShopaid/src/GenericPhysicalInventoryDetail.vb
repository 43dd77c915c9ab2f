<Serializable()> Public MustInherit Class GenericPhysicalInventoryDetail
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Each backing field keeps the last loaded or assigned value. A null column leaves a field as
    ''' it was, which on a new object means 0, 0.0, Nothing or DateTime.MinValue.
    ''' </summary>
    Private m_ID As Integer
    ''' <summary>
    ''' This is a plain Integer; nothing in this class checks it against any other table.
    ''' </summary>
    Private m_InventoryNumber As Integer
    Private m_ProductCode As Integer
    Private m_BatchCode As Integer
    Private m_BatchDescription As String
    Private m_ExpiryDate As DateTime
    ''' <summary>
    ''' Quantities and prices are Double, so they hold binary fractions; a stored decimal such as
    ''' 0.1 is read back as the nearest Double, not exactly.
    ''' </summary>
    Private m_Saleunit As Double
    Private m_SalePrice As Double
    Private m_MRP As Double
    ''' <summary>
    ''' Spelled LocationId, with a lower-case d, in the field, property, column name and parameter
    ''' key alike.
    ''' </summary>
    Private m_LocationId As Integer
    Private m_Stock As Double
    Private m_SaleTaxcode As Integer
    Private m_PurchaseTaxcode As Integer
    Private m_PurchaseUnit As Double
    Private m_PurchasePrice As Double

    Public Shadows Property ID() As Integer
        Get
            ' While IsAffected is True the getter throws instead of returning a default, so
            ' callers must handle that state before reading.
            If Not IsAffected Then
                Return m_ID
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New Fennoren.ExpressionFoundException("ID")
                Else
                    m_ID = Value
                    ' DirtyFields stores the column name as both key and value, so the entry is
                    ' the same whether or not the value actually changed.
                    DirtyFields("ID") = "ID"
                    AssignmentParams("@param_ID") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If
        End Set

    End Property

    Public Shadows Property InventoryNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_InventoryNumber
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_InventoryNumber") Then
                    Throw New Fennoren.ExpressionFoundException("InventoryNumber")
                Else
                    m_InventoryNumber = Value
                    DirtyFields("InventoryNumber") = "InventoryNumber"
                    AssignmentParams("@param_InventoryNumber") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If
        End Set

    End Property

    Public Shadows Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New Fennoren.ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    DirtyFields("ProductCode") = "ProductCode"
                    AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If
        End Set

    End Property

    ''' <summary>
    ''' BatchCode and BatchDescription are independent; setting one neither updates nor checks the
    ''' other.
    ''' </summary>
    Public Shadows Property BatchCode() As Integer
        Get
            If Not IsAffected Then
                Return m_BatchCode
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchCode") Then
                    Throw New Fennoren.ExpressionFoundException("BatchCode")
                Else
                    m_BatchCode = Value
                    DirtyFields("BatchCode") = "BatchCode"
                    AssignmentParams("@param_BatchCode") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If
        End Set

    End Property

    Public Shadows Property BatchDescription() As String
        Get
            If Not IsAffected Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If

        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then
                    Throw New Fennoren.ExpressionFoundException("BatchDescription")
                Else
                    m_BatchDescription = Value
                    DirtyFields("BatchDescription") = "BatchDescription"
                    AssignmentParams("@param_BatchDescription") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If
        End Set

    End Property

    ''' <summary>
    ''' ExpiryDate is a single DateTime with no separate time field, unlike the paired date and time
    ''' fields of the PhysicalInventory wrapper.
    ''' </summary>
    Public Shadows Property ExpiryDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_ExpiryDate
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If

        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryDate") Then
                    Throw New Fennoren.ExpressionFoundException("ExpiryDate")
                Else
                    m_ExpiryDate = Value
                    DirtyFields("ExpiryDate") = "ExpiryDate"
                    AssignmentParams("@param_ExpiryDate") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Saleunit keeps its lower-case u in the column name and the parameter key, so any code
    ''' building these keys must use the same spelling.
    ''' </summary>
    Public Shadows Property Saleunit() As Double
        Get
            If Not IsAffected Then
                Return m_Saleunit
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If

        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Saleunit") Then
                    Throw New Fennoren.ExpressionFoundException("Saleunit")
                Else
                    m_Saleunit = Value
                    DirtyFields("Saleunit") = "Saleunit"
                    AssignmentParams("@param_Saleunit") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If
        End Set

    End Property

    Public Shadows Property SalePrice() As Double
        Get
            If Not IsAffected Then
                Return m_SalePrice
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If

        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalePrice") Then
                    Throw New Fennoren.ExpressionFoundException("SalePrice")
                Else
                    m_SalePrice = Value
                    DirtyFields("SalePrice") = "SalePrice"
                    AssignmentParams("@param_SalePrice") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If
        End Set

    End Property

    Public Shadows Property MRP() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If

        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New Fennoren.ExpressionFoundException("MRP")
                Else
                    m_MRP = Value
                    DirtyFields("MRP") = "MRP"
                    AssignmentParams("@param_MRP") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If
        End Set

    End Property

    Public Shadows Property LocationId() As Integer
        Get
            If Not IsAffected Then
                Return m_LocationId
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LocationId") Then
                    Throw New Fennoren.ExpressionFoundException("LocationId")
                Else
                    m_LocationId = Value
                    DirtyFields("LocationId") = "LocationId"
                    AssignmentParams("@param_LocationId") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Stock accepts any Double, including zero and negative values; no range check is made.
    ''' </summary>
    Public Shadows Property Stock() As Double
        Get
            If Not IsAffected Then
                Return m_Stock
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If

        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Stock") Then
                    Throw New Fennoren.ExpressionFoundException("Stock")
                Else
                    m_Stock = Value
                    DirtyFields("Stock") = "Stock"
                    AssignmentParams("@param_Stock") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If
        End Set

    End Property

    ''' <summary>
    ''' SaleTaxcode and PurchaseTaxcode are Integers handled exactly like the other setters, and
    ''' nothing here validates them against other tables.
    ''' </summary>
    Public Shadows Property SaleTaxcode() As Integer
        Get
            If Not IsAffected Then
                Return m_SaleTaxcode
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaleTaxcode") Then
                    Throw New Fennoren.ExpressionFoundException("SaleTaxcode")
                Else
                    m_SaleTaxcode = Value
                    DirtyFields("SaleTaxcode") = "SaleTaxcode"
                    AssignmentParams("@param_SaleTaxcode") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If
        End Set

    End Property

    Public Shadows Property PurchaseTaxcode() As Integer
        Get
            If Not IsAffected Then
                Return m_PurchaseTaxcode
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxcode") Then
                    Throw New Fennoren.ExpressionFoundException("PurchaseTaxcode")
                Else
                    m_PurchaseTaxcode = Value
                    DirtyFields("PurchaseTaxcode") = "PurchaseTaxcode"
                    AssignmentParams("@param_PurchaseTaxcode") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If
        End Set

    End Property

    Public Shadows Property PurchaseUnit() As Double
        Get
            If Not IsAffected Then
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If

        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
                    Throw New Fennoren.ExpressionFoundException("PurchaseUnit")
                Else
                    m_PurchaseUnit = Value
                    DirtyFields("PurchaseUnit") = "PurchaseUnit"
                    AssignmentParams("@param_PurchaseUnit") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If
        End Set

    End Property

    ''' <summary>
    ''' PurchasePrice is the last mapped column. Adding a column means adding a field, a property
    ''' and a matching block in SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Shadows Property PurchasePrice() As Double
        Get
            If Not IsAffected Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If

        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                    Throw New Fennoren.ExpressionFoundException("PurchasePrice")
                Else
                    m_PurchasePrice = Value
                    DirtyFields("PurchasePrice") = "PurchasePrice"
                    AssignmentParams("@param_PurchasePrice") = Value
                End If
            Else
                Throw New NoCurrentPhysicalInventoryDetailException
            End If
        End Set

    End Property


    ''' <summary>
    ''' Creates an object with no row loaded. Transaction is optional and is passed on unchanged.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is set after MyBase.New returns, so the base constructor runs before Table names
        ' "PhysicalInventoryDetails".
        Me.Table = "PhysicalInventoryDetails"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired go straight to the base constructor; this class only fixes
    ''' Table afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "PhysicalInventoryDetails"
    End Sub

    ''' <summary>
    ''' Reads all fifteen columns of the reader's current row directly into the backing fields,
    ''' bypassing the setters. A load therefore neither marks columns as changed nor fills
    ''' AssignmentParams, and it works even while IsAffected is True. The reader must already be on
    ''' a row, and it stays open when the method succeeds.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try
            ' Each column is looked up by name twice, once for the null test and once for the
            ' value. A null leaves the field's earlier value in place.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("InventoryNumber")) Then
                m_InventoryNumber = Reader.GetValue(Reader.GetOrdinal("InventoryNumber"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
                m_BatchCode = Reader.GetValue(Reader.GetOrdinal("BatchCode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
                m_BatchDescription = Reader.GetValue(Reader.GetOrdinal("BatchDescription"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
                ' A null expiry leaves the field at its previous value, so a fresh object whose
                ' ExpiryDate column is null reports DateTime.MinValue.
                m_ExpiryDate = Reader.GetValue(Reader.GetOrdinal("ExpiryDate"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Saleunit")) Then
                ' The Object from GetValue is converted to Double on assignment; a value that
                ' cannot convert lands in the general Catch.
                m_Saleunit = Reader.GetValue(Reader.GetOrdinal("Saleunit"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
                m_SalePrice = Reader.GetValue(Reader.GetOrdinal("SalePrice"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then
                m_LocationId = Reader.GetValue(Reader.GetOrdinal("LocationId"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Stock")) Then
                m_Stock = Reader.GetValue(Reader.GetOrdinal("Stock"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleTaxcode")) Then
                m_SaleTaxcode = Reader.GetValue(Reader.GetOrdinal("SaleTaxcode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxcode")) Then
                m_PurchaseTaxcode = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxcode"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
                m_PurchaseUnit = Reader.GetValue(Reader.GetOrdinal("PurchaseUnit"))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
                m_PurchasePrice = Reader.GetValue(Reader.GetOrdinal("PurchasePrice"))
            End If


        Catch IEX As System.IndexOutOfRangeException
            ' Closing the reader before rethrowing means the caller always gets a closed reader
            ' back whenever this method fails.
            Reader.Close()
            ' An IndexOutOfRangeException from GetOrdinal means a column name is not in the
            ' reader. The new exception's message adds the Table name to the original text.
            Throw New ApplicationException("The Field " & IEX.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other error also closes the reader and is thrown again.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
