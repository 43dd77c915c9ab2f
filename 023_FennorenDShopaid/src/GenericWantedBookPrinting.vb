' Wraps one row of the WantedBookPrint table as a set of typed properties on top of
' GenericWrapper, which supplies the shared state these members use: IsAffected, ExpressionParams,
' DirtyFields, AssignmentParams and Table. Data comes in through SetFieldValuesToFieldMembers,
' which copies reader columns straight into the private fields. Data goes out through the property
' setters, which store the new value and record it in DirtyFields and in AssignmentParams under an
' "@param_" key. Every getter and setter first checks IsAffected and throws
' NoCurrentWantedBookPrintingException when it is True, and a setter also refuses a field that
' already has an entry in ExpressionParams.
Imports Fennoren

''' <summary>
''' The class is MustInherit and both constructors are Protected, so only a derived class can create
''' an instance; the private members below hold that instance's column values.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericWantedBookPrinting
    Inherits GenericWrapper
#Region "Generated Code"

#Region "Field Properties"
    ''' <summary>
    ''' Holds the Productcode column as loaded or last assigned; it starts at 0 and stays 0 when the
    ''' column is NULL, because the loader skips NULL columns.
    ''' </summary>
    Private m_Productcode As Int32
    Public Property Productcode() As Int32
        Get
            ' Reads are blocked whenever the base-class flag IsAffected is True, so a caller gets
            ' an exception instead of the cached value; the same guard repeats in every getter and
            ' setter of this class.
            If Not IsAffected Then
                Return m_Productcode
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                ' A field cannot take a literal value through this setter once it has an
                ' expression parameter: if "@param_Productcode" is already in ExpressionParams,
                ' the assignment is rejected before anything changes, so the stored value,
                ' DirtyFields and AssignmentParams all stay as they were.
                If ExpressionParams.ContainsKey("@param_Productcode") Then
                    Throw New ExpressionFoundException("Productcode")
                Else
                    m_Productcode = Value
                    ' Marks the field as changed under its own name; setting it twice writes the
                    ' same key again rather than adding a second entry.
                    DirtyFields("Productcode") = "Productcode"
                    ' The parameter key is the column name with an "@param_" prefix, the same key
                    ' tested against ExpressionParams above. For example, Productcode = 42 leaves
                    ' m_Productcode at 42, DirtyFields("Productcode") = "Productcode" and
                    ' AssignmentParams("@param_Productcode") = 42.
                    AssignmentParams("@param_Productcode") = Value
                End If
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Set
    End Property

    Private m_Mfrcode As String
    Public Property Mfrcode() As String
        Get
            If Not IsAffected Then
                Return m_Mfrcode
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Mfrcode") Then
                    Throw New ExpressionFoundException("Mfrcode")
                Else
                    m_Mfrcode = Value
                    DirtyFields("Mfrcode") = "Mfrcode"
                    AssignmentParams("@param_Mfrcode") = Value
                End If
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Set
    End Property

    Private m_Divisioncode As String
    Public Property Divisioncode() As String
        Get
            If Not IsAffected Then
                Return m_Divisioncode
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Divisioncode") Then
                    Throw New ExpressionFoundException("Divisioncode")
                Else
                    m_Divisioncode = Value
                    DirtyFields("Divisioncode") = "Divisioncode"
                    AssignmentParams("@param_Divisioncode") = Value
                End If
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Set
    End Property

    Private m_Suppliercode As String
    Public Property Suppliercode() As String
        Get
            If Not IsAffected Then
                Return m_Suppliercode
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Suppliercode") Then
                    Throw New ExpressionFoundException("Suppliercode")
                Else
                    m_Suppliercode = Value
                    DirtyFields("Suppliercode") = "Suppliercode"
                    AssignmentParams("@param_Suppliercode") = Value
                End If
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Orderqty is held as a Double; a NULL column leaves it at 0, which reads the same as a stored
    ''' quantity of zero.
    ''' </summary>
    Private m_Orderqty As Double
    Public Property Orderqty() As Double
        Get
            If Not IsAffected Then
                Return m_Orderqty
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Orderqty") Then
                    Throw New ExpressionFoundException("Orderqty")
                Else
                    m_Orderqty = Value
                    DirtyFields("Orderqty") = "Orderqty"
                    AssignmentParams("@param_Orderqty") = Value
                End If
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Date member has no null state of its own. When the Lastorderdate column is NULL the loader
    ''' skips it, so a fresh instance keeps Date's default value, Date.MinValue.
    ''' </summary>
    Private m_Lastorderdate As Date
    Public Property Lastorderdate() As Date
        Get
            If Not IsAffected Then
                Return m_Lastorderdate
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Lastorderdate") Then
                    Throw New ExpressionFoundException("Lastorderdate")
                Else
                    m_Lastorderdate = Value
                    DirtyFields("Lastorderdate") = "Lastorderdate"
                    AssignmentParams("@param_Lastorderdate") = Value
                End If
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Set
    End Property

    Private m_Unit As String
    Public Property Unit() As String
        Get
            If Not IsAffected Then
                Return m_Unit
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Unit") Then
                    Throw New ExpressionFoundException("Unit")
                Else
                    m_Unit = Value
                    DirtyFields("Unit") = "Unit"
                    AssignmentParams("@param_Unit") = Value
                End If
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Set
    End Property

    Private m_Unitdescription As String
    Public Property Unitdescription() As String
        Get
            If Not IsAffected Then
                Return m_Unitdescription
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Unitdescription") Then
                    Throw New ExpressionFoundException("Unitdescription")
                Else
                    m_Unitdescription = Value
                    DirtyFields("Unitdescription") = "Unitdescription"
                    AssignmentParams("@param_Unitdescription") = Value
                End If
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Set
    End Property

    Private m_Purchaseprice As Double
    Public Property Purchaseprice() As Double
        Get
            If Not IsAffected Then
                Return m_Purchaseprice
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchaseprice") Then
                    Throw New ExpressionFoundException("Purchaseprice")
                Else
                    m_Purchaseprice = Value
                    DirtyFields("Purchaseprice") = "Purchaseprice"
                    AssignmentParams("@param_Purchaseprice") = Value
                End If
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Set
    End Property

    Private m_Purchasetax As String
    Public Property Purchasetax() As String
        Get
            If Not IsAffected Then
                Return m_Purchasetax
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Purchasetax") Then
                    Throw New ExpressionFoundException("Purchasetax")
                Else
                    m_Purchasetax = Value
                    DirtyFields("Purchasetax") = "Purchasetax"
                    AssignmentParams("@param_Purchasetax") = Value
                End If
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Set
    End Property

    Private m_MRP As Double
    Public Property MRP() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    m_MRP = Value
                    DirtyFields("MRP") = "MRP"
                    AssignmentParams("@param_MRP") = Value
                End If
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Set
    End Property

    Private m_Printeduser As String
    Public Property Printeduser() As String
        Get
            If Not IsAffected Then
                Return m_Printeduser
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Printeduser") Then
                    Throw New ExpressionFoundException("Printeduser")
                Else
                    m_Printeduser = Value
                    DirtyFields("Printeduser") = "Printeduser"
                    AssignmentParams("@param_Printeduser") = Value
                End If
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Printeddate follows the same rule as Lastorderdate: a NULL column leaves it at Date.MinValue
    ''' on a fresh instance.
    ''' </summary>
    Private m_Printeddate As Date
    Public Property Printeddate() As Date
        Get
            If Not IsAffected Then
                Return m_Printeddate
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Printeddate") Then
                    Throw New ExpressionFoundException("Printeddate")
                Else
                    m_Printeddate = Value
                    DirtyFields("Printeddate") = "Printeddate"
                    AssignmentParams("@param_Printeddate") = Value
                End If
            Else
                Throw New NoCurrentWantedBookPrintingException
            End If
        End Set
    End Property

#End Region


    ''' <summary>
    ''' Table is set only after the base constructor returns, so whatever runs inside MyBase.New
    ''' runs before Table holds "WantedBookPrint". The optional Transaction defaults to Nothing and
    ''' is passed through unchanged.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "WantedBookPrint"
    End Sub

    ''' <summary>
    ''' Works like the constructor above but also forwards Condition and IsLockRequired (default
    ''' False) to the base class; Table is again assigned after the base call.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "WantedBookPrint"
    End Sub

    ''' <summary>
    ''' Copies the current reader row into the private fields, bypassing the property setters.
    ''' Loading therefore neither checks IsAffected or ExpressionParams nor adds anything to
    ''' DirtyFields or AssignmentParams. The reader must already be positioned on a row. Columns are
    ''' found by name, so their order in the result set does not matter, but all thirteen names must
    ''' be present.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' Each column is looked up twice with GetOrdinal, once for the NULL test and once for
            ' the value. A NULL column is skipped, so the field keeps whatever it held before
            ' rather than being reset. CType converts the boxed value to the field's type, so a
            ' value that cannot become an Int32 throws here and goes to the general handler below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Mfrcode")) Then m_Mfrcode = CType(Reader.GetValue(Reader.GetOrdinal("Mfrcode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Divisioncode")) Then m_Divisioncode = CType(Reader.GetValue(Reader.GetOrdinal("Divisioncode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) Then m_Suppliercode = CType(Reader.GetValue(Reader.GetOrdinal("Suppliercode")), String)
            ' Orderqty, Purchaseprice and MRP are converted to Double whatever numeric type the
            ' column holds, so a decimal column value becomes the nearest Double.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Orderqty")) Then m_Orderqty = CType(Reader.GetValue(Reader.GetOrdinal("Orderqty")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Lastorderdate")) Then m_Lastorderdate = CType(Reader.GetValue(Reader.GetOrdinal("Lastorderdate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Unit")) Then m_Unit = CType(Reader.GetValue(Reader.GetOrdinal("Unit")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Unitdescription")) Then m_Unitdescription = CType(Reader.GetValue(Reader.GetOrdinal("Unitdescription")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseprice")) Then m_Purchaseprice = CType(Reader.GetValue(Reader.GetOrdinal("Purchaseprice")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Purchasetax")) Then m_Purchasetax = CType(Reader.GetValue(Reader.GetOrdinal("Purchasetax")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Printeduser")) Then m_Printeduser = CType(Reader.GetValue(Reader.GetOrdinal("Printeduser")), String)
            ' This is the last field read. If any earlier line throws, the fields already copied
            ' keep their new values and the rest keep their old ones, since nothing is rolled
            ' back.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Printeddate")) Then m_Printeddate = CType(Reader.GetValue(Reader.GetOrdinal("Printeddate")), Date)
        Catch ex As System.IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

#End Region

End Class
