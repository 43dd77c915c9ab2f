' Holds one record of the DivisionWiseSalesRepCommission table as seven typed private fields.
' SetFieldValuesToFieldMembers fills them from a data reader, and the public properties read and
' write them. Every getter and setter first calls IsAffected() and throws
' NoCurrentDivisionWiseSalesRepCommissionException when it returns true. A setter rejects any
' column that already has an entry in ExpressionParams. Otherwise it stores the value, marks the
' column in DirtyFields and records the value in AssignmentParams under "@param_" plus the column
' name. Both constructors set Table after the base constructor has run.
Option Strict Off

<Serializable()> _
Public MustInherit Class GenericDivisionWiseSalesRepCommission
    Inherits Fennoren.GenericWrapper
#Region "Fields"

    ''' <summary>
    ''' Stays Nothing until it is assigned or loaded from a non-null column.
    ''' </summary>
    Private m_Divisioncode As String

    Public Property Divisioncode() As String
        Get
            ' When IsAffected() is true, reads throw instead of returning whatever the field last
            ' held.
            If Not IsAffected() Then
                Return m_Divisioncode
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected() Then
                ' A column cannot take both an expression and a plain value, so an existing
                ' "@param_Divisioncode" expression blocks the assignment.
                If ExpressionParams.ContainsKey("@param_Divisioncode") = True Then
                    Throw New Fennoren.ExpressionFoundException("Divisioncode")
                Else
                    m_Divisioncode = Value
                    ' The column name serves as both key and value, so setting the property
                    ' repeatedly leaves a single entry.
                    DirtyFields("Divisioncode") = "Divisioncode"
                    ' Setting the property again overwrites the entry, so the last assignment
                    ' wins. For example, setting "A" and then "B" leaves only "B" under
                    ' "@param_Divisioncode".
                    AssignmentParams("@param_Divisioncode") = Value
                End If
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Defaults to 0, and stays 0 if the loaded column is null on a fresh object.
    ''' </summary>
    Private m_Salesmancode As Integer

    Public Property Salesmancode() As Integer
        Get
            If Not IsAffected() Then
                Return m_Salesmancode
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                ' Uses the same "@param_" naming as the AssignmentParams entry below, so the
                ' expression check and the stored value refer to the same key.
                If ExpressionParams.ContainsKey("@param_Salesmancode") = True Then
                    Throw New Fennoren.ExpressionFoundException("Salesmancode")
                Else
                    m_Salesmancode = Value
                    DirtyFields("Salesmancode") = "Salesmancode"
                    AssignmentParams("@param_Salesmancode") = Value
                End If
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Defaults to 0.0 until it is assigned or loaded from a non-null column.
    ''' </summary>
    Private m_Ordercommission As Double

    Public Property Ordercommission() As Double
        Get
            If Not IsAffected() Then
                Return m_Ordercommission
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_Ordercommission") = True Then
                    Throw New Fennoren.ExpressionFoundException("Ordercommission")
                Else
                    m_Ordercommission = Value
                    DirtyFields("Ordercommission") = "Ordercommission"
                    AssignmentParams("@param_Ordercommission") = Value
                End If
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Set
    End Property


    Private m_Deliverycommission As Double

    Public Property Deliverycommission() As Double
        Get
            If Not IsAffected() Then
                Return m_Deliverycommission
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_Deliverycommission") = True Then
                    Throw New Fennoren.ExpressionFoundException("Deliverycommission")
                Else
                    m_Deliverycommission = Value
                    DirtyFields("Deliverycommission") = "Deliverycommission"
                    AssignmentParams("@param_Deliverycommission") = Value
                End If
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Set
    End Property


    Private m_Delayedcommission As Double

    Public Property Delayedcommission() As Double
        Get
            If Not IsAffected() Then
                Return m_Delayedcommission
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_Delayedcommission") = True Then
                    Throw New Fennoren.ExpressionFoundException("Delayedcommission")
                Else
                    m_Delayedcommission = Value
                    DirtyFields("Delayedcommission") = "Delayedcommission"
                    AssignmentParams("@param_Delayedcommission") = Value
                End If
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Set
    End Property


    Private m_Paymentcommission As Double

    Public Property Paymentcommission() As Double
        Get
            If Not IsAffected() Then
                Return m_Paymentcommission
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_Paymentcommission") = True Then
                    Throw New Fennoren.ExpressionFoundException("Paymentcommission")
                Else
                    m_Paymentcommission = Value
                    DirtyFields("Paymentcommission") = "Paymentcommission"
                    AssignmentParams("@param_Paymentcommission") = Value
                End If
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Follows the same guard, expression check and dirty-tracking pattern as the other properties,
    ''' for the last of the seven columns.
    ''' </summary>
    Private m_DivisionGroupCode As Integer

    Public Property DivisionGroupCode() As Integer
        Get
            If Not IsAffected() Then
                Return m_DivisionGroupCode
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected() Then
                If ExpressionParams.ContainsKey("@param_DivisionGroupCode") = True Then
                    Throw New Fennoren.ExpressionFoundException("DivisionGroupCode")
                Else
                    m_DivisionGroupCode = Value
                    DirtyFields("DivisionGroupCode") = "DivisionGroupCode"
                    AssignmentParams("@param_DivisionGroupCode") = Value
                End If
            Else
                Throw New NoCurrentDivisionWiseSalesRepCommissionException
            End If
        End Set
    End Property
#End Region

#Region "operations"

    ''' <summary>
    ''' Takes no condition. The connection and optional transaction are handed to the base
    ''' constructor, and then the table name is fixed.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "DivisionWiseSalesRepCommission"
    End Sub

    ''' <summary>
    ''' Condition, connection, transaction and IsLockRequired pass to the base constructor
    ''' unchanged. Table is set only after that call returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "DivisionWiseSalesRepCommission"
    End Sub

    ''' <summary>
    ''' Writes straight to the backing fields and bypasses the setters. Loading therefore adds
    ''' nothing to DirtyFields or AssignmentParams and skips the IsAffected() check. A null column
    ''' leaves its field at its prior value: 0 or Nothing on a fresh object, or the earlier value if
    ''' the object is loaded again.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' GetOrdinal throws IndexOutOfRangeException when the result set lacks the named
            ' column, and the first Catch block handles that.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Divisioncode")) Then
                ' CType converts whatever the provider returns. For example, a numeric column
                ' holding 12 becomes the Integer or Double that the field needs, and a value that
                ' cannot convert throws InvalidCastException.
                m_Divisioncode = CType(Reader.GetValue(Reader.GetOrdinal("Divisioncode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Salesmancode")) Then
                m_Salesmancode = CType(Reader.GetValue(Reader.GetOrdinal("Salesmancode")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Ordercommission")) Then
                m_Ordercommission = CType(Reader.GetValue(Reader.GetOrdinal("Ordercommission")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Deliverycommission")) Then
                m_Deliverycommission = CType(Reader.GetValue(Reader.GetOrdinal("Deliverycommission")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Delayedcommission")) Then
                m_Delayedcommission = CType(Reader.GetValue(Reader.GetOrdinal("Delayedcommission")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Paymentcommission")) Then
                m_Paymentcommission = CType(Reader.GetValue(Reader.GetOrdinal("Paymentcommission")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionGroupCode")) Then
                m_DivisionGroupCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionGroupCode")), Integer)
            End If
        Catch ex As System.IndexOutOfRangeException
            ' Closes the reader before rethrowing so the failed load does not leave it open. The
            ' message appends ex.Message and the table name.
            Reader.Close()
            Throw New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a failed CType conversion, also closes the reader before
            ' the exception propagates.
            Reader.Close()
            Throw ex
        End Try
    End Sub

#End Region

End Class
