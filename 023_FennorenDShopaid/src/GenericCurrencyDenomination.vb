' Wraps one row of the CurrencyDenomination table and exposes its CurrencyId and Amount columns on
' top of the GenericWrapper base. The typed setters update the backing field and also record the
' change in DirtyFields and AssignmentParams. SetFieldValuesToFieldMembers fills the fields from
' an open data reader. SetProperties and GetProperties move values in and out by name through a
' hashtable. Both typed properties throw NoCurrentCurrencyDenominationException whenever
' IsAffected is true.
Imports Fennoren, System.Data
Imports Fennoren.ShopaidExceptions

<Serializable()> _
Public MustInherit Class GenericCurrencyDenomination
    Inherits Fennoren.GenericWrapper
#Region " Public Properties "

    Private m_CurrencyId As Integer
    Public Property CurrencyId() As Integer
        Get
            ' Reads are refused once IsAffected is true; otherwise the value is whatever a setter
            ' or a reader load last stored.
            If Not Me.IsAffected Then
                Return m_CurrencyId
            Else
                Throw New NoCurrentCurrencyDenominationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then

                ' A pending expression parameter for this column blocks a plain assignment, so a
                ' column cannot hold both an expression and a literal value.
                If ExpressionParams.ContainsKey("@param_CurrencyId") Then
                    ' Trying to reset field value
                    Throw New ExpressionFoundException("CurrencyId")
                End If

                m_CurrencyId = Value

                ' Repeated sets overwrite the same DirtyFields and AssignmentParams entries rather
                ' than adding new ones, so only the last value is kept.
                DirtyFields("CurrencyId") = "CurrencyId"
                AssignmentParams("@param_CurrencyId") = Value

            Else
                Throw New NoCurrentCurrencyDenominationException()
            End If
        End Set

    End Property

    Private m_Amount As Double
    Public Property Amount() As Double
        Get
            If Not Me.IsAffected Then
                Return m_Amount
            Else
                Throw New NoCurrentCurrencyDenominationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then

                ' Same rule as CurrencyId: an expression already registered for Amount makes a
                ' direct assignment throw.
                If ExpressionParams.ContainsKey("@param_Amount") Then
                    ' Trying to reset field value
                    Throw New ExpressionFoundException("Amount")
                End If

                m_Amount = Value

                DirtyFields("Amount") = "Amount"
                AssignmentParams("@param_Amount") = Value

            Else
                Throw New NoCurrentCurrencyDenominationException()
            End If
        End Set

    End Property


#End Region

#Region " Constructors "
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is also used in the error text that SetFieldValuesToFieldMembers builds for a
        ' missing column.
        MyBase.Table = "CurrencyDenomination"


    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
    Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "CurrencyDenomination"


    End Sub

#End Region


#Region " Data Assignment "
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A DBNull column leaves the member untouched, so it keeps its earlier value, which is
            ' zero on a freshly built object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CurrencyId")) Then
                m_CurrencyId = CInt(Reader.GetValue(Reader.GetOrdinal("CurrencyId")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then
                m_Amount = CDbl(Reader.GetValue(Reader.GetOrdinal("Amount")))
            End If

        Catch e As IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a column the result set lacks; the
            ' reader is closed and the message is rethrown together with the table name.
            Reader.Close()
            Throw New ApplicationException("The Field " & e.Message & " does not exist in table " & Table)
        Catch e As Exception
            ' Any other failure also closes the reader before it is rethrown.
            Reader.Close()
            Throw e
        End Try
    End Sub

#End Region

#Region " Properties as Collections "

    Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)

        Try

            Dim PropertyName As String
            For Each PropertyName In PropertyTable.Keys
                ' Spaces are stripped from each key, so "Currency Id" becomes CurrencyId and
                ' @param_CurrencyId. This path does not check IsAffected or ExpressionParams and
                ' does not change m_CurrencyId or m_Amount.
                DirtyFields(Replace(PropertyName.ToString(), " ", "")) = "" & Replace(PropertyName.ToString(), " ", "") & ""
                AssignmentParams("@param_" & Replace(PropertyName.ToString(), " ", "")) = PropertyTable(PropertyName)
            Next
        Catch e As Exception
            Throw e
        End Try

    End Sub

    Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
        Dim TempTable As New Hashtable

        Dim PropertyName As String
        Dim CurrentInfo As System.Reflection.PropertyInfo
        Dim MyType As System.Type
        Try
            MyType = Me.GetType()
            ' The keys are copied first because PropertyTable is written inside the next loop, and
            ' changing a Hashtable while enumerating its own keys would throw.
            For Each PropertyName In PropertyTable.Keys
                TempTable.Add(PropertyName, PropertyTable.Item(PropertyName))
            Next

            For Each PropertyName In TempTable.Keys
                ' The lookup runs on the runtime type, so properties of derived classes are found
                ' too; reading through the getter keeps the IsAffected check.
                CurrentInfo = MyType.GetProperty(Replace(PropertyName, " ", ""))
                If Not CurrentInfo Is Nothing Then

                    PropertyTable(PropertyName) = CurrentInfo.GetValue(Me, Nothing)

                Else
                    ' Property was not found.
                    Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type CurrencyDenomination", Replace(PropertyName, " ", ""), "CurrencyDenomination")
                End If
            Next


        Catch e As Exception
            Throw e
        End Try
    End Sub
#End Region

End Class
