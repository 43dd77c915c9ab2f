' Maps one row of the BundleProductDetail table onto typed members, following the same pattern as
' GenericBundleOffer over a shared base wrapper. SetFieldValuesToFieldMembers copies reader values
' straight into the backing fields. Property setters add the column name to DirtyFields and the
' value to AssignmentParams under "@param_<column>". Every accessor throws
' NoCurrentBundleProductDetailException while IsAffected is true. A setter also throws
' ExpressionFoundException when ExpressionParams already holds that column's parameter key.
Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports Fennoren

''' <summary>
''' The class is MustInherit with Protected constructors, so only a derived class can create
''' instances.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericBundleProductDetail
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Table is assigned after the base constructor returns, so anything that constructor runs
    ''' happens before Table names BundleProductDetail.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "BundleProductDetail"
    End Sub

    ''' <summary>
    ''' The condition string and lock flag pass untouched to the base constructor. This class adds
    ''' only the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "BundleProductDetail"
    End Sub

    ''' <summary>
    ''' Backing field for BundleHeaderCode. It is 0 until a reader value or an assignment sets it.
    ''' </summary>
    Private m_BundleHeaderCode As Integer
    Public Property BundleHeaderCode As Integer
        Get
            ' Reads are blocked too: while IsAffected is true, even the getter throws.
            If Not IsAffected Then
                Return m_BundleHeaderCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Get
        Set(value As Integer)
            If Not IsAffected Then
                ' The ExpressionParams test runs before anything is written. A column already tied
                ' to an expression keeps its old value and is not marked dirty.
                If ExpressionParams.ContainsKey("@param_BundleHeaderCode") Then
                    Throw New Fennoren.ExpressionFoundException("BundleHeaderCode")
                End If
                m_BundleHeaderCode = value
                ' Keyed by column name, repeated assignments collapse. Setting BundleProductCode
                ' to 4 and then 9 leaves one DirtyFields entry and
                ' AssignmentParams("@param_BundleProductCode") = 9.
                DirtyFields("BundleHeaderCode") = "BundleHeaderCode"
                AssignmentParams("@param_BundleHeaderCode") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Set
    End Property
    Private m_BundleProductCode As Integer
    Public Property BundleProductCode As Integer
        Get
            If Not IsAffected Then
                Return m_BundleProductCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Get
        Set(value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BundleProductCode") Then
                    Throw New Fennoren.ExpressionFoundException("BundleProductCode")
                End If
                m_BundleProductCode = value
                DirtyFields("BundleProductCode") = "BundleProductCode"
                AssignmentParams("@param_BundleProductCode") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Set
    End Property
    Private m_BundleProductName As String
    Public Property BundleProductName As String
        Get
            If Not IsAffected Then
                Return m_BundleProductName
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BundleProductName") Then
                    Throw New Fennoren.ExpressionFoundException("BundleProductName")
                End If
                m_BundleProductName = value
                DirtyFields("BundleProductName") = "BundleProductName"
                AssignmentParams("@param_BundleProductName") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Quantity here is a Double loaded with CDbl, unlike the Integer Quantity in
    ''' GenericBundleOffer. A value such as 1.5 survives loading instead of failing a CInt
    ''' conversion.
    ''' </summary>
    Private m_Quantity As Double
    Public Property Quantity As Double
        Get
            If Not IsAffected Then
                Return m_Quantity
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Quantity") Then
                    Throw New Fennoren.ExpressionFoundException("Quantity")
                End If
                m_Quantity = value
                DirtyFields("Quantity") = "Quantity"
                AssignmentParams("@param_Quantity") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' An unset DateTime holds DateTime.MinValue, so a NULL CreationDate reads back as that value.
    ''' </summary>
    Private m_CreationDate As DateTime
    Public Property CreationDate As DateTime
        Get
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Get
        Set(value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New Fennoren.ExpressionFoundException("CreationDate")
                End If
                m_CreationDate = value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Set
    End Property
    Private m_ModifiedDate As DateTime
    Public Property ModifiedDate As DateTime
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Get
        Set(value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Set
    End Property
    Private m_CreatedbyUser As String
    Public Property CreatedbyUser As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("CreatedbyUser")
                End If
                m_CreatedbyUser = value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams("@param_CreatedbyUser") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Set
    End Property
    Private m_ModifiedbyUser As String
    Public Property ModifiedbyUser As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedbyUser")
                End If
                m_ModifiedbyUser = value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams("@param_ModifiedbyUser") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The camel-case spelling "isActive" is used consistently in DirtyFields, AssignmentParams and
    ''' the reader lookup.
    ''' </summary>
    Private m_isActive As Boolean
    Public Property isActive As Boolean
        Get
            If Not IsAffected Then
                Return m_isActive
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Get
        Set(value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New Fennoren.ExpressionFoundException("isActive")
                End If
                m_isActive = value
                DirtyFields("isActive") = "isActive"
                AssignmentParams("@param_isActive") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Set
    End Property
    Private m_Id As Integer
    Public Property Id As Integer
        Get
            If Not IsAffected Then
                Return m_Id
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Get
        Set(value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Id") Then
                    Throw New Fennoren.ExpressionFoundException("Id")
                End If
                m_Id = value
                DirtyFields("Id") = "Id"
                AssignmentParams("@param_Id") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleProductDetailException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Loads one reader row into the backing fields without going through the setters. Loading
    ''' therefore bypasses the IsAffected and ExpressionParams checks and leaves DirtyFields and
    ''' AssignmentParams untouched.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' A NULL column skips the assignment, so the member keeps its prior value. On a fresh
            ' object, a NULL BundleProductName leaves m_BundleProductName as Nothing.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BundleHeaderCode")) Then
                m_BundleHeaderCode = CInt(Reader.GetValue(Reader.GetOrdinal("BundleHeaderCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BundleProductCode")) Then
                m_BundleProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("BundleProductCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BundleProductName")) Then
                m_BundleProductName = CStr(Reader.GetValue(Reader.GetOrdinal("BundleProductName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
                ' CDbl accepts any numeric type the reader returns. A non-numeric value throws,
                ' and the general handler below catches it.
                m_Quantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Quantity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
                m_Id = CInt(Reader.GetValue(Reader.GetOrdinal("Id")))
            End If
        Catch ex As IndexOutOfRangeException
            ' The reader is closed on either error path before the exception propagates. After a
            ' successful load it stays open.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a conversion error, closes the reader and rethrows the
            ' same exception object.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
