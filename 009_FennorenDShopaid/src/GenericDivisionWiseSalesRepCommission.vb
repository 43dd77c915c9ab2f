' Keeps one row of the DivisionWiseSalesRepCommission table: a division code, a salesman code,
' four Double commission amounts and a division group code. Each setter writes its field, marks
' the column in DirtyFields and queues the value in AssignmentParams under "@param_" plus the
' column name. It refuses the write if ExpressionParams already has an expression for that column.
' Every getter and setter throws NoCurrentDivisionWiseSalesRepCommissionException while IsAffected
' is true. SetFieldValuesToFieldMembers loads the fields straight from a data reader and skips all
' of that tracking.
Imports System.Data.SqlClient
Imports System.Security.Permissions
Imports Fennoren


#Region "GenericDivisionWiseSalesRepCommission"
<Serializable()> _
Public MustInherit Class GenericDivisionWiseSalesRepCommission
    Inherits GenericWrapper

#Region "Member Variables"

    ''' <summary>
    ''' Backing fields keep their type defaults (Nothing for the String, 0 for the Integers and
    ''' Doubles) until a setter or the reader assigns them. A NULL column leaves them unchanged.
    ''' </summary>
    Private m_Divisioncode As String
    Private m_Salesmancode As Integer
    Private m_Ordercommission As Double
    Private m_Deliverycommission As Double
    Private m_Delayedcommission As Double
    Private m_Paymentcommission As Double
    Private m_DivisionGroupCode As Integer

#End Region

#Region "Property Definitions"

    ''' <summary>
    ''' Shared pattern for all seven properties: both accessors throw while IsAffected is true, and
    ''' the setter fails when an expression is already registered for the same column.
    ''' </summary>
    Public Property Divisioncode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_Divisioncode
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.IsAffected Then
                ' Checked before any change, so a rejected write leaves the field, DirtyFields and
                ' AssignmentParams as they were.
                If ExpressionParams.ContainsKey("@param_Divisioncode") Then
                    Throw New ExpressionFoundException("Divisioncode")
                Else
                    Me.m_Divisioncode = value
                    DirtyFields("Divisioncode") = "Divisioncode"
                    AssignmentParams("@param_Divisioncode") = value
                End If
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Set

    End Property
    ''' <summary>
    ''' An Integer code, unlike the String Divisioncode. Reader values for this column must
    ''' therefore convert to Integer.
    ''' </summary>
    Public Property Salesmancode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_Salesmancode
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Salesmancode") Then
                    Throw New ExpressionFoundException("Salesmancode")
                Else
                    Me.m_Salesmancode = value
                    DirtyFields("Salesmancode") = "Salesmancode"
                    AssignmentParams("@param_Salesmancode") = value
                End If
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Set

    End Property
    ''' <summary>
    ''' The four commission amounts below are Doubles with identical tracking. Only the column and
    ''' parameter names differ between them.
    ''' </summary>
    Public Property Ordercommission() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Ordercommission
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Ordercommission") Then
                    Throw New ExpressionFoundException("Ordercommission")
                Else
                    Me.m_Ordercommission = value
                    DirtyFields("Ordercommission") = "Ordercommission"
                    AssignmentParams("@param_Ordercommission") = value
                End If
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Set

    End Property
    Public Property Deliverycommission() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Deliverycommission
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Deliverycommission") Then
                    Throw New ExpressionFoundException("Deliverycommission")
                Else
                    Me.m_Deliverycommission = value
                    DirtyFields("Deliverycommission") = "Deliverycommission"
                    AssignmentParams("@param_Deliverycommission") = value
                End If
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Set

    End Property
    Public Property Delayedcommission() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Delayedcommission
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Delayedcommission") Then
                    Throw New ExpressionFoundException("Delayedcommission")
                Else
                    Me.m_Delayedcommission = value
                    DirtyFields("Delayedcommission") = "Delayedcommission"
                    AssignmentParams("@param_Delayedcommission") = value
                End If
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Set

    End Property
    Public Property Paymentcommission() As Double
        Get
            If Not Me.IsAffected Then
                Return Me.m_Paymentcommission
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Get
        Set(ByVal value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Paymentcommission") Then
                    Throw New ExpressionFoundException("Paymentcommission")
                Else
                    Me.m_Paymentcommission = value
                    DirtyFields("Paymentcommission") = "Paymentcommission"
                    AssignmentParams("@param_Paymentcommission") = value
                End If
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Set

    End Property
    ''' <summary>
    ''' The second Integer code, handled like Salesmancode. A new column needs a field, a property
    ''' with these guards, and a line in SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property DivisionGroupCode() As Integer
        Get
            If Not Me.IsAffected Then
                Return Me.m_DivisionGroupCode
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionGroupCode") Then
                    Throw New ExpressionFoundException("DivisionGroupCode")
                Else
                    Me.m_DivisionGroupCode = value
                    DirtyFields("DivisionGroupCode") = "DivisionGroupCode"
                    AssignmentParams("@param_DivisionGroupCode") = value
                End If
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Set

    End Property
#End Region
#Region "Constructors"
    ''' <summary>
    ''' Passes the connection and optional transaction to GenericWrapper, then sets Table to
    ''' "DivisionWiseSalesRepCommission".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "DivisionWiseSalesRepCommission"

    End Sub

    ''' <summary>
    ''' The condition and lock flag go to the base constructor unchanged. Table is set only after
    ''' that call returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "DivisionWiseSalesRepCommission"


    End Sub

#End Region
    ''' <summary>
    ''' Loads one reader row directly into the fields, so no column is marked dirty or queued. Each
    ''' column is found by name, and every one of the seven must be present or GetOrdinal fails.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("Divisioncode")) Then Me.m_Divisioncode = CType(Reader.GetValue(Reader.GetOrdinal("Divisioncode")), String)
            ' CType to Integer rounds a fractional value to the nearest even number, so 2.5
            ' becomes 2. It throws for values outside the Integer range.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salesmancode")) Then Me.m_Salesmancode = CType(Reader.GetValue(Reader.GetOrdinal("Salesmancode")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Ordercommission")) Then Me.m_Ordercommission = CType(Reader.GetValue(Reader.GetOrdinal("Ordercommission")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Deliverycommission")) Then Me.m_Deliverycommission = CType(Reader.GetValue(Reader.GetOrdinal("Deliverycommission")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Delayedcommission")) Then Me.m_Delayedcommission = CType(Reader.GetValue(Reader.GetOrdinal("Delayedcommission")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Paymentcommission")) Then Me.m_Paymentcommission = CType(Reader.GetValue(Reader.GetOrdinal("Paymentcommission")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionGroupCode")) Then Me.m_DivisionGroupCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionGroupCode")), Integer)
        Catch Ex As Exception
            ' A lookup or conversion failure reaches the caller. Fields set before the failing
            ' column keep their new values.
            Throw Ex
        End Try

    End Sub

End Class
#End Region
