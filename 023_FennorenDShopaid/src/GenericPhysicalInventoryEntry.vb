' Maps one row of the PhysicalInventoryEntry table onto typed members and tracks edits to them for
' a GenericWrapper base, which holds the parameter collections and the Table name. Rows come in
' through SetFieldValuesToFieldMembers, which copies the non-null reader columns into the private
' members. Edits go out through the property setters: each stores the value, records the column
' name in DirtyFields and puts the value in AssignmentParams under an @param_ key. Every getter
' and setter first checks the base's IsAffected flag and throws
' NoCurrentPhysicalInventoryEntryException while it is set. A setter also refuses a column once
' ExpressionParams holds an entry for it. The Fennoren.Data import is compiled only when
' LOCKING_ENABLED is defined.
#If LOCKING_ENABLED Then 
Imports Fennoren.Data
#End If

''' <summary>
''' MustInherit, so only a derived class can be created, through the Protected constructors below.
''' The base members IsAffected, ExpressionParams, DirtyFields, AssignmentParams and Table are
''' shared by every property here, so all property access depends on how the base keeps them.
''' </summary>
<Serializable()> Public MustInherit Class GenericPhysicalInventoryEntry
    Inherits GenericWrapper


    ''' <summary>
    ''' Backing members, one for each column read in SetFieldValuesToFieldMembers. Each keeps its
    ''' type's default (0, Nothing, or Date's default value) until a non-null column or a setter
    ''' overwrites it.
    ''' </summary>
    Private m_ID As Integer
    Private m_InventoryNumber As Integer
    Private m_RackNumber As String
    Private m_ProductCode As Integer
    Private m_BatchCode As Integer
    Private m_BatchDescription As String
    Private m_ExpiryDate As Date
    ''' <summary>
    ''' SaleUnit, SalePrice, MRP, CountedStock, PurchaseUnit and PurchasePrice are Double, so the
    ''' reader's value for these columns is converted to Double when it is loaded.
    ''' </summary>
    Private m_SaleUnit As Double
    Private m_SalePrice As Double
    Private m_MRP As Double
    Private m_LocationID As Integer
    Private m_Attribute1 As String
    Private m_Attribute2 As String
    Private m_Attribute3 As String
    Private m_Attribute4 As String
    Private m_Attribute5 As String
    Private m_CountedStock As Double
    Private m_SaleTaxcode As Integer
    Private m_PurchaseTaxcode As Integer
    Private m_PurchaseUnit As Double
    Private m_PurchasePrice As Double


    ''' <summary>
    ''' Reading is blocked as well as writing: while IsAffected is True the getter throws
    ''' NoCurrentPhysicalInventoryEntryException instead of returning the member. Every property
    ''' below uses the same guard.
    ''' </summary>
    Public Property ID() As Integer
        Get
            If Not IsAffected Then
                Return m_ID
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The ExpressionParams check runs before anything is stored. A refused assignment
            ' therefore leaves m_ID, DirtyFields and AssignmentParams as they were.
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_ID") Then Throw New Fennoren.ExpressionFoundException("ID")
                m_ID = Value
                ' DirtyFields is keyed by column name, so setting ID twice leaves one entry, not
                ' two. The value stored is the same string as the key.
                DirtyFields("ID") = "ID"
                ' The @param_ key here is the same key that the ExpressionParams check above looks
                ' for. For example, ID = 7 followed by ID = 9 leaves AssignmentParams("@param_ID")
                ' at 9.
                AssignmentParams("@param_ID") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer column with the same guard and the same four-step setter as ID. Only the name
    ''' differs in the ExpressionParams key, the DirtyFields entry and the exception argument.
    ''' </summary>
    Public Property InventoryNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_InventoryNumber
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_InventoryNumber") Then Throw New Fennoren.ExpressionFoundException("InventoryNumber")
                m_InventoryNumber = Value
                DirtyFields("InventoryNumber") = "InventoryNumber"
                AssignmentParams("@param_InventoryNumber") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String-typed, so the setter accepts Nothing and records it in AssignmentParams as Nothing.
    ''' No length or content check is made here.
    ''' </summary>
    Public Property RackNumber() As String
        Get
            If Not IsAffected Then
                Return m_RackNumber
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_RackNumber") Then Throw New Fennoren.ExpressionFoundException("RackNumber")
                m_RackNumber = Value
                DirtyFields("RackNumber") = "RackNumber"
                AssignmentParams("@param_RackNumber") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter stores whatever Integer it is given. Nothing in this class checks the value
    ''' against another table.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_ProductCode") Then Throw New Fennoren.ExpressionFoundException("ProductCode")
                m_ProductCode = Value
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams("@param_ProductCode") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The batch setters are independent of each other: changing BatchCode does not clear or update
    ''' BatchDescription, and each setter marks only its own column as dirty.
    ''' </summary>
    Public Property BatchCode() As Integer
        Get
            If Not IsAffected Then
                Return m_BatchCode
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_BatchCode") Then Throw New Fennoren.ExpressionFoundException("BatchCode")
                m_BatchCode = Value
                DirtyFields("BatchCode") = "BatchCode"
                AssignmentParams("@param_BatchCode") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A DBNull BatchDescription on load leaves m_BatchDescription as it was, which is Nothing on a
    ''' new object.
    ''' </summary>
    Public Property BatchDescription() As String
        Get
            If Not IsAffected Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then Throw New Fennoren.ExpressionFoundException("BatchDescription")
                m_BatchDescription = Value
                DirtyFields("BatchDescription") = "BatchDescription"
                AssignmentParams("@param_BatchDescription") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A DBNull ExpiryDate on load leaves m_ExpiryDate unchanged. A new object then reports Date's
    ''' default value rather than showing that the date is missing.
    ''' </summary>
    Public Property ExpiryDate() As Date
        Get
            If Not IsAffected Then
                Return m_ExpiryDate
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_ExpiryDate") Then Throw New Fennoren.ExpressionFoundException("ExpiryDate")
                m_ExpiryDate = Value
                DirtyFields("ExpiryDate") = "ExpiryDate"
                AssignmentParams("@param_ExpiryDate") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double-typed. Any value, including 0 or a negative number, is stored and queued in
    ''' AssignmentParams unchecked.
    ''' </summary>
    Public Property SaleUnit() As Double
        Get
            If Not IsAffected Then
                Return m_SaleUnit
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_SaleUnit") Then Throw New Fennoren.ExpressionFoundException("SaleUnit")
                m_SaleUnit = Value
                DirtyFields("SaleUnit") = "SaleUnit"
                AssignmentParams("@param_SaleUnit") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    Public Property SalePrice() As Double
        Get
            If Not IsAffected Then
                Return m_SalePrice
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_SalePrice") Then Throw New Fennoren.ExpressionFoundException("SalePrice")
                m_SalePrice = Value
                DirtyFields("SalePrice") = "SalePrice"
                AssignmentParams("@param_SalePrice") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    Public Property MRP() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_MRP") Then Throw New Fennoren.ExpressionFoundException("MRP")
                m_MRP = Value
                DirtyFields("MRP") = "MRP"
                AssignmentParams("@param_MRP") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer column. Its setter follows the same order: the expression check first, then the
    ''' member, then DirtyFields, then AssignmentParams.
    ''' </summary>
    Public Property LocationID() As Integer
        Get
            If Not IsAffected Then
                Return m_LocationID
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_LocationID") Then Throw New Fennoren.ExpressionFoundException("LocationID")
                m_LocationID = Value
                DirtyFields("LocationID") = "LocationID"
                AssignmentParams("@param_LocationID") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    Public Property Attribute1() As String
        Get
            If Not IsAffected Then
                Return m_Attribute1
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_Attribute1") Then Throw New Fennoren.ExpressionFoundException("Attribute1")
                m_Attribute1 = Value
                DirtyFields("Attribute1") = "Attribute1"
                AssignmentParams("@param_Attribute1") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    Public Property Attribute2() As String
        Get
            If Not IsAffected Then
                Return m_Attribute2
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_Attribute2") Then Throw New Fennoren.ExpressionFoundException("Attribute2")
                m_Attribute2 = Value
                DirtyFields("Attribute2") = "Attribute2"
                AssignmentParams("@param_Attribute2") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as Attribute1, keyed by Attribute3.
    ''' </summary>
    Public Property Attribute3() As String
        Get
            If Not IsAffected Then
                Return m_Attribute3
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_Attribute3") Then Throw New Fennoren.ExpressionFoundException("Attribute3")
                m_Attribute3 = Value
                DirtyFields("Attribute3") = "Attribute3"
                AssignmentParams("@param_Attribute3") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as Attribute1, keyed by Attribute4.
    ''' </summary>
    Public Property Attribute4() As String
        Get
            If Not IsAffected Then
                Return m_Attribute4
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_Attribute4") Then Throw New Fennoren.ExpressionFoundException("Attribute4")
                m_Attribute4 = Value
                DirtyFields("Attribute4") = "Attribute4"
                AssignmentParams("@param_Attribute4") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as Attribute1, keyed by Attribute5.
    ''' </summary>
    Public Property Attribute5() As String
        Get
            If Not IsAffected Then
                Return m_Attribute5
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_Attribute5") Then Throw New Fennoren.ExpressionFoundException("Attribute5")
                m_Attribute5 = Value
                DirtyFields("Attribute5") = "Attribute5"
                AssignmentParams("@param_Attribute5") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double-typed, so a fractional count such as 2.5 is kept as given. No check for negative
    ''' values is made in this class.
    ''' </summary>
    Public Property CountedStock() As Double
        Get
            If Not IsAffected Then
                Return m_CountedStock
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_CountedStock") Then Throw New Fennoren.ExpressionFoundException("CountedStock")
                m_CountedStock = Value
                DirtyFields("CountedStock") = "CountedStock"
                AssignmentParams("@param_CountedStock") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer column with the same guard as the others. Setting it does not change
    ''' PurchaseTaxcode.
    ''' </summary>
    Public Property SaleTaxcode() As Integer
        Get
            If Not IsAffected Then
                Return m_SaleTaxcode
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_SaleTaxcode") Then Throw New Fennoren.ExpressionFoundException("SaleTaxcode")
                m_SaleTaxcode = Value
                DirtyFields("SaleTaxcode") = "SaleTaxcode"
                AssignmentParams("@param_SaleTaxcode") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer column, independent of SaleTaxcode. Each tax code is marked dirty and queued only
    ''' when its own setter runs.
    ''' </summary>
    Public Property PurchaseTaxcode() As Integer
        Get
            If Not IsAffected Then
                Return m_PurchaseTaxcode
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_PurchaseTaxcode") Then Throw New Fennoren.ExpressionFoundException("PurchaseTaxcode")
                m_PurchaseTaxcode = Value
                DirtyFields("PurchaseTaxcode") = "PurchaseTaxcode"
                AssignmentParams("@param_PurchaseTaxcode") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Double-typed, with the same setter rules as SaleUnit.
    ''' </summary>
    Public Property PurchaseUnit() As Double
        Get
            If Not IsAffected Then
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then Throw New Fennoren.ExpressionFoundException("PurchaseUnit")
                m_PurchaseUnit = Value
                DirtyFields("PurchaseUnit") = "PurchaseUnit"
                AssignmentParams("@param_PurchaseUnit") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property

    Public Property PurchasePrice() As Double
        Get
            If Not IsAffected Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                'Throw exception if an expression was previously specified for this field :
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then Throw New Fennoren.ExpressionFoundException("PurchasePrice")
                m_PurchasePrice = Value
                DirtyFields("PurchasePrice") = "PurchasePrice"
                AssignmentParams("@param_PurchasePrice") = Value

            Else
                Throw New NoCurrentPhysicalInventoryEntryException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Table is assigned only after MyBase.New returns. SetFieldValuesToFieldMembers uses Table in
    ''' its message for a missing column.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "PhysicalInventoryEntry"
    End Sub

#If LOCKING_ENABLED Then
    ''' <summary>
    ''' Both branches of the LOCKING_ENABLED directive declare the same signature, so callers
    ''' compile the same way either way. Condition, the connection, the transaction and
    ''' IsLockRequired are passed unchanged to the base.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
#Else
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
#End If
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Set here as in the other constructor, so Table holds PhysicalInventoryEntry whichever
        ' constructor a derived class calls.
        Table = "PhysicalInventoryEntry"
    End Sub

    ''' <summary>
    ''' Copies the current row of Reader into the backing members, going through neither the setters
    ''' nor their guards. It therefore adds nothing to DirtyFields or AssignmentParams. The reader
    ''' must already be positioned on a row. Each column is found by name with GetOrdinal, checked
    ''' with IsDBNull, then read with GetValue and converted to the member's type. The method is
    ''' Overridable, so a derived class can replace how a row is loaded.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' A DBNull column is skipped, so the member keeps what it held before. If this method
            ' runs twice on one object and the second row has a null ID, the first row's ID stays.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("InventoryNumber")) Then m_InventoryNumber = Reader.GetValue(Reader.GetOrdinal("InventoryNumber"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("RackNumber")) Then m_RackNumber = Reader.GetValue(Reader.GetOrdinal("RackNumber"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then m_BatchCode = Reader.GetValue(Reader.GetOrdinal("BatchCode"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then m_BatchDescription = Reader.GetValue(Reader.GetOrdinal("BatchDescription"))

            ' Conversion to Date happens in this assignment. A column value that cannot be
            ' converted raises an exception, which is handled by the general Catch below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then m_ExpiryDate = Reader.GetValue(Reader.GetOrdinal("ExpiryDate"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then m_SaleUnit = Reader.GetValue(Reader.GetOrdinal("SaleUnit"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then m_SalePrice = Reader.GetValue(Reader.GetOrdinal("SalePrice"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationID")) Then m_LocationID = Reader.GetValue(Reader.GetOrdinal("LocationID"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute1")) Then m_Attribute1 = Reader.GetValue(Reader.GetOrdinal("Attribute1"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute2")) Then m_Attribute2 = Reader.GetValue(Reader.GetOrdinal("Attribute2"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute3")) Then m_Attribute3 = Reader.GetValue(Reader.GetOrdinal("Attribute3"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute4")) Then m_Attribute4 = Reader.GetValue(Reader.GetOrdinal("Attribute4"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute5")) Then m_Attribute5 = Reader.GetValue(Reader.GetOrdinal("Attribute5"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("CountedStock")) Then m_CountedStock = Reader.GetValue(Reader.GetOrdinal("CountedStock"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleTaxcode")) Then m_SaleTaxcode = Reader.GetValue(Reader.GetOrdinal("SaleTaxcode"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxcode")) Then m_PurchaseTaxcode = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxcode"))

            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then m_PurchaseUnit = Reader.GetValue(Reader.GetOrdinal("PurchaseUnit"))

            ' If any assignment fails partway through, the members set earlier in this sequence
            ' keep their new values, while the later ones keep their old values.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then m_PurchasePrice = Reader.GetValue(Reader.GetOrdinal("PurchasePrice"))

        Catch ex As IndexOutOfRangeException
            ' When GetOrdinal gets a name that is not in the result set, the
            ' IndexOutOfRangeException lands here. The reader is closed before the new exception
            ' is thrown, so the caller cannot read more rows from it afterwards.
            Reader.Close()
            ' The message combines the text of the original exception with Table, which both
            ' constructors set to PhysicalInventoryEntry.
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a value that cannot be converted to a member's type, also
            ' closes the reader before the exception is thrown again to the caller.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
