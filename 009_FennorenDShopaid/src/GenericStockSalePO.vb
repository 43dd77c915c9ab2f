' Maps the LoadedPODate, Code, UserName and SystemName columns of the StockSalePO table onto
' private fields for the GenericWrapper base. Each setter stores the value, marks the property in
' DirtyFields and puts the value in AssignmentParams under its "@param_" name. Both getter and
' setter throw NoCurrentStockSalePOException while IsAffected is true.
' SetFieldValuesToFieldMembers fills the fields from a data reader without marking anything dirty.
Imports System.Data
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericStockSalePO
    Inherits GenericWrapper

    ''' <summary>
    ''' Each field holds the last value read from a reader or assigned through its property.
    ''' </summary>
    Private m_LoadedPODate As DateTime
    Private m_Code As String
    Private m_UserName As String
    Private m_SystemName As String

    Public Property LoadedPODate() As DateTime
        Get
            ' While IsAffected is true, reading and writing the property both throw.
            If Not IsAffected Then
                Return m_LoadedPODate
            Else
                Throw New NoCurrentStockSalePOException
            End If
        End Get
        Set(value As DateTime)
            If Not IsAffected Then
                ' A column that already has an entry in ExpressionParams cannot also take a plain
                ' value, so the setter throws ExpressionFoundException with the property name.
                If ExpressionParams.ContainsKey("@param_LoadedPODate") Then
                    Throw New ExpressionFoundException("LoadedPODate")
                Else
                    m_LoadedPODate = value
                    ' DirtyFields uses the property name as both key and value, so repeated sets
                    ' keep one entry, and AssignmentParams keeps only the latest value. For
                    ' example, setting LoadedPODate twice leaves one dirty entry, with the second
                    ' date under "@param_LoadedPODate".
                    DirtyFields("LoadedPODate") = "LoadedPODate"
                    AssignmentParams("@param_LoadedPODate") = value
                End If
            Else
                Throw New NoCurrentStockSalePOException
            End If

        End Set
    End Property

    Public Property Code() As String
        Get
            If Not IsAffected Then
                Return m_Code
            Else
                Throw New NoCurrentStockSalePOException
            End If
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Code") Then
                    Throw New ExpressionFoundException("Code")
                Else
                    m_Code = value
                    DirtyFields("Code") = "Code"
                    AssignmentParams("@param_Code") = value
                End If
            Else
                Throw New NoCurrentStockSalePOException
            End If

        End Set
    End Property

    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentStockSalePOException
            End If
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    m_UserName = value
                    DirtyFields("UserName") = "UserName"
                    AssignmentParams("@param_UserName") = value
                End If
            Else
                Throw New NoCurrentStockSalePOException
            End If

        End Set
    End Property

    Public Property SystemName() As String
        Get
            If Not IsAffected Then
                Return m_SystemName
            Else
                Throw New NoCurrentStockSalePOException
            End If
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SystemName") Then
                    Throw New ExpressionFoundException("SystemName")
                Else
                    m_SystemName = value
                    DirtyFields("SystemName") = "SystemName"
                    AssignmentParams("@param_SystemName") = value
                End If
            Else
                Throw New NoCurrentStockSalePOException
            End If

        End Set
    End Property
    ''' <summary>
    ''' Table is set only after the base constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "StockSalePO"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base constructor unchanged.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "StockSalePO"
    End Sub

    ''' <summary>
    ''' Each column is looked up by name with GetOrdinal, so the reader must expose all four column
    ''' names. A DBNull column leaves its field at its earlier value, which for a new instance is
    ''' Nothing or the default DateTime.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            'Set the value of every property from the reader.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("LoadedPODate"))) Then m_LoadedPODate = CType(Reader.GetValue(Reader.GetOrdinal("LoadedPODate")), DateTime)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Code"))) Then m_Code = CType(Reader.GetValue(Reader.GetOrdinal("Code")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("UserName"))) Then m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SystemName"))) Then m_SystemName = CType(Reader.GetValue(Reader.GetOrdinal("SystemName")), String)

        Catch ex As Exception
            ' Any failure during the copy is passed on to the caller.
            Throw ex
        End Try
    End Sub

End Class
