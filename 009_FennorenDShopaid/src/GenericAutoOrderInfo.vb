' Maps one row of the AutoOrderInformation table onto eight typed fields for concrete subclasses
' of GenericWrapper. Rows come in through SetFieldValuesToFieldMembers, which copies non-null
' columns from an IDataReader straight into the fields. Changes go out through the property
' setters, each of which updates its field and records the change in the inherited DirtyFields and
' AssignmentParams collections. Every getter and setter first checks the inherited IsAffected flag
' and throws NoCurrentAutoOrderInfoException while it is set. A setter also refuses any field
' whose @param_ key is already in ExpressionParams.
Imports System.Data

''' <summary>
''' Declared MustInherit with only Protected constructors, so instances exist only as derived
''' classes that inherit this row mapping and the AutoOrderInformation table name.
''' </summary>
<Serializable()> Public MustInherit Class GenericAutoOrderInfo
    Inherits GenericWrapper

#Region "Instance fields"
    ''' <summary>
    ''' Backing fields hold the values last loaded from a reader or assigned through a setter. Until
    ''' then they keep their type defaults, such as 0 for the Integers, Nothing for the Strings and
    ''' False for Orderprocessed.
    ''' </summary>
    Private m_Serialnumber As Integer
    Private m_Suppliercode As String
    Private m_Suppliername As String
    ''' <summary>
    ''' Productcodes and Orderquantity are kept as single strings that nothing in this class splits
    ''' or parses, and Numberofitemsordered is stored separately with no check against either.
    ''' </summary>
    Private m_Productcodes As String
    Private m_Numberofitemsordered As Integer
    Private m_Orderquantity As String
    Private m_Ordervalue As Double
    Private m_Orderprocessed As Boolean
#End Region

#Region "Properties"
    ''' <summary>
    ''' Serialnumber follows the pattern shared by all eight properties here. The getter returns the
    ''' field only while IsAffected is False and otherwise throws, so values cannot be read in the
    ''' affected state.
    ''' </summary>
    Public Property Serialnumber() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_Serialnumber
            End If
            Throw New NoCurrentAutoOrderInfoException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The expression check runs before anything changes, so a rejected assignment
                ' leaves the field, DirtyFields and AssignmentParams as they were. A field that
                ' already has an @param_ entry in ExpressionParams cannot also take a plain value
                ' here.
                If ExpressionParams.ContainsKey("@param_Serialnumber") Then
                    Throw New ExpressionFoundException("Serialnumber")
                End If
                Me.m_Serialnumber = Value
                ' DirtyFields is indexed by the property name and AssignmentParams by the matching
                ' @param_ key. Setting Serialnumber to 5 and then 7 therefore writes to the same
                ' keys and leaves 7 as the recorded value.
                Me.DirtyFields("Serialnumber") = "Serialnumber"
                Me.AssignmentParams("@param_Serialnumber") = Value
            Else
                Throw New NoCurrentAutoOrderInfoException
            End If
        End Set
    End Property

    Public Property Suppliercode() As String
        Get
            If Not IsAffected Then
                Return Me.m_Suppliercode
            End If
            Throw New NoCurrentAutoOrderInfoException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Suppliercode") Then
                    Throw New ExpressionFoundException("Suppliercode")
                End If
                Me.m_Suppliercode = Value
                Me.DirtyFields("Suppliercode") = "Suppliercode"
                Me.AssignmentParams("@param_Suppliercode") = Value
            Else
                Throw New NoCurrentAutoOrderInfoException
            End If
        End Set
    End Property

    Public Property Suppliername() As String
        Get
            If Not IsAffected Then
                Return Me.m_Suppliername
            End If
            Throw New NoCurrentAutoOrderInfoException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Suppliername") Then
                    Throw New ExpressionFoundException("Suppliername")
                End If
                Me.m_Suppliername = Value
                Me.DirtyFields("Suppliername") = "Suppliername"
                Me.AssignmentParams("@param_Suppliername") = Value
            Else
                Throw New NoCurrentAutoOrderInfoException
            End If
        End Set
    End Property

    Public Property Productcodes() As String
        Get
            If Not IsAffected Then
                Return Me.m_Productcodes
            End If
            Throw New NoCurrentAutoOrderInfoException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Productcodes") Then
                    Throw New ExpressionFoundException("Productcodes")
                End If
                Me.m_Productcodes = Value
                Me.DirtyFields("Productcodes") = "Productcodes"
                Me.AssignmentParams("@param_Productcodes") = Value
            Else
                Throw New NoCurrentAutoOrderInfoException
            End If
        End Set
    End Property

    Public Property Numberofitemsordered() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_Numberofitemsordered
            End If
            Throw New NoCurrentAutoOrderInfoException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Numberofitemsordered") Then
                    Throw New ExpressionFoundException("Numberofitemsordered")
                End If
                Me.m_Numberofitemsordered = Value
                Me.DirtyFields("Numberofitemsordered") = "Numberofitemsordered"
                Me.AssignmentParams("@param_Numberofitemsordered") = Value
            Else
                Throw New NoCurrentAutoOrderInfoException
            End If
        End Set
    End Property

    Public Property Orderquantity() As String
        Get
            If Not IsAffected Then
                Return Me.m_Orderquantity
            End If
            Throw New NoCurrentAutoOrderInfoException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Orderquantity") Then
                    Throw New ExpressionFoundException("Orderquantity")
                End If
                Me.m_Orderquantity = Value
                Me.DirtyFields("Orderquantity") = "Orderquantity"
                Me.AssignmentParams("@param_Orderquantity") = Value
            Else
                Throw New NoCurrentAutoOrderInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Ordervalue is a Double, so decimal amounts such as 0.1 are held as binary approximations
    ''' rather than exact values.
    ''' </summary>
    Public Property Ordervalue() As Double
        Get
            If Not IsAffected Then
                Return Me.m_Ordervalue
            End If
            Throw New NoCurrentAutoOrderInfoException
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Ordervalue") Then
                    Throw New ExpressionFoundException("Ordervalue")
                End If
                Me.m_Ordervalue = Value
                Me.DirtyFields("Ordervalue") = "Ordervalue"
                Me.AssignmentParams("@param_Ordervalue") = Value
            Else
                Throw New NoCurrentAutoOrderInfoException
            End If
        End Set
    End Property

    Public Property Orderprocessed() As Boolean
        Get
            If Not IsAffected Then
                Return Me.m_Orderprocessed
            End If
            Throw New NoCurrentAutoOrderInfoException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Orderprocessed") Then
                    Throw New ExpressionFoundException("Orderprocessed")
                End If
                Me.m_Orderprocessed = Value
                Me.DirtyFields("Orderprocessed") = "Orderprocessed"
                Me.AssignmentParams("@param_Orderprocessed") = Value
            Else
                Throw New NoCurrentAutoOrderInfoException
            End If
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Table is assigned only after the base constructor has returned, so the base constructor runs
    ''' before this instance names its table.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "AutoOrderInformation"
    End Sub

    ''' <summary>
    ''' The condition is handed to the base constructor with the last argument fixed at False.
    ''' GenericAutoUpd and GenericBackupDetails instead pass a caller-chosen IsLockRequired in that
    ''' position.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Condition, Connection, Transaction, False)
        Me.Table = "AutoOrderInformation"
    End Sub
#End Region
#Region "Methods"

    ''' <summary>
    ''' Loads the current reader row directly into the backing fields, bypassing the setters.
    ''' Loading therefore neither checks IsAffected or ExpressionParams nor adds entries to
    ''' DirtyFields or AssignmentParams. The reader must already be positioned on a row, and
    ''' GetOrdinal throws if any of the eight column names is absent from the result.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A DBNull column is skipped rather than assigned, so the field keeps whatever it held
            ' before: its default on a new instance, or an earlier value if the same object is
            ' loaded twice.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Serialnumber")) Then
                ' GetValue returns Object, which is converted to the field's type on assignment. A
                ' column value that cannot convert to Integer raises an exception here, and the
                ' remaining columns are not loaded.
                Me.m_Serialnumber = Reader.GetValue(Reader.GetOrdinal("Serialnumber"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliercode")) Then
                Me.m_Suppliercode = Reader.GetValue(Reader.GetOrdinal("Suppliercode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Suppliername")) Then
                Me.m_Suppliername = Reader.GetValue(Reader.GetOrdinal("Suppliername"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Productcodes")) Then
                Me.m_Productcodes = Reader.GetValue(Reader.GetOrdinal("Productcodes"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Numberofitemsordered")) Then
                Me.m_Numberofitemsordered = Reader.GetValue(Reader.GetOrdinal("Numberofitemsordered"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Orderquantity")) Then
                Me.m_Orderquantity = Reader.GetValue(Reader.GetOrdinal("Orderquantity"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Ordervalue")) Then
                Me.m_Ordervalue = Reader.GetValue(Reader.GetOrdinal("Ordervalue"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Orderprocessed")) Then
                Me.m_Orderprocessed = Reader.GetValue(Reader.GetOrdinal("Orderprocessed"))
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region
End Class
