' Maps one row of the LocationwiseStockLevel table onto three Integer properties on top of
' Fennoren.GenericWrapper. SetFieldValuesToFieldMembers copies a row from an IDataReader into the
' private fields. Each setter writes its field and queues the change in the base's DirtyFields and
' AssignmentParams under an "@param_" name. While the base's IsAffected flag is True, every getter
' and setter throws NoCurrentLocationwiseStockLevelException. A setter also throws
' ExpressionFoundException when ExpressionParams already holds an entry for that column.
Imports Fennoren
Imports System.Data

'Manual Changes : User GenericLocationwiseStockLevel class to place your customisations
'-----------------------------------------------------------------------------

''' <summary>
''' The Generic class for the table LOCATIONWISESTOCKLEVEL. DO NOT MODIFY
''' </summary>
<Serializable()> _
Public MustInherit Class GenericLocationwiseStockLevel
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' All three fields are Integers starting at 0. A NULL column on load leaves 0 on a fresh
    ''' object, so a NULL Minimumstocklevel reads the same as a stored 0.
    ''' </summary>
    Private m_LocationID As Integer
    Private m_Productcode As Integer
    Private m_Minimumstocklevel As Integer
    Public Property LocationID() As Integer
        Get
            If IsAffected = False Then Return m_LocationID
            Throw New NoCurrentLocationwiseStockLevelException
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' This check runs before the field is written, so a rejected assignment leaves the
                ' field and both queues unchanged.
                If ExpressionParams.ContainsKey("@param_LocationID") Then Throw New ExpressionFoundException("LocationID")
                m_LocationID = Value
                ' Repeated assignments keep one DirtyFields entry, and AssignmentParams holds only
                ' the latest value.
                DirtyFields.Item("LocationID") = "LocationID"
                AssignmentParams.Item("@param_LocationID") = Value
            Else
                Throw New NoCurrentLocationwiseStockLevelException
            End If
        End Set
    End Property
    Public Property Productcode() As Integer
        Get
            If IsAffected = False Then Return m_Productcode
            Throw New NoCurrentLocationwiseStockLevelException
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Productcode") Then Throw New ExpressionFoundException("Productcode")
                m_Productcode = Value
                DirtyFields.Item("Productcode") = "Productcode"
                AssignmentParams.Item("@param_Productcode") = Value
            Else
                Throw New NoCurrentLocationwiseStockLevelException
            End If
        End Set
    End Property
    Public Property Minimumstocklevel() As Integer
        Get
            If IsAffected = False Then Return m_Minimumstocklevel
            Throw New NoCurrentLocationwiseStockLevelException
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Minimumstocklevel") Then Throw New ExpressionFoundException("Minimumstocklevel")
                m_Minimumstocklevel = Value
                DirtyFields.Item("Minimumstocklevel") = "Minimumstocklevel"
                AssignmentParams.Item("@param_Minimumstocklevel") = Value
            Else
                Throw New NoCurrentLocationwiseStockLevelException
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after MyBase.New returns, so the base constructor runs before
        ' this name is set.
        Table = "LocationwiseStockLevel"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        Table = "LocationwiseStockLevel"
    End Sub

    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetValue returns Object, which is converted late-bound into an Integer. A value of
            ' Decimal 2.5 would be stored as 2, because VB rounds halves to the even number.
            If Reader.IsDBNull(Reader.GetOrdinal("LocationID")) = False Then m_LocationID = Reader.GetValue(Reader.GetOrdinal("LocationID"))
            If Reader.IsDBNull(Reader.GetOrdinal("Productcode")) = False Then m_Productcode = Reader.GetValue(Reader.GetOrdinal("Productcode"))
            If Reader.IsDBNull(Reader.GetOrdinal("Minimumstocklevel")) = False Then m_Minimumstocklevel = Reader.GetValue(Reader.GetOrdinal("Minimumstocklevel"))
        Catch Ex As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException for an unknown column name. The reader is
            ' closed and the error is reworded with the table name.
            Reader.Close()
            Throw New ApplicationException("The Field " & Ex.Message & " does not exist in table " & Table)
        Catch Ex As Exception
            ' Any other failure also closes the reader before the exception is rethrown.
            Reader.Close()
            Throw Ex
        End Try
    End Sub

End Class
