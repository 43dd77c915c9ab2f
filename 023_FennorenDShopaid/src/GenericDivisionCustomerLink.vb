' Holds one row of the DivisionCustomerLink table as typed members and records each change made
' through its properties. Values arrive in two ways. SetFieldValuesToFieldMembers copies a data
' reader's current row straight into the members and records nothing. Each property setter updates
' its member and also records the field name in DirtyFields and the new value under an "@param_"
' key in AssignmentParams. Every getter and setter first checks the inherited IsAffected flag and
' throws NoCurrentDivisionCustomerLinkException when it is True, so the values can be read or
' changed only while it is False.
Imports System.Data
Imports Microsoft.VisualBasic

<Serializable()>
Public MustInherit Class GenericDivisionCustomerLink
    Inherits GenericWrapper

    ''' <summary>
    ''' Each member holds its type's default (0, Nothing or False) until a reader row or a setter
    ''' fills it.
    ''' </summary>
    Private m_CustomerCode As Integer

    Private m_DivisionCode As String

    ''' <summary>
    ''' As a Byte this count is limited to 0 to 255, so a stored value of 300 makes CByte in
    ''' SetFieldValuesToFieldMembers throw an OverflowException.
    ''' </summary>
    Private m_MaxNoOfBillsAllowed As Byte

    Private m_MaxValueInSingleBill As Double

    Private m_Creditlimit As Double

    Private m_Creditdays As Integer

    Private m_Discountpercent As Double

    Private m_AllowBilling As Boolean

    Private m_SalesRepCode As Integer

    ''' <summary>
    ''' Every property below follows this same pattern: a read or write is refused while IsAffected
    ''' is True.
    ''' </summary>
    Public Property [CustomerCode]() As Integer
        Get
            If Not IsAffected Then
                Return m_CustomerCode
            Else
                Throw (New NoCurrentDivisionCustomerLinkException())
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' A field already bound to an expression in ExpressionParams cannot also take a
                ' literal value. The setter throws before changing anything, so the member keeps
                ' its old value.
                If (ExpressionParams.ContainsKey("@param_CustomerCode")) Then
                    Throw (New ExpressionFoundException("CustomerCode"))
                End If

                ' The member changes at once, so the getter returns the new value straight away.
                m_CustomerCode = Value

                ' Both entries are keyed by field name, so setting CustomerCode to 10 and then to
                ' 12 leaves one dirty entry and @param_CustomerCode holding 12.
                DirtyFields("CustomerCode") = "CustomerCode"
                AssignmentParams("@param_CustomerCode") = Value
            Else
                Throw (New NoCurrentDivisionCustomerLinkException())
            End If
        End Set
    End Property

    Public Property [DivisionCode]() As String
        Get
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw (New NoCurrentDivisionCustomerLinkException())
            End If
        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_DivisionCode")) Then
                    Throw (New ExpressionFoundException("DivisionCode"))
                End If

                m_DivisionCode = Value

                DirtyFields("DivisionCode") = "DivisionCode"
                AssignmentParams("@param_DivisionCode") = Value
            Else
                Throw (New NoCurrentDivisionCustomerLinkException())
            End If
        End Set
    End Property

    Public Property [MaxNoOfBillsAllowed]() As Byte
        Get
            If Not IsAffected Then
                Return m_MaxNoOfBillsAllowed
            Else
                Throw (New NoCurrentDivisionCustomerLinkException())
            End If
        End Get

        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_MaxNoOfBillsAllowed")) Then
                    Throw (New ExpressionFoundException("MaxNoOfBillsAllowed"))
                End If

                m_MaxNoOfBillsAllowed = Value

                DirtyFields("MaxNoOfBillsAllowed") = "MaxNoOfBillsAllowed"
                ' The queued value is the Byte itself, so it always lies between 0 and 255.
                AssignmentParams("@param_MaxNoOfBillsAllowed") = Value
            Else
                Throw (New NoCurrentDivisionCustomerLinkException())
            End If
        End Set
    End Property

    Public Property [MaxValueInSingleBill]() As Double
        Get
            If Not IsAffected Then
                Return m_MaxValueInSingleBill
            Else
                Throw (New NoCurrentDivisionCustomerLinkException())
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_MaxValueInSingleBill")) Then
                    Throw (New ExpressionFoundException("MaxValueInSingleBill"))
                End If

                m_MaxValueInSingleBill = Value

                DirtyFields("MaxValueInSingleBill") = "MaxValueInSingleBill"
                AssignmentParams("@param_MaxValueInSingleBill") = Value
            Else
                Throw (New NoCurrentDivisionCustomerLinkException())
            End If
        End Set
    End Property

    Public Property [Creditlimit]() As Double
        Get
            If Not IsAffected Then
                Return m_Creditlimit
            Else
                Throw (New NoCurrentDivisionCustomerLinkException())
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_Creditlimit")) Then
                    Throw (New ExpressionFoundException("Creditlimit"))
                End If

                m_Creditlimit = Value

                DirtyFields("Creditlimit") = "Creditlimit"
                AssignmentParams("@param_Creditlimit") = Value
            Else
                Throw (New NoCurrentDivisionCustomerLinkException())
            End If
        End Set
    End Property

    Public Property [Creditdays]() As Integer
        Get
            If Not IsAffected Then
                Return m_Creditdays
            Else
                Throw (New NoCurrentDivisionCustomerLinkException())
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_Creditdays")) Then
                    Throw (New ExpressionFoundException("Creditdays"))
                End If

                m_Creditdays = Value

                DirtyFields("Creditdays") = "Creditdays"
                AssignmentParams("@param_Creditdays") = Value
            Else
                Throw (New NoCurrentDivisionCustomerLinkException())
            End If
        End Set
    End Property

    Public Property [Discountpercent]() As Double
        Get
            If Not IsAffected Then
                Return m_Discountpercent
            Else
                Throw (New NoCurrentDivisionCustomerLinkException())
            End If
        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_Discountpercent")) Then
                    Throw (New ExpressionFoundException("Discountpercent"))
                End If

                m_Discountpercent = Value

                DirtyFields("Discountpercent") = "Discountpercent"
                AssignmentParams("@param_Discountpercent") = Value
            Else
                Throw (New NoCurrentDivisionCustomerLinkException())
            End If
        End Set
    End Property

    Public Property [AllowBilling]() As Boolean
        Get
            If Not IsAffected Then
                Return m_AllowBilling
            Else
                Throw (New NoCurrentDivisionCustomerLinkException())
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_AllowBilling")) Then
                    Throw (New ExpressionFoundException("AllowBilling"))
                End If

                m_AllowBilling = Value

                DirtyFields("AllowBilling") = "AllowBilling"
                AssignmentParams("@param_AllowBilling") = Value
            Else
                Throw (New NoCurrentDivisionCustomerLinkException())
            End If
        End Set
    End Property

    Public Property [SalesRepCode]() As Integer
        Get
            If Not IsAffected Then
                Return m_SalesRepCode
            Else
                Throw (New NoCurrentDivisionCustomerLinkException())
            End If
        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If (ExpressionParams.ContainsKey("@param_SalesRepCode")) Then
                    Throw (New ExpressionFoundException("SalesRepCode"))
                End If

                m_SalesRepCode = Value

                DirtyFields("SalesRepCode") = "SalesRepCode"
                AssignmentParams("@param_SalesRepCode") = Value
            Else
                Throw (New NoCurrentDivisionCustomerLinkException())
            End If
        End Set
    End Property


    ''' <summary>
    ''' Hands the connection, and the transaction if one is given, to the base constructor, and then
    ''' names DivisionCustomerLink as the inherited Table.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)

        Table = "DivisionCustomerLink"
    End Sub

    ''' <summary>
    ''' Passes a condition string and a lock flag, which is False unless given, to the base
    ''' constructor along with the connection and transaction. Table is set only after the base
    ''' constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        Table = "DivisionCustomerLink"
    End Sub

    ' Assigns values to respective field variables from reader supplied
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are found by name, so their order in the reader does not matter. A NULL column
        ' is skipped, which leaves its member unchanged rather than reset: if an earlier row set
        ' Creditdays to 30 and this row holds NULL, m_Creditdays stays 30.
        Try
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")))) Then
                m_CustomerCode = CInt(Reader.GetValue(Reader.GetOrdinal("CustomerCode")))
            End If

            If (Not (Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")))) Then
                m_DivisionCode = CStr(Reader.GetValue(Reader.GetOrdinal("DivisionCode")))
            End If

            If (Not (Reader.IsDBNull(Reader.GetOrdinal("MaxNoOfBillsAllowed")))) Then
                m_MaxNoOfBillsAllowed = CByte(Reader.GetValue(Reader.GetOrdinal("MaxNoOfBillsAllowed")))
            End If

            If (Not (Reader.IsDBNull(Reader.GetOrdinal("MaxValueInSingleBill")))) Then
                m_MaxValueInSingleBill = CDbl(Reader.GetValue(Reader.GetOrdinal("MaxValueInSingleBill")))
            End If

            If (Not (Reader.IsDBNull(Reader.GetOrdinal("Creditlimit")))) Then
                ' CDbl accepts any numeric column type, so a credit limit stored as a decimal such
                ' as 5000.75 becomes the nearest Double.
                m_Creditlimit = CDbl(Reader.GetValue(Reader.GetOrdinal("Creditlimit")))
            End If

            If (Not (Reader.IsDBNull(Reader.GetOrdinal("Creditdays")))) Then
                m_Creditdays = CInt(Reader.GetValue(Reader.GetOrdinal("Creditdays")))
            End If

            If (Not (Reader.IsDBNull(Reader.GetOrdinal("Discountpercent")))) Then
                m_Discountpercent = CDbl(Reader.GetValue(Reader.GetOrdinal("Discountpercent")))
            End If

            If (Not (Reader.IsDBNull(Reader.GetOrdinal("AllowBilling")))) Then
                ' CBool turns a numeric flag into a Boolean: 0 gives False and any other number
                ' gives True.
                m_AllowBilling = CBool(Reader.GetValue(Reader.GetOrdinal("AllowBilling")))
            End If

            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SalesRepCode")))) Then
                m_SalesRepCode = CInt(Reader.GetValue(Reader.GetOrdinal("SalesRepCode")))
            End If
        Catch ex As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException when a column is missing. The reader is
            ' closed before the error is rethrown as an ApplicationException that names Table.
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            ' Any other failure, such as a conversion overflow, also closes the reader before it
            ' is rethrown. On success the reader stays open, so closing it is left to the caller.
            Reader.Close()
            Throw (ex)
        End Try
    End Sub
End Class
