' Maps one row of the Divisions table onto a MustInherit class: a private field per column, a
' property per field, two constructors that pass the connection and optional transaction to
' GenericWrapper and set Table, and helpers that fill or read the fields. Loading goes through
' SetFieldValuesToFieldMembers, which copies each non-NULL column from an open IDataReader into
' its field without marking anything changed. Writing goes through the property setters or
' SetProperties, which record the column name in DirtyFields and the value under "@param_" plus
' the column name in AssignmentParams; this class uses both tables but does not declare them.
' Every getter and setter refuses to run while IsAffected is True, and a setter also refuses a
' column that already has an entry in ExpressionParams. GetProperties reads values back by
' property name through reflection.
Imports System
Imports System.Data
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports Fennoren
Imports Fennoren.Win.ShopaidExceptions


'''<summary>
''' <font color="green">
''' Generic type object for Division
''' Table Definition:
''' <pre>
''' CREATE TABLE Divisions
'''           (DivisionCode NVARCHAR(6) NOT NULL
'''           ,DivisionName NVARCHAR(150) NOT NULL
'''           ,Abbreviation NVARCHAR(15) NULL
'''           ,Manufacturercode NVARCHAR(6) NULL
'''           ,Address1 NVARCHAR(80) NULL
'''           ,Address2 NVARCHAR(80) NULL
'''           ,Address3 NVARCHAR(80) NULL
'''           ,Citycode INTEGER NULL
'''           ,State NVARCHAR(80) NULL
'''           ,Pincode NVARCHAR(8) NULL
'''           ,Contactperson1 NVARCHAR(100) NULL
'''           ,Phone NVARCHAR(50) NULL
'''           ,Fax NVARCHAR(50) NULL
'''           ,Email NVARCHAR(50) NULL
'''           ,Localaddress NVARCHAR(255) NULL
'''           ,CP1Address1 NVARCHAR(100) NULL
'''           ,CP1Address2 NVARCHAR(100) NULL
'''           ,CP1Address3 NVARCHAR(100) NULL
'''           ,CP1Citycode INTEGER NULL
'''           ,CP1State NVARCHAR(50) NULL
'''           ,CP1Pincode NVARCHAR(6) NULL
'''           ,CP1Designation NVARCHAR(50) NULL
'''           ,CP1Phone NVARCHAR(50) NULL
'''           ,CP1MobileNo NVARCHAR(50) NULL
'''           ,CP1Fax NVARCHAR(50) NULL
'''           ,CP1Email NVARCHAR(50) NULL
'''           ,Contactperson2 NVARCHAR(50) NULL
'''           ,CFAgency1 NVARCHAR(80) NULL
'''           ,CFAgency2 NVARCHAR(80) NULL
'''           ,Mfrshortname NVARCHAR(12) NULL
'''           ,CP2Address1 NVARCHAR(100) NULL
'''           ,CP2Address2 NVARCHAR(100) NULL
'''           ,CP2Address3 NVARCHAR(100) NULL
'''           ,CP2citycode INTEGER NULL
'''           ,CP2State NVARCHAR(50) NULL
'''           ,CP2Pincode NVARCHAR(6) NULL
'''           ,CP2Designation NVARCHAR(50) NULL
'''           ,CP2Phone NVARCHAR(50) NULL
'''           ,CP2MobileNo NVARCHAR(50) NULL
'''           ,CP2Fax NVARCHAR(50) NULL
'''           ,CP2Email NVARCHAR(50) NULL
'''           ,CFA1Address1 NVARCHAR(100) NULL
'''           ,CFA1Address2 NVARCHAR(100) NULL
'''           ,CFA1Address3 NVARCHAR(100) NULL
'''           ,CFA1citycode INTEGER NULL
'''           ,CFA1state NVARCHAR(50) NULL
'''           ,CFA1Pincode NVARCHAR(6) NULL
'''           ,CFA1Phone NVARCHAR(50) NULL
'''           ,CFA1MobileNo NVARCHAR(50) NULL
'''           ,CFA1Fax NVARCHAR(50) NULL
'''           ,CFA1Email NVARCHAR(50) NULL
'''           ,CFA2Address1 NVARCHAR(100) NULL
'''           ,CFA2Address2 NVARCHAR(100) NULL
'''           ,CFA2Address3 NVARCHAR(100) NULL
'''           ,CFA2Citycode INTEGER NULL
'''           ,CFA2State NVARCHAR(50) NULL
'''           ,CFA2Pincode NVARCHAR(6) NULL
'''           ,CFA2Phone NVARCHAR(50) NULL
'''           ,CFA2MobileNo NVARCHAR(50) NULL
'''           ,CFA2Fax NVARCHAR(50) NULL
'''           ,CFA2Email NVARCHAR(50) NULL
'''           ,StockToSaleRatio NUMERIC(10,3) NULL
'''           ,GodownNumber NUMERIC(10,3) NULL
'''           ,CreationDate DATETIME NULL
'''           ,ModifiedDate DATETIME NULL
'''           ,CreatedbyUser NVARCHAR(20) NULL
'''           ,ModifiedbyUser NVARCHAR(20) NULL
'''           ,Importeddate DATETIME NULL
'''           ,IsImported BIT NULL
'''           ,FileName NVARCHAR(100) NULL
'''           ,isActive BIT NULL
'''           ,DirectStockist BIT NULL
'''           ,LocationId INTEGER NULL
'''           ,RackCode INTEGER NULL
'''           ,ExpiryDays INTEGER NULL
'''           ,NonMovingDays1 INTEGER NULL
'''           ,NonMovingDays2 INTEGER NULL
'''           ,ROPRatio NUMERIC(10,3) NULL
'''           ,BeforeExpiryDamageDays INTEGER NULL
'''           ,AfterExpiryDamageDays INTEGER NULL
'''           ,OldCode NVARCHAR(6) NULL
'''           ,Password NVARCHAR(50) NULL
'''           ,PrintFormat NVARCHAR(50) NULL
'''           ,ExpiryDaysofStockSale INTEGER NULL
'''           ,DivisionGroupCode INTEGER NULL
'''           ,MasterId INTEGER NULL
'''           ,DivisionSalesRep INTEGER NULL
'''           ,SalesRepContactNo NVARCHAR(30) NULL
'''           ,AllowExpiryClaim BIT NULL
'''           ,OperatingDate DATETIME NULL
'''           ,ShowBillMessage BIT NULL
'''           ,BillMessage NVARCHAR(200) NULL
'''           ,PrinterName NVARCHAR(200) NULL
'''           ,PrintOption TINYINT NULL
''' )
''' </pre>
''' </font>
'''</summary>
<Serializable()> _
Public MustInherit Class GenericDivision

    Inherits GenericWrapper

    'Private fields declaration starts here
    ''' <summary>Primary , Type: NVARCHAR, Length: 6 </summary>
    Private m_DivisionCode As String
    ''' <summary>Type: NVARCHAR, Length: 150 </summary>
    Private m_DivisionName As String
    ''' <summary>Type: NVARCHAR, Length: 15 </summary>
    Private m_Abbreviation As String
    ''' <summary>Type: NVARCHAR, Length: 6 </summary>
    Private m_Manufacturercode As String
    ''' <summary>Type: NVARCHAR, Length: 80 </summary>
    Private m_Address1 As String
    ''' <summary>Type: NVARCHAR, Length: 80 </summary>
    Private m_Address2 As String
    ''' <summary>Type: NVARCHAR, Length: 80 </summary>
    Private m_Address3 As String
    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Private m_Citycode As Integer
    ''' <summary>Type: NVARCHAR, Length: 80 </summary>
    Private m_State As String
    ''' <summary>Type: NVARCHAR, Length: 8 </summary>
    Private m_Pincode As String
    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Private m_Contactperson1 As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_Phone As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_Fax As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_Email As String
    ''' <summary>Type: NVARCHAR, Length: 255 </summary>
    Private m_Localaddress As String
    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Private m_CP1Address1 As String
    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Private m_CP1Address2 As String
    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Private m_CP1Address3 As String
    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Private m_CP1Citycode As Integer
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CP1State As String
    ''' <summary>Type: NVARCHAR, Length: 6 </summary>
    Private m_CP1Pincode As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CP1Designation As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CP1Phone As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CP1MobileNo As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CP1Fax As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CP1Email As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_Contactperson2 As String
    ''' <summary>Type: NVARCHAR, Length: 80 </summary>
    Private m_CFAgency1 As String
    ''' <summary>Type: NVARCHAR, Length: 80 </summary>
    Private m_CFAgency2 As String
    ''' <summary>Type: NVARCHAR, Length: 12 </summary>
    Private m_Mfrshortname As String
    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Private m_CP2Address1 As String
    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Private m_CP2Address2 As String
    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Private m_CP2Address3 As String
    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Private m_CP2citycode As Integer
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CP2State As String
    ''' <summary>Type: NVARCHAR, Length: 6 </summary>
    Private m_CP2Pincode As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CP2Designation As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CP2Phone As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CP2MobileNo As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CP2Fax As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CP2Email As String
    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Private m_CFA1Address1 As String
    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Private m_CFA1Address2 As String
    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Private m_CFA1Address3 As String
    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Private m_CFA1citycode As Integer
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CFA1state As String
    ''' <summary>Type: NVARCHAR, Length: 6 </summary>
    Private m_CFA1Pincode As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CFA1Phone As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CFA1MobileNo As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CFA1Fax As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CFA1Email As String
    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Private m_CFA2Address1 As String
    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Private m_CFA2Address2 As String
    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Private m_CFA2Address3 As String
    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Private m_CFA2Citycode As Integer
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CFA2State As String
    ''' <summary>Type: NVARCHAR, Length: 6 </summary>
    Private m_CFA2Pincode As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CFA2Phone As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CFA2MobileNo As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CFA2Fax As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_CFA2Email As String
    ''' <summary>Type: NUMERIC, Length: 5 </summary>
    Private m_StockToSaleRatio As Double
    ''' <summary>Type: NUMERIC, Length: 5 </summary>
    Private m_GodownNumber As Double
    ''' <summary>Type: DATETIME, Length: 8 </summary>
    Private m_CreationDate As Date
    ''' <summary>Type: DATETIME, Length: 8 </summary>
    Private m_ModifiedDate As Date
    ''' <summary>Type: NVARCHAR, Length: 20 </summary>
    Private m_CreatedbyUser As String
    ''' <summary>Type: NVARCHAR, Length: 20 </summary>
    Private m_ModifiedbyUser As String
    ''' <summary>Type: DATETIME, Length: 8 </summary>
    Private m_Importeddate As Date
    ''' <summary>Type: BIT, Length: 1 </summary>
    Private m_IsImported As Boolean
    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Private m_FileName As String
    ''' <summary>Type: BIT, Length: 1 </summary>
    Private m_isActive As Boolean
    ''' <summary>Type: BIT, Length: 1 </summary>
    Private m_DirectStockist As Boolean
    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Private m_LocationId As Integer
    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Private m_RackCode As Integer
    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Private m_ExpiryDays As Integer
    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Private m_NonMovingDays1 As Integer
    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Private m_NonMovingDays2 As Integer
    ''' <summary>Type: NUMERIC, Length: 5 </summary>
    Private m_ROPRatio As Double
    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Private m_BeforeExpiryDamageDays As Integer
    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Private m_AfterExpiryDamageDays As Integer
    ''' <summary>Type: NVARCHAR, Length: 6 </summary>
    Private m_OldCode As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_Password As String
    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Private m_PrintFormat As String
    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Private m_ExpiryDaysofStockSale As Integer
    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Private m_DivisionGroupCode As Integer
    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Private m_MasterId As Integer
    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Private m_DivisionSalesRep As Integer
    ''' <summary>Type: NVARCHAR, Length: 30 </summary>
    Private m_SalesRepContactNo As String
    ''' <summary>Type: BIT, Length: 1 </summary>
    Private m_AllowExpiryClaim As Boolean
    ''' <summary>Type: DATETIME, Length: 8 </summary>
    Private m_OperatingDate As Date
    ''' <summary>Type: BIT, Length: 1 </summary>
    Private m_ShowBillMessage As Boolean
    ''' <summary>Type: NVARCHAR, Length: 200 </summary>
    Private m_BillMessage As String
    ''' <summary>Type: NVARCHAR, Length: 200 </summary>
    Private m_PrinterName As String
    ''' <summary>Type: TINYINT, Length: 1 </summary>
    Private m_PrintOption As Byte

    'Public properties declaration starts here
    ''' <summary>Primary , Type: NVARCHAR, Length: 6 </summary>
    Public Property DivisionCode() As [String]
        Get
            ' Reads are gated the same way as writes: while IsAffected is True the stored code is
            ' never returned and NoCurrentDivisionException is raised instead, so a caller must
            ' have IsAffected False before reading any value of this class.
            If Not Me.IsAffected Then 
                ' The value is whatever SetFieldValuesToFieldMembers last loaded or the setter
                ' last stored; an object that has had neither returns Nothing here.
                Return m_DivisionCode
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            ' The gate is checked before anything changes, so a refused write leaves the field,
            ' DirtyFields and AssignmentParams exactly as they were.
            If Not Me.IsAffected Then 
                ' A column takes either a plain value or an entry in ExpressionParams through this
                ' setter, not both: once "@param_DivisionCode" is present there, every later
                ' assignment throws ExpressionFoundException naming the property and nothing is
                ' recorded.
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New Fennoren.ExpressionFoundException("DivisionCode")
                Else
                    ' The field is written first, so the getter shows the new value at once. The
                    ' setter neither trims nor checks length, so a code longer than the six
                    ' characters of the column is accepted here.
                    m_DivisionCode = value
                    ' The key and the stored text are both the column name, and the same key is
                    ' used on every call, so repeated assignments keep pointing at one entry.
                    DirtyFields("DivisionCode") = "DivisionCode"
                    ' The parameter name is "@param_" followed by the exact column spelling; a
                    ' later assignment overwrites the earlier value under the same key, so the
                    ' entry always holds the last value set.
                    AssignmentParams("@param_DivisionCode") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 150 </summary>
    Public Property DivisionName() As [String]
        Get
            ' DivisionName is NOT NULL in the table definition, yet this getter returns Nothing
            ' for an object that has not been loaded or assigned, because nothing in this class
            ' supplies a default.
            If Not Me.IsAffected Then 
                Return m_DivisionName
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_DivisionName") Then
                    Throw New Fennoren.ExpressionFoundException("DivisionName")
                Else
                    ' Nothing is accepted as a value; neither the NOT NULL rule nor the
                    ' 150-character limit of the column is enforced in this class.
                    m_DivisionName = value
                    DirtyFields("DivisionName") = "DivisionName"
                    AssignmentParams("@param_DivisionName") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 15 </summary>
    Public Property Abbreviation() As [String]
        Get
            ' Like every getter here, this one has no side effects: reading does not add the
            ' column to DirtyFields or AssignmentParams.
            If Not Me.IsAffected Then 
                Return m_Abbreviation
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                ' The key checked is the same "@param_Abbreviation" that the assignment below
                ' writes into AssignmentParams, so ExpressionParams and AssignmentParams use one
                ' naming scheme per column.
                If ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New Fennoren.ExpressionFoundException("Abbreviation")
                Else
                    m_Abbreviation = value
                    DirtyFields("Abbreviation") = "Abbreviation"
                    AssignmentParams("@param_Abbreviation") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 6 </summary>
    Public Property Manufacturercode() As [String]
        Get
            If Not Me.IsAffected Then 
                ' Returns the loaded string as it came from the reader; the loader does not trim,
                ' so any trailing spaces stored in the row are kept.
                Return m_Manufacturercode
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Manufacturercode") Then
                    Throw New Fennoren.ExpressionFoundException("Manufacturercode")
                Else
                    ' Only six characters fit the column, but this setter still keeps a longer
                    ' string in the field and in AssignmentParams.
                    m_Manufacturercode = value
                    DirtyFields("Manufacturercode") = "Manufacturercode"
                    AssignmentParams("@param_Manufacturercode") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 80 </summary>
    Public Property Address1() As [String]
        Get
            ' Address1, Address2 and Address3 are three separate 80-character columns; no getter
            ' joins them, so a caller needing the whole address must concatenate them and treat
            ' Nothing as empty.
            If Not Me.IsAffected Then 
                Return m_Address1
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Address1") Then
                    Throw New Fennoren.ExpressionFoundException("Address1")
                Else
                    ' Setting Address1 marks only Address1; the other address lines are added to
                    ' DirtyFields only when they are assigned as well.
                    m_Address1 = value
                    DirtyFields("Address1") = "Address1"
                    AssignmentParams("@param_Address1") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 80 </summary>
    Public Property Address2() As [String]
        Get
            If Not Me.IsAffected Then 
                ' A NULL Address2 in the row leaves this field unchanged during load, so on a
                ' fresh object it reads as Nothing rather than an empty string.
                Return m_Address2
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                ' With IsAffected False but an expression registered for Address2, the exception
                ' names the property, which lets a caller tell this refusal from the
                ' NoCurrentDivisionException raised by the outer check.
                If ExpressionParams.ContainsKey("@param_Address2") Then
                    Throw New Fennoren.ExpressionFoundException("Address2")
                Else
                    m_Address2 = value
                    DirtyFields("Address2") = "Address2"
                    AssignmentParams("@param_Address2") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 80 </summary>
    Public Property Address3() As [String]
        Get
            ' When IsAffected is True the Else branch throws before the field is touched; no path
            ' returns a default value in its place.
            If Not Me.IsAffected Then 
                Return m_Address3
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Address3") Then
                    Throw New Fennoren.ExpressionFoundException("Address3")
                Else
                    ' An empty string and Nothing are stored exactly as given, so the two stay
                    ' distinct in the field and in AssignmentParams.
                    m_Address3 = value
                    DirtyFields("Address3") = "Address3"
                    AssignmentParams("@param_Address3") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Public Property Citycode() As Integer
        Get
            ' Citycode is an Integer, so a NULL in the row cannot be held: the field keeps 0 on a
            ' new object, or its earlier value, and a caller cannot tell a NULL column from a
            ' stored 0 through this getter.
            If Not Me.IsAffected Then 
                Return m_Citycode
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Citycode") Then
                    Throw New Fennoren.ExpressionFoundException("Citycode")
                Else
                    m_Citycode = value
                    DirtyFields("Citycode") = "Citycode"
                    ' The value goes into AssignmentParams boxed as an Integer; assigning 0, for
                    ' example, records 0 under "@param_Citycode", not a NULL.
                    AssignmentParams("@param_Citycode") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 80 </summary>
    Public Property [State]() As [String]
        Get
            ' The brackets in the declaration only escape the identifier: the property is named
            ' State, which is the name GetProperties looks up by reflection and the column name
            ' the loader reads.
            If Not Me.IsAffected Then 
                Return m_State
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_State") Then
                    ' The exception argument is the bare "State", the same text as the DirtyFields
                    ' key and the column in the table definition.
                    Throw New Fennoren.ExpressionFoundException("State")
                Else
                    m_State = value
                    DirtyFields("State") = "State"
                    AssignmentParams("@param_State") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 8 </summary>
    Public Property Pincode() As [String]
        Get
            ' Pincode allows eight characters, while the CP1, CP2, CFA1 and CFA2 pincode columns
            ' allow six, so a value copied from here into one of those may not fit.
            If Not Me.IsAffected Then 
                Return m_Pincode
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Pincode") Then
                    Throw New Fennoren.ExpressionFoundException("Pincode")
                Else
                    ' Kept as a string, so leading zeros in a value such as "012345" survive in
                    ' the field and in AssignmentParams.
                    m_Pincode = value
                    DirtyFields("Pincode") = "Pincode"
                    AssignmentParams("@param_Pincode") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Public Property Contactperson1() As [String]
        Get
            ' Contactperson1 holds up to 100 characters, twice the 50 allowed for Contactperson2,
            ' although both follow the same getter rules.
            If Not Me.IsAffected Then 
                Return m_Contactperson1
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Contactperson1") Then
                    Throw New Fennoren.ExpressionFoundException("Contactperson1")
                Else
                    ' The name is kept exactly as passed; this setter does not check it against
                    ' related columns such as CP1Designation.
                    m_Contactperson1 = value
                    DirtyFields("Contactperson1") = "Contactperson1"
                    AssignmentParams("@param_Contactperson1") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property Phone() As [String]
        Get
            ' Phone is kept as text, so formatting characters such as spaces, dashes or a leading
            ' plus sign read back unchanged.
            If Not Me.IsAffected Then 
                Return m_Phone
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Phone") Then
                    Throw New Fennoren.ExpressionFoundException("Phone")
                Else
                    ' No pattern check is applied; any string, including one longer than the
                    ' 50-character column, is accepted by this setter.
                    m_Phone = value
                    DirtyFields("Phone") = "Phone"
                    AssignmentParams("@param_Phone") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property Fax() As [String]
        Get
            ' Reads fail with NoCurrentDivisionException whenever IsAffected is True, even for an
            ' optional column like Fax that may be NULL in the row.
            If Not Me.IsAffected Then 
                Return m_Fax
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Fax") Then
                    Throw New Fennoren.ExpressionFoundException("Fax")
                Else
                    ' Assigning Nothing still marks Fax in DirtyFields and records Nothing as its
                    ' parameter value.
                    m_Fax = value
                    DirtyFields("Fax") = "Fax"
                    AssignmentParams("@param_Fax") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property Email() As [String]
        Get
            ' Email is NVARCHAR(50) and no address format is enforced by this class; whatever the
            ' row or a setter supplied is returned.
            If Not Me.IsAffected Then 
                Return m_Email
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Email") Then
                    ' Raised only because the ExpressionParams key exists; the incoming value is
                    ' never compared, so even a value equal to the current one is refused once an
                    ' expression is present.
                    Throw New Fennoren.ExpressionFoundException("Email")
                Else
                    m_Email = value
                    DirtyFields("Email") = "Email"
                    AssignmentParams("@param_Email") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 255 </summary>
    Public Property Localaddress() As [String]
        Get
            ' Localaddress is the widest address column at 255 characters and is independent of
            ' the three 80-character Address lines.
            If Not Me.IsAffected Then 
                Return m_Localaddress
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Localaddress") Then
                    Throw New Fennoren.ExpressionFoundException("Localaddress")
                Else
                    ' Each assignment replaces the previous text completely; there is no appending
                    ' to an existing address.
                    m_Localaddress = value
                    DirtyFields("Localaddress") = "Localaddress"
                    AssignmentParams("@param_Localaddress") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Public Property CP1Address1() As [String]
        Get
            ' The CP1 columns (address lines, city code, state, pincode, designation, phone,
            ' mobile, fax, email) are independent fields; reading one neither loads nor checks the
            ' others.
            If Not Me.IsAffected Then 
                Return m_CP1Address1
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP1Address1") Then
                    Throw New Fennoren.ExpressionFoundException("CP1Address1")
                Else
                    ' Setting a CP1 column marks only that column, so a caller changing a whole
                    ' CP1 address must assign each line it wants recorded.
                    m_CP1Address1 = value
                    DirtyFields("CP1Address1") = "CP1Address1"
                    AssignmentParams("@param_CP1Address1") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Public Property CP1Address2() As [String]
        Get
            If Not Me.IsAffected Then 
                ' A NULL CP1Address2 leaves Nothing here on a freshly created object, because the
                ' loader skips NULL columns instead of writing an empty value.
                Return m_CP1Address2
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                ' The check uses the literal key "@param_CP1Address2"; the property name, this
                ' key, the DirtyFields key and the exception argument must all stay in step if the
                ' column is ever renamed.
                If ExpressionParams.ContainsKey("@param_CP1Address2") Then
                    Throw New Fennoren.ExpressionFoundException("CP1Address2")
                Else
                    m_CP1Address2 = value
                    DirtyFields("CP1Address2") = "CP1Address2"
                    AssignmentParams("@param_CP1Address2") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Public Property CP1Address3() As [String]
        Get
            ' The getter only returns the field when IsAffected is False; otherwise it throws
            ' instead of returning whatever value was last loaded.
            If Not Me.IsAffected Then 
                Return m_CP1Address3
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP1Address3") Then
                    Throw New Fennoren.ExpressionFoundException("CP1Address3")
                Else
                    m_CP1Address3 = value
                    DirtyFields("CP1Address3") = "CP1Address3"
                    ' AssignmentParams now holds the new value even if it equals the one loaded
                    ' from the row; no comparison is made to skip unchanged values.
                    AssignmentParams("@param_CP1Address3") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Public Property CP1Citycode() As Integer
        Get
            ' An Integer, so a NULL CP1Citycode loads as 0 on a new object, the same value an
            ' unset city code returns.
            If Not Me.IsAffected Then 
                Return m_CP1Citycode
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP1Citycode") Then
                    Throw New Fennoren.ExpressionFoundException("CP1Citycode")
                Else
                    m_CP1Citycode = value
                    DirtyFields("CP1Citycode") = "CP1Citycode"
                    ' Stored boxed as an Integer; setting 42, for example, records 42 under
                    ' "@param_CP1Citycode" after "CP1Citycode" has been marked in DirtyFields.
                    AssignmentParams("@param_CP1Citycode") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CP1State() As [String]
        Get
            ' CP1State allows 50 characters, fewer than the 80 of the division-level State column.
            If Not Me.IsAffected Then 
                Return m_CP1State
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP1State") Then
                    Throw New Fennoren.ExpressionFoundException("CP1State")
                Else
                    ' The value is not validated against State or any list of states; it is stored
                    ' exactly as given.
                    m_CP1State = value
                    DirtyFields("CP1State") = "CP1State"
                    AssignmentParams("@param_CP1State") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 6 </summary>
    Public Property CP1Pincode() As [String]
        Get
            ' CP1Pincode is NVARCHAR(6), two characters shorter than Pincode, so an
            ' eight-character code read from Pincode would not fit here.
            If Not Me.IsAffected Then 
                Return m_CP1Pincode
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP1Pincode") Then
                    Throw New Fennoren.ExpressionFoundException("CP1Pincode")
                Else
                    m_CP1Pincode = value
                    DirtyFields("CP1Pincode") = "CP1Pincode"
                    ' The string is recorded unchanged, including leading zeros and any spaces.
                    AssignmentParams("@param_CP1Pincode") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CP1Designation() As [String]
        Get
            ' Designation is free text of up to 50 characters; the getter neither trims nor maps
            ' it.
            If Not Me.IsAffected Then 
                Return m_CP1Designation
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP1Designation") Then
                    Throw New Fennoren.ExpressionFoundException("CP1Designation")
                Else
                    ' Assigning here does not touch Contactperson1; the designation and the person
                    ' are independent columns.
                    m_CP1Designation = value
                    DirtyFields("CP1Designation") = "CP1Designation"
                    AssignmentParams("@param_CP1Designation") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CP1Phone() As [String]
        Get
            ' CP1Phone and CP1MobileNo are separate 50-character columns; neither getter falls
            ' back to the other when one is Nothing.
            If Not Me.IsAffected Then 
                Return m_CP1Phone
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP1Phone") Then
                    Throw New Fennoren.ExpressionFoundException("CP1Phone")
                Else
                    ' The field is written, then "CP1Phone" is marked, then the parameter is
                    ' stored, in the same fixed order every setter uses.
                    m_CP1Phone = value
                    DirtyFields("CP1Phone") = "CP1Phone"
                    AssignmentParams("@param_CP1Phone") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CP1MobileNo() As [String]
        Get
            ' A NULL CP1MobileNo in the row is not turned into an empty string; the field keeps
            ' its previous content.
            If Not Me.IsAffected Then 
                Return m_CP1MobileNo
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP1MobileNo") Then
                    ' Thrown before the field is written, so m_CP1MobileNo still reads as its old
                    ' value afterwards.
                    Throw New Fennoren.ExpressionFoundException("CP1MobileNo")
                Else
                    m_CP1MobileNo = value
                    DirtyFields("CP1MobileNo") = "CP1MobileNo"
                    AssignmentParams("@param_CP1MobileNo") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CP1Fax() As [String]
        Get
            ' Returns Nothing until a non-NULL CP1Fax has been loaded or a value assigned.
            If Not Me.IsAffected Then 
                Return m_CP1Fax
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP1Fax") Then
                    Throw New Fennoren.ExpressionFoundException("CP1Fax")
                Else
                    m_CP1Fax = value
                    DirtyFields("CP1Fax") = "CP1Fax"
                    ' Only the latest value is kept under "@param_CP1Fax"; two assignments in a
                    ' row leave just the second.
                    AssignmentParams("@param_CP1Fax") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CP1Email() As [String]
        Get
            ' CP1Email is limited to 50 characters in the table; the getter returns the stored
            ' text with no parsing.
            If Not Me.IsAffected Then 
                Return m_CP1Email
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP1Email") Then
                    ' Once ExpressionParams holds "@param_CP1Email", every assignment to CP1Email
                    ' throws for as long as that entry remains.
                    Throw New Fennoren.ExpressionFoundException("CP1Email")
                Else
                    m_CP1Email = value
                    DirtyFields("CP1Email") = "CP1Email"
                    AssignmentParams("@param_CP1Email") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property Contactperson2() As [String]
        Get
            ' Contactperson2 sits between the CP1 columns and the agency columns, matching its
            ' position in the table definition rather than next to the CP2 columns.
            If Not Me.IsAffected Then 
                Return m_Contactperson2
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Contactperson2") Then
                    Throw New Fennoren.ExpressionFoundException("Contactperson2")
                Else
                    ' Up to 50 characters fit the column, half of what Contactperson1 allows; the
                    ' setter does not truncate a longer name.
                    m_Contactperson2 = value
                    DirtyFields("Contactperson2") = "Contactperson2"
                    AssignmentParams("@param_Contactperson2") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 80 </summary>
    Public Property CFAgency1() As [String]
        Get
            ' CFAgency1 and CFAgency2 are 80-character names; the CFA1 and CFA2 address and
            ' contact columns further down are separate fields that this getter does not read.
            If Not Me.IsAffected Then 
                Return m_CFAgency1
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFAgency1") Then
                    Throw New Fennoren.ExpressionFoundException("CFAgency1")
                Else
                    ' Changing the agency name neither clears nor marks the CFA1 columns; each
                    ' must be assigned on its own.
                    m_CFAgency1 = value
                    DirtyFields("CFAgency1") = "CFAgency1"
                    AssignmentParams("@param_CFAgency1") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 80 </summary>
    Public Property CFAgency2() As [String]
        Get
            ' While IsAffected is True even a column that is NULL in the row cannot be read; the
            ' getter throws before looking at the field.
            If Not Me.IsAffected Then 
                Return m_CFAgency2
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFAgency2") Then
                    ' Refusal is per column: an expression registered for CFAgency1 does not block
                    ' assignments to CFAgency2.
                    Throw New Fennoren.ExpressionFoundException("CFAgency2")
                Else
                    m_CFAgency2 = value
                    DirtyFields("CFAgency2") = "CFAgency2"
                    AssignmentParams("@param_CFAgency2") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 12 </summary>
    Public Property Mfrshortname() As [String]
        Get
            ' Mfrshortname is NVARCHAR(12) and separate from Manufacturercode; neither getter
            ' derives its value from the other.
            If Not Me.IsAffected Then 
                Return m_Mfrshortname
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Mfrshortname") Then
                    Throw New Fennoren.ExpressionFoundException("Mfrshortname")
                Else
                    ' A string of 13 or more characters is still accepted by this setter although
                    ' the column holds 12.
                    m_Mfrshortname = value
                    DirtyFields("Mfrshortname") = "Mfrshortname"
                    AssignmentParams("@param_Mfrshortname") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Public Property CP2Address1() As [String]
        Get
            ' The CP2 columns mirror the CP1 set, with the same 100-character address lines and
            ' the same gate on every read.
            If Not Me.IsAffected Then 
                Return m_CP2Address1
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP2Address1") Then
                    Throw New Fennoren.ExpressionFoundException("CP2Address1")
                Else
                    ' Only CP2Address1 is marked; the sibling CP2 address lines stay out of
                    ' DirtyFields unless assigned too.
                    m_CP2Address1 = value
                    DirtyFields("CP2Address1") = "CP2Address1"
                    AssignmentParams("@param_CP2Address1") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Public Property CP2Address2() As [String]
        Get
            If Not Me.IsAffected Then 
                ' A later load of a non-NULL CP2Address2 overwrites an assigned value in the
                ' field, but not its AssignmentParams entry, so the two can then differ.
                Return m_CP2Address2
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                ' A key check, not a value check: the mere presence of "@param_CP2Address2"
                ' decides whether the assignment is refused.
                If ExpressionParams.ContainsKey("@param_CP2Address2") Then
                    Throw New Fennoren.ExpressionFoundException("CP2Address2")
                Else
                    m_CP2Address2 = value
                    DirtyFields("CP2Address2") = "CP2Address2"
                    AssignmentParams("@param_CP2Address2") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Public Property CP2Address3() As [String]
        Get
            ' Throws rather than returns when IsAffected is True, so code that reads every
            ' property in turn, as GetProperties can, stops at the first one it reads in that
            ' state.
            If Not Me.IsAffected Then 
                Return m_CP2Address3
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP2Address3") Then
                    Throw New Fennoren.ExpressionFoundException("CP2Address3")
                Else
                    ' Stored unchanged; the setter does not compare it with CP2Address1 or
                    ' CP2Address2.
                    m_CP2Address3 = value
                    DirtyFields("CP2Address3") = "CP2Address3"
                    AssignmentParams("@param_CP2Address3") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Public Property CP2citycode() As Integer
        Get
            ' The lower-case "citycode" spelling follows the table definition; reflection lookups
            ' in GetProperties are case-sensitive, so a key "CP2Citycode" would not find this
            ' property.
            If Not Me.IsAffected Then 
                Return m_CP2citycode
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP2citycode") Then
                    Throw New Fennoren.ExpressionFoundException("CP2citycode")
                Else
                    m_CP2citycode = value
                    ' The DirtyFields key keeps the same lower-case spelling, "CP2citycode",
                    ' matching the column name the loader reads.
                    DirtyFields("CP2citycode") = "CP2citycode"
                    AssignmentParams("@param_CP2citycode") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CP2State() As [String]
        Get
            ' An unset CP2State reads as Nothing; the loader never substitutes State or CP1State
            ' for it.
            If Not Me.IsAffected Then 
                Return m_CP2State
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP2State") Then
                    Throw New Fennoren.ExpressionFoundException("CP2State")
                Else
                    ' Any string is accepted, including one longer than the 50-character column.
                    m_CP2State = value
                    DirtyFields("CP2State") = "CP2State"
                    AssignmentParams("@param_CP2State") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 6 </summary>
    Public Property CP2Pincode() As [String]
        Get
            ' Six characters in the table, the same as CP1Pincode and shorter than Pincode's
            ' eight.
            If Not Me.IsAffected Then 
                Return m_CP2Pincode
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP2Pincode") Then
                    Throw New Fennoren.ExpressionFoundException("CP2Pincode")
                Else
                    m_CP2Pincode = value
                    DirtyFields("CP2Pincode") = "CP2Pincode"
                    ' Kept as text, so a value like "000123" is recorded with its zeros.
                    AssignmentParams("@param_CP2Pincode") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CP2Designation() As [String]
        Get
            ' Returns the 50-character designation as loaded; no lookup into another table happens
            ' here.
            If Not Me.IsAffected Then 
                Return m_CP2Designation
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP2Designation") Then
                    Throw New Fennoren.ExpressionFoundException("CP2Designation")
                Else
                    ' Independent of Contactperson2, so designation and name can be assigned in
                    ' either order.
                    m_CP2Designation = value
                    DirtyFields("CP2Designation") = "CP2Designation"
                    AssignmentParams("@param_CP2Designation") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CP2Phone() As [String]
        Get
            ' Reading CP2Phone never marks it dirty; only the setter and SetProperties add entries
            ' to DirtyFields.
            If Not Me.IsAffected Then 
                Return m_CP2Phone
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP2Phone") Then
                    Throw New Fennoren.ExpressionFoundException("CP2Phone")
                Else
                    ' No normalisation of digits or separators is done before the value goes into
                    ' AssignmentParams.
                    m_CP2Phone = value
                    DirtyFields("CP2Phone") = "CP2Phone"
                    AssignmentParams("@param_CP2Phone") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CP2MobileNo() As [String]
        Get
            ' NULL in the row leaves this field at its earlier value, which is Nothing on a new
            ' object.
            If Not Me.IsAffected Then 
                Return m_CP2MobileNo
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP2MobileNo") Then
                    ' The argument "CP2MobileNo" is the property name, which here is also the
                    ' column name.
                    Throw New Fennoren.ExpressionFoundException("CP2MobileNo")
                Else
                    m_CP2MobileNo = value
                    DirtyFields("CP2MobileNo") = "CP2MobileNo"
                    AssignmentParams("@param_CP2MobileNo") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CP2Fax() As [String]
        Get
            ' The only condition on reads is IsAffected; ExpressionParams has no effect on any
            ' getter.
            If Not Me.IsAffected Then 
                Return m_CP2Fax
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP2Fax") Then
                    Throw New Fennoren.ExpressionFoundException("CP2Fax")
                Else
                    ' Replaces the field outright; assigning Nothing after a load discards the
                    ' loaded fax number from the object.
                    m_CP2Fax = value
                    DirtyFields("CP2Fax") = "CP2Fax"
                    AssignmentParams("@param_CP2Fax") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CP2Email() As [String]
        Get
            ' The division, CP1, CP2, CFA1 and CFA2 email columns are all NVARCHAR(50) and behave
            ' alike here.
            If Not Me.IsAffected Then 
                Return m_CP2Email
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CP2Email") Then
                    Throw New Fennoren.ExpressionFoundException("CP2Email")
                Else
                    ' The value is recorded for CP2Email only; it is not copied to any other email
                    ' column.
                    m_CP2Email = value
                    DirtyFields("CP2Email") = "CP2Email"
                    AssignmentParams("@param_CP2Email") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Public Property CFA1Address1() As [String]
        Get
            ' CFA1 columns are read independently of CFAgency1; nothing in this class links the
            ' agency name to its address or contacts.
            If Not Me.IsAffected Then 
                Return m_CFA1Address1
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA1Address1") Then
                    Throw New Fennoren.ExpressionFoundException("CFA1Address1")
                Else
                    ' The column holds 100 characters, more than the 80 of the agency name column.
                    m_CFA1Address1 = value
                    DirtyFields("CFA1Address1") = "CFA1Address1"
                    AssignmentParams("@param_CFA1Address1") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Public Property CFA1Address2() As [String]
        Get
            If Not Me.IsAffected Then 
                ' Returns the loaded value or Nothing; an empty string appears only if the row or
                ' a caller stored one.
                Return m_CFA1Address2
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                ' Thrown before any state changes, so a caller that catches it can go on setting
                ' other properties.
                If ExpressionParams.ContainsKey("@param_CFA1Address2") Then
                    Throw New Fennoren.ExpressionFoundException("CFA1Address2")
                Else
                    m_CFA1Address2 = value
                    DirtyFields("CFA1Address2") = "CFA1Address2"
                    AssignmentParams("@param_CFA1Address2") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Public Property CFA1Address3() As [String]
        Get
            ' Both refused reads and refused writes raise NoCurrentDivisionException, so the
            ' exception type alone does not tell a caller which of the two was blocked.
            If Not Me.IsAffected Then 
                Return m_CFA1Address3
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA1Address3") Then
                    Throw New Fennoren.ExpressionFoundException("CFA1Address3")
                Else
                    ' The third address line is marked on its own; leaving it unassigned keeps it
                    ' out of DirtyFields.
                    m_CFA1Address3 = value
                    DirtyFields("CFA1Address3") = "CFA1Address3"
                    AssignmentParams("@param_CFA1Address3") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Public Property CFA1citycode() As Integer
        Get
            ' Lower-case "citycode" here, while CFA2Citycode uses a capital C; property, column
            ' and parameter names each keep the table's spelling, so any lookup by name must match
            ' it exactly.
            If Not Me.IsAffected Then 
                Return m_CFA1citycode
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA1citycode") Then
                    Throw New Fennoren.ExpressionFoundException("CFA1citycode")
                Else
                    m_CFA1citycode = value
                    DirtyFields("CFA1citycode") = "CFA1citycode"
                    ' The boxed Integer goes in under "@param_CFA1citycode", the lower-case key.
                    AssignmentParams("@param_CFA1citycode") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CFA1state() As [String]
        Get
            ' Spelled "CFA1state" with a lower-case s, unlike CFA2State; GetProperties needs that
            ' exact spelling to find the property.
            If Not Me.IsAffected Then 
                Return m_CFA1state
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA1state") Then
                    Throw New Fennoren.ExpressionFoundException("CFA1state")
                Else
                    m_CFA1state = value
                    DirtyFields("CFA1state") = "CFA1state"
                    ' The parameter key "@param_CFA1state" keeps the lower-case s, matching the
                    ' DirtyFields key set just above.
                    AssignmentParams("@param_CFA1state") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 6 </summary>
    Public Property CFA1Pincode() As [String]
        Get
            ' Six characters in the table, like the CP1 and CP2 pincodes, and two fewer than
            ' Pincode.
            If Not Me.IsAffected Then 
                Return m_CFA1Pincode
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA1Pincode") Then
                    Throw New Fennoren.ExpressionFoundException("CFA1Pincode")
                Else
                    ' Stored untrimmed and unchecked, so leading zeros and spaces are kept.
                    m_CFA1Pincode = value
                    DirtyFields("CFA1Pincode") = "CFA1Pincode"
                    AssignmentParams("@param_CFA1Pincode") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CFA1Phone() As [String]
        Get
            ' CFA1Phone is 50 characters of text, returned exactly as loaded or assigned.
            If Not Me.IsAffected Then 
                Return m_CFA1Phone
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA1Phone") Then
                    Throw New Fennoren.ExpressionFoundException("CFA1Phone")
                Else
                    ' No check against CFA1MobileNo; the two numbers are independent columns.
                    m_CFA1Phone = value
                    DirtyFields("CFA1Phone") = "CFA1Phone"
                    AssignmentParams("@param_CFA1Phone") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CFA1MobileNo() As [String]
        Get
            ' A NULL CFA1MobileNo leaves the field untouched during load, so a new object reads
            ' Nothing.
            If Not Me.IsAffected Then 
                Return m_CFA1MobileNo
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA1MobileNo") Then
                    ' Refusal depends only on the key "@param_CFA1MobileNo" in ExpressionParams.
                    Throw New Fennoren.ExpressionFoundException("CFA1MobileNo")
                Else
                    m_CFA1MobileNo = value
                    DirtyFields("CFA1MobileNo") = "CFA1MobileNo"
                    AssignmentParams("@param_CFA1MobileNo") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CFA1Fax() As [String]
        Get
            ' Gated by IsAffected like every other getter, regardless of whether the column is
            ' NULL.
            If Not Me.IsAffected Then 
                Return m_CFA1Fax
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA1Fax") Then
                    Throw New Fennoren.ExpressionFoundException("CFA1Fax")
                Else
                    ' Assigning Nothing still records the column in DirtyFields and
                    ' AssignmentParams.
                    m_CFA1Fax = value
                    DirtyFields("CFA1Fax") = "CFA1Fax"
                    AssignmentParams("@param_CFA1Fax") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CFA1Email() As [String]
        Get
            ' Returns the 50-character email text without any format check.
            If Not Me.IsAffected Then 
                Return m_CFA1Email
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA1Email") Then
                    Throw New Fennoren.ExpressionFoundException("CFA1Email")
                Else
                    ' Replaces any earlier assigned value; only the latest is kept under
                    ' "@param_CFA1Email".
                    m_CFA1Email = value
                    DirtyFields("CFA1Email") = "CFA1Email"
                    AssignmentParams("@param_CFA1Email") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Public Property CFA2Address1() As [String]
        Get
            ' The CFA2 block repeats the CFA1 layout with 100-character address lines; this getter
            ' reads only its own field.
            If Not Me.IsAffected Then 
                Return m_CFA2Address1
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA2Address1") Then
                    Throw New Fennoren.ExpressionFoundException("CFA2Address1")
                Else
                    ' Only CFA2Address1 is marked by this assignment.
                    m_CFA2Address1 = value
                    DirtyFields("CFA2Address1") = "CFA2Address1"
                    AssignmentParams("@param_CFA2Address1") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Public Property CFA2Address2() As [String]
        Get
            ' Nothing until a non-NULL value is loaded or a value assigned.
            If Not Me.IsAffected Then 
                Return m_CFA2Address2
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA2Address2") Then
                    Throw New Fennoren.ExpressionFoundException("CFA2Address2")
                Else
                    ' The string is stored as given, with no length limit applied by this setter.
                    m_CFA2Address2 = value
                    DirtyFields("CFA2Address2") = "CFA2Address2"
                    AssignmentParams("@param_CFA2Address2") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Public Property CFA2Address3() As [String]
        Get
            ' IsAffected True means this read throws instead of returning the field.
            If Not Me.IsAffected Then 
                Return m_CFA2Address3
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA2Address3") Then
                    Throw New Fennoren.ExpressionFoundException("CFA2Address3")
                Else
                    ' The third line is recorded independently of the first two.
                    m_CFA2Address3 = value
                    DirtyFields("CFA2Address3") = "CFA2Address3"
                    AssignmentParams("@param_CFA2Address3") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Public Property CFA2Citycode() As Integer
        Get
            ' Capital C in "CFA2Citycode", unlike CFA1citycode and CP2citycode; a key in
            ' GetProperties must use this exact spelling.
            If Not Me.IsAffected Then 
                Return m_CFA2Citycode
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA2Citycode") Then
                    Throw New Fennoren.ExpressionFoundException("CFA2Citycode")
                Else
                    m_CFA2Citycode = value
                    DirtyFields("CFA2Citycode") = "CFA2Citycode"
                    ' Recorded as a boxed Integer under "@param_CFA2Citycode"; a NULL cannot be
                    ' expressed through this setter.
                    AssignmentParams("@param_CFA2Citycode") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CFA2State() As [String]
        Get
            ' Capital S in "CFA2State", unlike CFA1state; the getter returns Nothing until loaded
            ' or assigned.
            If Not Me.IsAffected Then 
                Return m_CFA2State
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA2State") Then
                    Throw New Fennoren.ExpressionFoundException("CFA2State")
                Else
                    ' Any string is accepted, including one beyond the 50-character column.
                    m_CFA2State = value
                    DirtyFields("CFA2State") = "CFA2State"
                    AssignmentParams("@param_CFA2State") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 6 </summary>
    Public Property CFA2Pincode() As [String]
        Get
            ' NVARCHAR(6), the same width as the other contact pincodes.
            If Not Me.IsAffected Then 
                Return m_CFA2Pincode
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA2Pincode") Then
                    Throw New Fennoren.ExpressionFoundException("CFA2Pincode")
                Else
                    ' Kept as text, so leading zeros survive.
                    m_CFA2Pincode = value
                    DirtyFields("CFA2Pincode") = "CFA2Pincode"
                    AssignmentParams("@param_CFA2Pincode") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CFA2Phone() As [String]
        Get
            ' Text of up to 50 characters, returned as stored.
            If Not Me.IsAffected Then 
                Return m_CFA2Phone
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA2Phone") Then
                    Throw New Fennoren.ExpressionFoundException("CFA2Phone")
                Else
                    ' No normalisation is applied before the value is recorded.
                    m_CFA2Phone = value
                    DirtyFields("CFA2Phone") = "CFA2Phone"
                    AssignmentParams("@param_CFA2Phone") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CFA2MobileNo() As [String]
        Get
            ' A NULL mobile number in the row leaves the field at its previous value.
            If Not Me.IsAffected Then 
                Return m_CFA2MobileNo
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA2MobileNo") Then
                    ' The argument is the property name "CFA2MobileNo", the same text as the
                    ' column.
                    Throw New Fennoren.ExpressionFoundException("CFA2MobileNo")
                Else
                    m_CFA2MobileNo = value
                    DirtyFields("CFA2MobileNo") = "CFA2MobileNo"
                    AssignmentParams("@param_CFA2MobileNo") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CFA2Fax() As [String]
        Get
            ' The getter reads only m_CFA2Fax; no other column is consulted.
            If Not Me.IsAffected Then 
                Return m_CFA2Fax
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA2Fax") Then
                    Throw New Fennoren.ExpressionFoundException("CFA2Fax")
                Else
                    ' Replaces the field and the parameter entry with the new value.
                    m_CFA2Fax = value
                    DirtyFields("CFA2Fax") = "CFA2Fax"
                    AssignmentParams("@param_CFA2Fax") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property CFA2Email() As [String]
        Get
            ' Last of the CFA2 columns; it follows the same IsAffected gate as the rest.
            If Not Me.IsAffected Then 
                Return m_CFA2Email
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CFA2Email") Then
                    Throw New Fennoren.ExpressionFoundException("CFA2Email")
                Else
                    ' The value is recorded for CFA2Email only.
                    m_CFA2Email = value
                    DirtyFields("CFA2Email") = "CFA2Email"
                    AssignmentParams("@param_CFA2Email") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NUMERIC, Length: 5 </summary>
    Public Property StockToSaleRatio() As [Double]
        Get
            ' The column is NUMERIC(10,3) but the field is a Double: the loader converts the
            ' Decimal it reads to the nearest Double, so a stored 1.125 reads back exactly while
            ' 0.1 becomes the closest binary value.
            If Not Me.IsAffected Then 
                Return m_StockToSaleRatio
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [Double])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_StockToSaleRatio") Then
                    Throw New Fennoren.ExpressionFoundException("StockToSaleRatio")
                Else
                    m_StockToSaleRatio = value
                    DirtyFields("StockToSaleRatio") = "StockToSaleRatio"
                    ' The Double is stored boxed; the column holds at most seven digits before the
                    ' point and three after, so for example 12345678.5 would exceed NUMERIC(10,3),
                    ' and this setter does not check that.
                    AssignmentParams("@param_StockToSaleRatio") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NUMERIC, Length: 5 </summary>
    Public Property GodownNumber() As [Double]
        Get
            ' Also NUMERIC(10,3) held as a Double, so a fractional value is possible; NULL loads
            ' as 0 on a new object.
            If Not Me.IsAffected Then 
                Return m_GodownNumber
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [Double])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_GodownNumber") Then
                    Throw New Fennoren.ExpressionFoundException("GodownNumber")
                Else
                    m_GodownNumber = value
                    DirtyFields("GodownNumber") = "GodownNumber"
                    ' Recorded as a Double; assigning 3, for example, stores the Double 3 in
                    ' AssignmentParams.
                    AssignmentParams("@param_GodownNumber") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: DATETIME, Length: 8 </summary>
    Public Property CreationDate() As Date
        Get
            ' A Date field cannot hold a NULL, so a NULL CreationDate leaves it at the type's
            ' default value, which is earlier than the first value a DATETIME column can hold.
            If Not Me.IsAffected Then 
                Return m_CreationDate
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Date)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New Fennoren.ExpressionFoundException("CreationDate")
                Else
                    ' The setter does not take the current time itself; the caller supplies
                    ' whatever date is to be recorded.
                    m_CreationDate = value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("@param_CreationDate") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: DATETIME, Length: 8 </summary>
    Public Property ModifiedDate() As Date
        Get
            ' Returns the loaded date or the type's default; nothing in this class updates it when
            ' other setters run.
            If Not Me.IsAffected Then 
                Return m_ModifiedDate
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Date)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedDate")
                Else
                    ' A separate assignment; calling another setter does not touch ModifiedDate.
                    m_ModifiedDate = value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 20 </summary>
    Public Property CreatedbyUser() As [String]
        Get
            ' A 20-character user name returned as stored.
            If Not Me.IsAffected Then 
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("CreatedbyUser")
                Else
                    ' Nothing here ties the value to a logged-on user; the caller decides it.
                    m_CreatedbyUser = value
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams("@param_CreatedbyUser") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 20 </summary>
    Public Property ModifiedbyUser() As [String]
        Get
            ' Returns the loaded or assigned name, or Nothing when neither has happened.
            If Not Me.IsAffected Then 
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedbyUser")
                Else
                    ' Not changed automatically by other setters; it must be assigned explicitly.
                    m_ModifiedbyUser = value
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams("@param_ModifiedbyUser") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: DATETIME, Length: 8 </summary>
    Public Property Importeddate() As Date
        Get
            ' A NULL Importeddate leaves the type's default date in place; IsImported is a
            ' separate Boolean not derived from this date.
            If Not Me.IsAffected Then 
                Return m_Importeddate
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Date)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Importeddate") Then
                    Throw New Fennoren.ExpressionFoundException("Importeddate")
                Else
                    ' Assigning a date does not set IsImported; the two columns are marked
                    ' independently.
                    m_Importeddate = value
                    DirtyFields("Importeddate") = "Importeddate"
                    AssignmentParams("@param_Importeddate") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: BIT, Length: 1 </summary>
    Public Property IsImported() As [Boolean]
        Get
            ' BIT maps to Boolean; a NULL loads as False on a new object and cannot be told apart
            ' from a stored 0.
            If Not Me.IsAffected Then 
                Return m_IsImported
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [Boolean])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_IsImported") Then
                    Throw New Fennoren.ExpressionFoundException("IsImported")
                Else
                    m_IsImported = value
                    DirtyFields("IsImported") = "IsImported"
                    ' Stored as a boxed Boolean; there is no way to record NULL through this
                    ' setter.
                    AssignmentParams("@param_IsImported") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 100 </summary>
    Public Property FileName() As [String]
        Get
            ' Up to 100 characters of text; this class does not open or check any file by this
            ' name.
            If Not Me.IsAffected Then 
                Return m_FileName
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_FileName") Then
                    Throw New Fennoren.ExpressionFoundException("FileName")
                Else
                    ' Kept as passed, including any path separators.
                    m_FileName = value
                    DirtyFields("FileName") = "FileName"
                    AssignmentParams("@param_FileName") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: BIT, Length: 1 </summary>
    Public Property isActive() As [Boolean]
        Get
            ' Lower-case "isActive" follows the column; a GetProperties key "IsActive" raises
            ' PropertyNotFoundException because the reflection lookup is case-sensitive.
            If Not Me.IsAffected Then 
                Return m_isActive
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [Boolean])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New Fennoren.ExpressionFoundException("isActive")
                Else
                    m_isActive = value
                    DirtyFields("isActive") = "isActive"
                    ' Boolean stored boxed; False here is a real value, not a NULL.
                    AssignmentParams("@param_isActive") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: BIT, Length: 1 </summary>
    Public Property DirectStockist() As [Boolean]
        Get
            ' A NULL DirectStockist reads as False on a new object, the same as a stored 0.
            If Not Me.IsAffected Then 
                Return m_DirectStockist
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [Boolean])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_DirectStockist") Then
                    Throw New Fennoren.ExpressionFoundException("DirectStockist")
                Else
                    ' True or False is recorded as given; no other flag is changed with it.
                    m_DirectStockist = value
                    DirtyFields("DirectStockist") = "DirectStockist"
                    AssignmentParams("@param_DirectStockist") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Public Property LocationId() As Integer
        Get
            ' Integer; a NULL LocationId reads as 0 on a new object.
            If Not Me.IsAffected Then 
                Return m_LocationId
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_LocationId") Then
                    Throw New Fennoren.ExpressionFoundException("LocationId")
                Else
                    ' No lookup confirms the location exists; any Integer is accepted.
                    m_LocationId = value
                    DirtyFields("LocationId") = "LocationId"
                    AssignmentParams("@param_LocationId") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Public Property RackCode() As Integer
        Get
            ' Integer with the same NULL-as-0 behaviour as the other Integer columns.
            If Not Me.IsAffected Then 
                Return m_RackCode
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_RackCode") Then
                    Throw New Fennoren.ExpressionFoundException("RackCode")
                Else
                    ' Recorded boxed under "@param_RackCode"; negative values are accepted too.
                    m_RackCode = value
                    DirtyFields("RackCode") = "RackCode"
                    AssignmentParams("@param_RackCode") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Public Property ExpiryDays() As Integer
        Get
            ' An Integer day count; NULL loads as 0 on a new object.
            If Not Me.IsAffected Then 
                Return m_ExpiryDays
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_ExpiryDays") Then
                    Throw New Fennoren.ExpressionFoundException("ExpiryDays")
                Else
                    ' Only the IsAffected and ExpressionParams checks apply, so negative or very
                    ' large day counts are accepted.
                    m_ExpiryDays = value
                    DirtyFields("ExpiryDays") = "ExpiryDays"
                    AssignmentParams("@param_ExpiryDays") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Public Property NonMovingDays1() As Integer
        Get
            ' NonMovingDays1 and NonMovingDays2 are separate Integer columns; nothing here
            ' requires one to be smaller than the other.
            If Not Me.IsAffected Then 
                Return m_NonMovingDays1
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_NonMovingDays1") Then
                    Throw New Fennoren.ExpressionFoundException("NonMovingDays1")
                Else
                    ' Assigned independently of NonMovingDays2.
                    m_NonMovingDays1 = value
                    DirtyFields("NonMovingDays1") = "NonMovingDays1"
                    AssignmentParams("@param_NonMovingDays1") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Public Property NonMovingDays2() As Integer
        Get
            ' A NULL in the row reads as 0 on a new object.
            If Not Me.IsAffected Then 
                Return m_NonMovingDays2
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_NonMovingDays2") Then
                    Throw New Fennoren.ExpressionFoundException("NonMovingDays2")
                Else
                    ' No ordering check against NonMovingDays1 is made.
                    m_NonMovingDays2 = value
                    DirtyFields("NonMovingDays2") = "NonMovingDays2"
                    AssignmentParams("@param_NonMovingDays2") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NUMERIC, Length: 5 </summary>
    Public Property ROPRatio() As [Double]
        Get
            ' NUMERIC(10,3) held as a Double, like StockToSaleRatio; a loaded 0.125, for example,
            ' converts exactly.
            If Not Me.IsAffected Then 
                Return m_ROPRatio
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [Double])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_ROPRatio") Then
                    Throw New Fennoren.ExpressionFoundException("ROPRatio")
                Else
                    ' Recorded as a Double with no rounding to three decimals in this class.
                    m_ROPRatio = value
                    DirtyFields("ROPRatio") = "ROPRatio"
                    AssignmentParams("@param_ROPRatio") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Public Property BeforeExpiryDamageDays() As Integer
        Get
            ' Integer; NULL loads as 0 on a new object.
            If Not Me.IsAffected Then 
                Return m_BeforeExpiryDamageDays
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_BeforeExpiryDamageDays") Then
                    Throw New Fennoren.ExpressionFoundException("BeforeExpiryDamageDays")
                Else
                    ' Accepted without comparison to AfterExpiryDamageDays or ExpiryDays.
                    m_BeforeExpiryDamageDays = value
                    DirtyFields("BeforeExpiryDamageDays") = "BeforeExpiryDamageDays"
                    AssignmentParams("@param_BeforeExpiryDamageDays") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Public Property AfterExpiryDamageDays() As Integer
        Get
            ' Integer; a NULL reads as 0, the same as a stored 0.
            If Not Me.IsAffected Then 
                Return m_AfterExpiryDamageDays
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_AfterExpiryDamageDays") Then
                    Throw New Fennoren.ExpressionFoundException("AfterExpiryDamageDays")
                Else
                    ' Stored independently of BeforeExpiryDamageDays.
                    m_AfterExpiryDamageDays = value
                    DirtyFields("AfterExpiryDamageDays") = "AfterExpiryDamageDays"
                    AssignmentParams("@param_AfterExpiryDamageDays") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 6 </summary>
    Public Property OldCode() As [String]
        Get
            ' OldCode is NVARCHAR(6), the same width as DivisionCode.
            If Not Me.IsAffected Then 
                Return m_OldCode
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New Fennoren.ExpressionFoundException("OldCode")
                Else
                    ' Stored as given; assigning it does not change DivisionCode.
                    m_OldCode = value
                    DirtyFields("OldCode") = "OldCode"
                    AssignmentParams("@param_OldCode") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property Password() As [String]
        Get
            ' Handled like every other string column: the getter returns exactly the loaded or
            ' assigned text, and GetProperties can read it by name.
            If Not Me.IsAffected Then 
                Return m_Password
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_Password") Then
                    Throw New Fennoren.ExpressionFoundException("Password")
                Else
                    ' No transformation is applied; the text goes into the field and
                    ' AssignmentParams unchanged.
                    m_Password = value
                    DirtyFields("Password") = "Password"
                    AssignmentParams("@param_Password") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 50 </summary>
    Public Property PrintFormat() As [String]
        Get
            ' Free text of up to 50 characters; this class does not interpret it.
            If Not Me.IsAffected Then 
                Return m_PrintFormat
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_PrintFormat") Then
                    Throw New Fennoren.ExpressionFoundException("PrintFormat")
                Else
                    ' Recorded as given with no check against PrintOption or PrinterName.
                    m_PrintFormat = value
                    DirtyFields("PrintFormat") = "PrintFormat"
                    AssignmentParams("@param_PrintFormat") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Public Property ExpiryDaysofStockSale() As Integer
        Get
            ' Spelled "ExpiryDaysofStockSale" with lower-case "of"; GetProperties keys must match
            ' that spelling exactly.
            If Not Me.IsAffected Then 
                Return m_ExpiryDaysofStockSale
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_ExpiryDaysofStockSale") Then
                    Throw New Fennoren.ExpressionFoundException("ExpiryDaysofStockSale")
                Else
                    ' Any Integer is accepted; there is no relation enforced with ExpiryDays.
                    m_ExpiryDaysofStockSale = value
                    DirtyFields("ExpiryDaysofStockSale") = "ExpiryDaysofStockSale"
                    AssignmentParams("@param_ExpiryDaysofStockSale") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Public Property DivisionGroupCode() As Integer
        Get
            ' Integer; a NULL DivisionGroupCode reads as 0 on a new object.
            If Not Me.IsAffected Then 
                Return m_DivisionGroupCode
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_DivisionGroupCode") Then
                    Throw New Fennoren.ExpressionFoundException("DivisionGroupCode")
                Else
                    ' No lookup checks that the group code exists.
                    m_DivisionGroupCode = value
                    DirtyFields("DivisionGroupCode") = "DivisionGroupCode"
                    AssignmentParams("@param_DivisionGroupCode") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Public Property MasterId() As Integer
        Get
            ' Integer; NULL loads as 0, so 0 may mean either NULL or a stored 0.
            If Not Me.IsAffected Then 
                Return m_MasterId
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_MasterId") Then
                    Throw New Fennoren.ExpressionFoundException("MasterId")
                Else
                    ' Recorded boxed under "@param_MasterId" like any other Integer column.
                    m_MasterId = value
                    DirtyFields("MasterId") = "MasterId"
                    AssignmentParams("@param_MasterId") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: INTEGER, Length: 4 </summary>
    Public Property DivisionSalesRep() As Integer
        Get
            ' Integer; a NULL reads as 0 on a new object.
            If Not Me.IsAffected Then 
                Return m_DivisionSalesRep
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Integer)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_DivisionSalesRep") Then
                    Throw New Fennoren.ExpressionFoundException("DivisionSalesRep")
                Else
                    ' Independent of SalesRepContactNo; changing one does not change the other.
                    m_DivisionSalesRep = value
                    DirtyFields("DivisionSalesRep") = "DivisionSalesRep"
                    AssignmentParams("@param_DivisionSalesRep") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 30 </summary>
    Public Property SalesRepContactNo() As [String]
        Get
            ' Text of up to 30 characters, shorter than the other phone columns.
            If Not Me.IsAffected Then 
                Return m_SalesRepContactNo
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_SalesRepContactNo") Then
                    Throw New Fennoren.ExpressionFoundException("SalesRepContactNo")
                Else
                    ' A string longer than 30 characters is still accepted here.
                    m_SalesRepContactNo = value
                    DirtyFields("SalesRepContactNo") = "SalesRepContactNo"
                    AssignmentParams("@param_SalesRepContactNo") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: BIT, Length: 1 </summary>
    Public Property AllowExpiryClaim() As [Boolean]
        Get
            ' BIT mapped to Boolean; NULL reads as False on a new object.
            If Not Me.IsAffected Then 
                Return m_AllowExpiryClaim
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [Boolean])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_AllowExpiryClaim") Then
                    Throw New Fennoren.ExpressionFoundException("AllowExpiryClaim")
                Else
                    ' Recorded as True or False; NULL cannot be expressed through this setter.
                    m_AllowExpiryClaim = value
                    DirtyFields("AllowExpiryClaim") = "AllowExpiryClaim"
                    AssignmentParams("@param_AllowExpiryClaim") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: DATETIME, Length: 8 </summary>
    Public Property OperatingDate() As Date
        Get
            ' A NULL OperatingDate leaves the type's default date in the field.
            If Not Me.IsAffected Then 
                Return m_OperatingDate
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As Date)

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_OperatingDate") Then
                    Throw New Fennoren.ExpressionFoundException("OperatingDate")
                Else
                    ' The caller supplies the date; the setter does not adjust or truncate the
                    ' time of day.
                    m_OperatingDate = value
                    DirtyFields("OperatingDate") = "OperatingDate"
                    AssignmentParams("@param_OperatingDate") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: BIT, Length: 1 </summary>
    Public Property ShowBillMessage() As [Boolean]
        Get
            ' ShowBillMessage and BillMessage are independent; this flag does not affect what the
            ' BillMessage getter returns.
            If Not Me.IsAffected Then 
                Return m_ShowBillMessage
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [Boolean])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_ShowBillMessage") Then
                    Throw New Fennoren.ExpressionFoundException("ShowBillMessage")
                Else
                    ' Setting the flag does not mark BillMessage.
                    m_ShowBillMessage = value
                    DirtyFields("ShowBillMessage") = "ShowBillMessage"
                    AssignmentParams("@param_ShowBillMessage") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 200 </summary>
    Public Property BillMessage() As [String]
        Get
            ' Up to 200 characters; returned whether or not ShowBillMessage is True.
            If Not Me.IsAffected Then 
                Return m_BillMessage
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_BillMessage") Then
                    Throw New Fennoren.ExpressionFoundException("BillMessage")
                Else
                    ' Recorded as given; the 200-character limit is not checked here.
                    m_BillMessage = value
                    DirtyFields("BillMessage") = "BillMessage"
                    AssignmentParams("@param_BillMessage") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: NVARCHAR, Length: 200 </summary>
    Public Property PrinterName() As [String]
        Get
            ' Up to 200 characters; this class does not check that a printer by this name exists.
            If Not Me.IsAffected Then 
                Return m_PrinterName
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [String])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_PrinterName") Then
                    Throw New Fennoren.ExpressionFoundException("PrinterName")
                Else
                    ' Stored unchanged, including spaces.
                    m_PrinterName = value
                    DirtyFields("PrinterName") = "PrinterName"
                    AssignmentParams("@param_PrinterName") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    ''' <summary>Type: TINYINT, Length: 1 </summary>
    Public Property PrintOption() As [Byte]
        Get
            ' TINYINT ranges from 0 to 255, exactly the range of Byte, so every stored value loads
            ' without loss.
            If Not Me.IsAffected Then 
                Return m_PrintOption
            Else
                Throw New NoCurrentDivisionException
            End If
        End Get

        Set(ByVal value As [Byte])

            If Not Me.IsAffected Then 
                If ExpressionParams.ContainsKey("@param_PrintOption") Then
                    Throw New Fennoren.ExpressionFoundException("PrintOption")
                Else
                    ' A value outside 0 to 255 cannot reach this setter, since the conversion to
                    ' Byte at the call site fails first.
                    m_PrintOption = value
                    DirtyFields("PrintOption") = "PrintOption"
                    AssignmentParams("@param_PrintOption") = value
                End If
            Else
                Throw New NoCurrentDivisionException
            End If
        End Set

    End Property

    'Protected constructors start here
    ''' <summary>This constructor can be invoked, if the object is instantiated for adding a new record</summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        ' Visual Basic requires the base constructor call to come first, so Table is set only
        ' after GenericWrapper's constructor has run with the connection and the transaction,
        ' which is Nothing when omitted.
        MyBase.New(Connection, Transaction)
        ' Table names the table in the error message that SetFieldValuesToFieldMembers builds when
        ' a column is missing.
        Table = "Divisions"

    End Sub

    ''' <summary>
    '''     This constructor can be invoked, if the object is instantiated to load an existing record.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        ' Condition, connection, transaction and the lock flag pass to the base unchanged; this
        ' class does not read Condition itself, and IsLockRequired defaults to False.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Set after the base call for the same reason as in the other constructor, so "Divisions"
        ' is in place once construction returns.
        Table = "Divisions"

    End Sub

    'Protected methods start here
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        ' Copies one row from a reader already positioned on it; this method does not call Read,
        ' so the caller must advance the reader first. No DirtyFields or AssignmentParams entries
        ' are made, so loaded values do not count as changes. Being Overridable, it can be
        ' replaced in a subclass that also reads extra columns.
        Try
            ' Each column is located by name with GetOrdinal, twice per column; a NULL column is
            ' skipped, leaving the field at its previous value, so on a reused object a NULL does
            ' not clear an earlier value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                ' CType converts the Object from GetValue to the field type; a string column
                ' yields its String unchanged.
                m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionName")) Then
                m_DivisionName = CType(Reader.GetValue(Reader.GetOrdinal("DivisionName")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Manufacturercode")) Then
                m_Manufacturercode = CType(Reader.GetValue(Reader.GetOrdinal("Manufacturercode")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address1")) Then
                m_Address1 = CType(Reader.GetValue(Reader.GetOrdinal("Address1")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address2")) Then
                m_Address2 = CType(Reader.GetValue(Reader.GetOrdinal("Address2")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Address3")) Then
                m_Address3 = CType(Reader.GetValue(Reader.GetOrdinal("Address3")), [String])
            End If
            ' INTEGER columns arrive as Int32 and convert directly; a NULL Citycode leaves 0 on a
            ' new object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Citycode")) Then
                m_Citycode = CType(Reader.GetValue(Reader.GetOrdinal("Citycode")), Integer)
            End If
            ' Looked up as "State", the same name the property has once its brackets are set
            ' aside.
            If Not Reader.IsDBNull(Reader.GetOrdinal("State")) Then
                m_State = CType(Reader.GetValue(Reader.GetOrdinal("State")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Pincode")) Then
                m_Pincode = CType(Reader.GetValue(Reader.GetOrdinal("Pincode")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson1")) Then
                m_Contactperson1 = CType(Reader.GetValue(Reader.GetOrdinal("Contactperson1")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Phone")) Then
                m_Phone = CType(Reader.GetValue(Reader.GetOrdinal("Phone")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Fax")) Then
                m_Fax = CType(Reader.GetValue(Reader.GetOrdinal("Fax")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Email")) Then
                m_Email = CType(Reader.GetValue(Reader.GetOrdinal("Email")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Localaddress")) Then
                m_Localaddress = CType(Reader.GetValue(Reader.GetOrdinal("Localaddress")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Address1")) Then
                m_CP1Address1 = CType(Reader.GetValue(Reader.GetOrdinal("CP1Address1")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Address2")) Then
                m_CP1Address2 = CType(Reader.GetValue(Reader.GetOrdinal("CP1Address2")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Address3")) Then
                m_CP1Address3 = CType(Reader.GetValue(Reader.GetOrdinal("CP1Address3")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Citycode")) Then
                m_CP1Citycode = CType(Reader.GetValue(Reader.GetOrdinal("CP1Citycode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1State")) Then
                m_CP1State = CType(Reader.GetValue(Reader.GetOrdinal("CP1State")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Pincode")) Then
                m_CP1Pincode = CType(Reader.GetValue(Reader.GetOrdinal("CP1Pincode")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Designation")) Then
                m_CP1Designation = CType(Reader.GetValue(Reader.GetOrdinal("CP1Designation")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Phone")) Then
                m_CP1Phone = CType(Reader.GetValue(Reader.GetOrdinal("CP1Phone")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1MobileNo")) Then
                m_CP1MobileNo = CType(Reader.GetValue(Reader.GetOrdinal("CP1MobileNo")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Fax")) Then
                m_CP1Fax = CType(Reader.GetValue(Reader.GetOrdinal("CP1Fax")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP1Email")) Then
                m_CP1Email = CType(Reader.GetValue(Reader.GetOrdinal("CP1Email")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Contactperson2")) Then
                m_Contactperson2 = CType(Reader.GetValue(Reader.GetOrdinal("Contactperson2")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency1")) Then
                m_CFAgency1 = CType(Reader.GetValue(Reader.GetOrdinal("CFAgency1")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFAgency2")) Then
                m_CFAgency2 = CType(Reader.GetValue(Reader.GetOrdinal("CFAgency2")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Mfrshortname")) Then
                m_Mfrshortname = CType(Reader.GetValue(Reader.GetOrdinal("Mfrshortname")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Address1")) Then
                m_CP2Address1 = CType(Reader.GetValue(Reader.GetOrdinal("CP2Address1")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Address2")) Then
                m_CP2Address2 = CType(Reader.GetValue(Reader.GetOrdinal("CP2Address2")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Address3")) Then
                m_CP2Address3 = CType(Reader.GetValue(Reader.GetOrdinal("CP2Address3")), [String])
            End If
            ' The loader asks for "CP2citycode" with the table's lower-case spelling; if
            ' GetOrdinal finds no such column it raises IndexOutOfRangeException, which the
            ' handler below turns into an ApplicationException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2citycode")) Then
                m_CP2citycode = CType(Reader.GetValue(Reader.GetOrdinal("CP2citycode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2State")) Then
                m_CP2State = CType(Reader.GetValue(Reader.GetOrdinal("CP2State")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Pincode")) Then
                m_CP2Pincode = CType(Reader.GetValue(Reader.GetOrdinal("CP2Pincode")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Designation")) Then
                m_CP2Designation = CType(Reader.GetValue(Reader.GetOrdinal("CP2Designation")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Phone")) Then
                m_CP2Phone = CType(Reader.GetValue(Reader.GetOrdinal("CP2Phone")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2MobileNo")) Then
                m_CP2MobileNo = CType(Reader.GetValue(Reader.GetOrdinal("CP2MobileNo")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Fax")) Then
                m_CP2Fax = CType(Reader.GetValue(Reader.GetOrdinal("CP2Fax")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CP2Email")) Then
                m_CP2Email = CType(Reader.GetValue(Reader.GetOrdinal("CP2Email")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Address1")) Then
                m_CFA1Address1 = CType(Reader.GetValue(Reader.GetOrdinal("CFA1Address1")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Address2")) Then
                m_CFA1Address2 = CType(Reader.GetValue(Reader.GetOrdinal("CFA1Address2")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Address3")) Then
                m_CFA1Address3 = CType(Reader.GetValue(Reader.GetOrdinal("CFA1Address3")), [String])
            End If
            ' CFA1citycode and CFA1state use lower-case spellings while the CFA2 columns use
            ' capitals; each name here must match a column in the result.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1citycode")) Then
                m_CFA1citycode = CType(Reader.GetValue(Reader.GetOrdinal("CFA1citycode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1state")) Then
                m_CFA1state = CType(Reader.GetValue(Reader.GetOrdinal("CFA1state")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Pincode")) Then
                m_CFA1Pincode = CType(Reader.GetValue(Reader.GetOrdinal("CFA1Pincode")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Phone")) Then
                m_CFA1Phone = CType(Reader.GetValue(Reader.GetOrdinal("CFA1Phone")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1MobileNo")) Then
                m_CFA1MobileNo = CType(Reader.GetValue(Reader.GetOrdinal("CFA1MobileNo")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Fax")) Then
                m_CFA1Fax = CType(Reader.GetValue(Reader.GetOrdinal("CFA1Fax")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA1Email")) Then
                m_CFA1Email = CType(Reader.GetValue(Reader.GetOrdinal("CFA1Email")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Address1")) Then
                m_CFA2Address1 = CType(Reader.GetValue(Reader.GetOrdinal("CFA2Address1")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Address2")) Then
                m_CFA2Address2 = CType(Reader.GetValue(Reader.GetOrdinal("CFA2Address2")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Address3")) Then
                m_CFA2Address3 = CType(Reader.GetValue(Reader.GetOrdinal("CFA2Address3")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Citycode")) Then
                m_CFA2Citycode = CType(Reader.GetValue(Reader.GetOrdinal("CFA2Citycode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2State")) Then
                m_CFA2State = CType(Reader.GetValue(Reader.GetOrdinal("CFA2State")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Pincode")) Then
                m_CFA2Pincode = CType(Reader.GetValue(Reader.GetOrdinal("CFA2Pincode")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Phone")) Then
                m_CFA2Phone = CType(Reader.GetValue(Reader.GetOrdinal("CFA2Phone")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2MobileNo")) Then
                m_CFA2MobileNo = CType(Reader.GetValue(Reader.GetOrdinal("CFA2MobileNo")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Fax")) Then
                m_CFA2Fax = CType(Reader.GetValue(Reader.GetOrdinal("CFA2Fax")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CFA2Email")) Then
                m_CFA2Email = CType(Reader.GetValue(Reader.GetOrdinal("CFA2Email")), [String])
            End If
            ' NUMERIC(10,3) arrives as a Decimal and CType converts it to Double; a stored 2.375,
            ' for example, becomes the Double 2.375 exactly.
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockToSaleRatio")) Then
                m_StockToSaleRatio = CType(Reader.GetValue(Reader.GetOrdinal("StockToSaleRatio")), [Double])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GodownNumber")) Then
                m_GodownNumber = CType(Reader.GetValue(Reader.GetOrdinal("GodownNumber")), [Double])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                ' DATETIME arrives as a DateTime and is kept as a Date; a NULL leaves the type's
                ' default on a new object.
                m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Importeddate")) Then
                m_Importeddate = CType(Reader.GetValue(Reader.GetOrdinal("Importeddate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsImported")) Then
                ' BIT arrives as a Boolean; a NULL leaves False on a new object.
                m_IsImported = CType(Reader.GetValue(Reader.GetOrdinal("IsImported")), [Boolean])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FileName")) Then
                m_FileName = CType(Reader.GetValue(Reader.GetOrdinal("FileName")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), [Boolean])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DirectStockist")) Then
                m_DirectStockist = CType(Reader.GetValue(Reader.GetOrdinal("DirectStockist")), [Boolean])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then
                m_LocationId = CType(Reader.GetValue(Reader.GetOrdinal("LocationId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then
                m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDays")) Then
                m_ExpiryDays = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDays")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NonMovingDays1")) Then
                m_NonMovingDays1 = CType(Reader.GetValue(Reader.GetOrdinal("NonMovingDays1")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NonMovingDays2")) Then
                m_NonMovingDays2 = CType(Reader.GetValue(Reader.GetOrdinal("NonMovingDays2")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ROPRatio")) Then
                m_ROPRatio = CType(Reader.GetValue(Reader.GetOrdinal("ROPRatio")), [Double])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BeforeExpiryDamageDays")) Then
                m_BeforeExpiryDamageDays = CType(Reader.GetValue(Reader.GetOrdinal("BeforeExpiryDamageDays")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AfterExpiryDamageDays")) Then
                m_AfterExpiryDamageDays = CType(Reader.GetValue(Reader.GetOrdinal("AfterExpiryDamageDays")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Password")) Then
                m_Password = CType(Reader.GetValue(Reader.GetOrdinal("Password")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintFormat")) Then
                m_PrintFormat = CType(Reader.GetValue(Reader.GetOrdinal("PrintFormat")), [String])
            End If
            ' The column name "ExpiryDaysofStockSale" keeps its lower-case "of", matching the
            ' property and parameter keys.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDaysofStockSale")) Then
                m_ExpiryDaysofStockSale = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDaysofStockSale")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionGroupCode")) Then
                m_DivisionGroupCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionGroupCode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterId")) Then
                m_MasterId = CType(Reader.GetValue(Reader.GetOrdinal("MasterId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionSalesRep")) Then
                m_DivisionSalesRep = CType(Reader.GetValue(Reader.GetOrdinal("DivisionSalesRep")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesRepContactNo")) Then
                m_SalesRepContactNo = CType(Reader.GetValue(Reader.GetOrdinal("SalesRepContactNo")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllowExpiryClaim")) Then
                m_AllowExpiryClaim = CType(Reader.GetValue(Reader.GetOrdinal("AllowExpiryClaim")), [Boolean])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OperatingDate")) Then
                m_OperatingDate = CType(Reader.GetValue(Reader.GetOrdinal("OperatingDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShowBillMessage")) Then
                m_ShowBillMessage = CType(Reader.GetValue(Reader.GetOrdinal("ShowBillMessage")), [Boolean])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillMessage")) Then
                m_BillMessage = CType(Reader.GetValue(Reader.GetOrdinal("BillMessage")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrinterName")) Then
                m_PrinterName = CType(Reader.GetValue(Reader.GetOrdinal("PrinterName")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintOption")) Then
                ' TINYINT arrives as a Byte, matching the field type, so values 0 to 255 load
                ' unchanged.
                m_PrintOption = CType(Reader.GetValue(Reader.GetOrdinal("PrintOption")), [Byte])
            End If
        Catch ex As IndexOutOfRangeException

            ' GetOrdinal raises IndexOutOfRangeException when the result lacks a named column; the
            ' reader is closed before rethrowing, so after a failure the caller's reader is no
            ' longer usable, whereas a successful load leaves it open. Fields loaded before the
            ' missing column keep their new values.
            Reader.Close()
            ' The new message joins the caught message with the name held in Table, so a failed
            ' load of this class reports "Divisions" as the table.
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception

            ' Any other failure, such as an InvalidCastException from a CType on an unexpected
            ' column type, also closes the reader first.
            Reader.Close()
            ' The same exception object is passed on to the caller.
            Throw ex
        End Try

    End Sub

    'Public methods starts here
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)

        ' Copies a name-to-value table into DirtyFields and AssignmentParams without going through
        ' the property setters, so the m_ fields, and with them the getters, keep their previous
        ' values, and neither IsAffected nor ExpressionParams is checked.
        Dim selectString As String
        ' An empty table changes nothing; a table that is Nothing fails at the Keys access and the
        ' NullReferenceException is rethrown.
        Try
            ' Hashtable enumeration order is unspecified, so if two keys collapse to the same name
            ' once spaces are removed, such as "CP1 Email" and "CP1Email", which value ends up
            ' recorded is not defined.
            For Each selectString In PropertyTable.Keys
                ' The DirtyFields entry drops the key's spaces, so "Division Name" is marked as
                ' "DivisionName", as the property setters mark the same column.
                DirtyFields(Replace(selectString.ToString(), " ", "")) = "" + Replace(selectString.ToString(), " ", "") + ""
                ' The value is stored as given with no type conversion: a key "Expiry Days" with
                ' value 30 puts 30 under "@param_ExpiryDays". Keys are not checked against the
                ' columns, so a misspelt name is recorded as well.
                AssignmentParams("@param_" + Replace(selectString.ToString(), " ", "")) = PropertyTable(selectString)
            Next
        Catch ex As Exception

            ' Rethrows the same exception; entries written for earlier keys stay in both tables.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Fills the caller's table in place: each key names a property, spaces ignored, and its value
    ''' is replaced with that property's current value read through reflection; the ByRef reference
    ''' itself is never reassigned.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)

        Dim selectString As String
        Dim dThis As System.Type
        Dim infFld As PropertyInfo
        ' A separate copy of the keys is needed because writing values into PropertyTable while
        ' enumerating its own Keys would invalidate the Hashtable enumerator and raise
        ' InvalidOperationException.
        Dim setTable As New Hashtable
        Try
            ' The runtime type is searched, not GenericDivision alone, so public properties a
            ' subclass adds can be read as well.
            dThis = me.[GetType]()
            For Each selectString In PropertyTable.Keys
                ' Only the keys of this copy are used afterwards; the copied values are ignored.
                setTable.Add(selectString, PropertyTable(selectString))
            Next
            For Each selectString In setTable.Keys
                ' Spaces are removed before the lookup, so "Division Code" finds DivisionCode;
                ' GetProperty matches case-sensitively and finds public properties only, so
                ' neither "divisioncode" nor a private m_ field name matches.
                infFld = dThis.GetProperty(Replace(selectString, " ", ""))
                If Not infFld Is Nothing Then
                    ' GetValue runs the property's getter, so while IsAffected is True the
                    ' NoCurrentDivisionException arrives wrapped in a TargetInvocationException.
                    ' The key keeps its original spelling with spaces; only the lookup name is
                    ' compacted.
                    PropertyTable(selectString) = infFld.GetValue(Me, Nothing)
                Else
                    ' The message, the compacted name and the type name "Division" go to
                    ' PropertyNotFoundException; keys already processed keep the values just
                    ' written.
                    Throw New PropertyNotFoundException("Property Not Found : " + Replace(selectString, " ", "") + " in type Division", Replace(selectString, " ", ""), "Division")
                End If
            Next
        Catch ex As Exception

            ' Rethrows the same exception; since Hashtable order is unspecified, which keys were
            ' already filled when the failure occurred cannot be predicted.
            Throw ex
        End Try

    End Sub

End Class
