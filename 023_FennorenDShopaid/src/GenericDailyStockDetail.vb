' Maps one DailyStockDetail row (TransDate, ID, ProductCode, Stock) onto typed properties built on
' GenericWrapper's change tracking. SetFieldValuesToFieldMembers loads the backing fields from a
' data reader. The typed setters and SetProperties record changes in DirtyFields and
' AssignmentParams under "@param_" keys. GetProperties reads values back by name through
' reflection. The shared DeleteAll overloads run a DELETE through a command the caller supplies.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren

''' <summary>
''' The class is abstract, so only subclasses build it, and both protected constructors set Table to
''' "DailyStockDetail" once the base constructor has returned.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericDailyStockDetail
    Inherits GenericWrapper



#Region "Property Fields"
    ''' <summary>
    ''' The typed setters and SetFieldValuesToFieldMembers change these backing fields, but
    ''' SetProperties never does.
    ''' </summary>
    Private m_TransDate As DateTime
    Private m_ID As Integer
    Private m_ProductCode As Integer
    Private m_Stock As Double

#End Region


#Region "Properties Of DailyStockDetail"

    ''' <summary>
    ''' Each getter and setter checks IsAffected first and throws NoCurrentDailyStockDetailException
    ''' instead of touching the field while it is true.
    ''' </summary>
    Public Property TransDate() As DateTime
        Get
            If Not IsAffected Then
                Return Me.m_TransDate
            Else
                Throw New NoCurrentDailyStockDetailException
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not IsAffected Then
                ' The setter refuses a field that already has an ExpressionParams entry, so it
                ' never adds a plain assignment next to an existing expression.
                If Me.ExpressionParams.ContainsKey("@param_TransDate") Then
                    Throw New ExpressionFoundException("TransDate")
                Else
                    Me.m_TransDate = value
                    ' The dirty mark and the "@param_TransDate" entry go with the field write,
                    ' because writing only m_TransDate would leave the base collections unaware of
                    ' the change.
                    Me.DirtyFields("TransDate") = "TransDate"
                    Me.AssignmentParams("@param_TransDate") = value
                End If
            Else
                Throw New NoCurrentDailyStockDetailException
            End If
        End Set
    End Property

    Public Property ID() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_ID
            Else
                Throw New NoCurrentDailyStockDetailException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                Else
                    Me.m_ID = value
                    Me.DirtyFields("ID") = "ID"
                    Me.AssignmentParams("@param_ID") = value
                End If
            Else
                Throw New NoCurrentDailyStockDetailException
            End If
        End Set
    End Property

    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_ProductCode
            Else
                Throw New NoCurrentDailyStockDetailException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    Me.m_ProductCode = value
                    Me.DirtyFields("ProductCode") = "ProductCode"
                    Me.AssignmentParams("@param_ProductCode") = value
                End If
            Else
                Throw New NoCurrentDailyStockDetailException
            End If
        End Set
    End Property

    Public Property Stock() As Double
        Get
            If Not IsAffected Then
                Return Me.m_Stock
            Else
                Throw New NoCurrentDailyStockDetailException
            End If
        End Get
        Set(ByVal value As Double)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Stock") Then
                    Throw New ExpressionFoundException("Stock")
                Else
                    Me.m_Stock = value
                    Me.DirtyFields("Stock") = "Stock"
                    Me.AssignmentParams("@param_Stock") = value
                End If
            Else
                Throw New NoCurrentDailyStockDetailException
            End If
        End Set
    End Property


#End Region

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "DailyStockDetail"

    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "DailyStockDetail"


    End Sub


    ''' <summary>
    ''' Copies the reader's current row into the fields and skips any NULL column, so that field
    ''' keeps its earlier value (DateTime.MinValue, 0 or 0.0 on a fresh object). The setters are not
    ''' used here, so nothing is marked dirty.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransDate")) Then
                Me.m_TransDate = CDate(Reader.GetValue(Reader.GetOrdinal("TransDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
                Me.m_ID = CInt(Reader.GetValue(Reader.GetOrdinal("ID")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                Me.m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Stock")) Then
                Me.m_Stock = CDbl(Reader.GetValue(Reader.GetOrdinal("Stock")))
            End If

        Catch ex As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for a column the result set lacks. The
            ' reader is closed and the error is rethrown with the table name added to the original
            ' message.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message() & " does not exist in table " & MyBase.Table)
        Catch ex As Exception
            ' Any other failure, such as CDbl rejecting a Stock value, also closes the reader
            ' before the exception goes up.
            Reader.Close()
            Throw ex
        End Try
    End Sub


    Public Sub SetProperties(ByVal PropertyTable As Hashtable)

        Try

            Dim PropertyName As String

            For Each PropertyName In PropertyTable.Keys

                ' String.Concat with two empty strings gives back the stripped name unchanged.
                DirtyFields(Replace(PropertyName.ToString, " ", "")) = String.Concat("", Replace(PropertyName.ToString, " ", ""), "")
                AssignmentParams("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
            Next
        Catch ex As Exception
            Throw ex

        End Try
    End Sub


    ''' <summary>
    ''' Overwrites each value in PropertyTable with the current value of the property whose name is
    ''' the key with spaces removed. The value is read by reflection, so the getter's IsAffected
    ''' check still applies.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)


        Try

            Dim PropertyName As String
            Dim PropertyInf As Reflection.PropertyInfo
            Dim thisTyp As Type
            Dim RetTbl As Hashtable = New Hashtable
            thisTyp = Me.GetType

            ' The keys are copied into RetTbl first, because assigning into PropertyTable while
            ' enumerating its own Keys would break that enumeration.
            For Each PropertyName In PropertyTable.Keys
                RetTbl.Add(PropertyName, PropertyTable.Item(PropertyName))
            Next

            For Each PropertyName In RetTbl.Keys

                PropertyInf = thisTyp.GetProperty(Replace(PropertyName, " ", ""))

                If PropertyInf IsNot Nothing Then

                    PropertyTable(PropertyName) = PropertyInf.GetValue(Me, Nothing)

                Else

                    ' An unknown name ends the loop here, so earlier entries already hold property
                    ' values and later ones still hold what the caller passed.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & _
                    " in type DailyStockDetail", Replace(PropertyName, " ", ""), "DailyStockDetail")

                End If
            Next
        Catch ex As Exception
            Throw ex

        End Try
    End Sub


    ''' <summary>
    ''' The caller's command has its Connection, CommandText and Transaction overwritten, and the
    ''' row count from ExecuteNonQuery is returned. Trans may be Nothing.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Cmd As IDbCommand, _
    ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            Dim SQL As String
            SQL = "DELETE FROM DailyStockDetail"
            With Cmd
                .Connection = Con
                .CommandText = SQL
                .Transaction = Trans
                Return .ExecuteNonQuery()
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    Public Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As IDbCommand, _
  ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            Dim SQL As String
            ' Condition is appended after WHERE exactly as given, so it must be a full SQL
            ' predicate such as "ID = 5".
            SQL = "DELETE FROM DailyStockDetail WHERE " & Condition
            With Cmd
                .Connection = Con
                .CommandText = SQL
                .Transaction = Trans
                Return .ExecuteNonQuery()
            End With


        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
