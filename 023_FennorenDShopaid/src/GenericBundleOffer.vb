' Maps one row of the BundleOffer table onto typed members, and a base wrapper class does the
' database work. SetFieldValuesToFieldMembers fills each backing field from a data reader.
' Assigning a property records the column name in DirtyFields and the value in AssignmentParams
' under "@param_<column>", so the wrapper can build parameters from those two collections. Every
' getter and setter checks IsAffected first and throws NoCurrentBundleOfferException while it is
' true. Setters also refuse any column that already has an entry in ExpressionParams.
Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports Fennoren

''' <summary>
''' The class is MustInherit and both constructors are Protected, so it can only be used through a
''' derived class.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericBundleOffer
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Passes only the connection and optional transaction to the base constructor. Table is
    ''' assigned after that constructor returns, so anything the base constructor runs happens
    ''' before Table names BundleOffer.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "BundleOffer"
    End Sub

    ''' <summary>
    ''' Hands the condition string and lock flag straight to the base constructor, which decides how
    ''' the condition selects a row and whether a lock is taken. Table is set afterwards, as in the
    ''' other overload.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "BundleOffer"
    End Sub

    ''' <summary>
    ''' Backing field for SchemeCode. It holds 0 until a reader value or an assignment replaces it.
    ''' </summary>
    Private m_SchemeCode As Integer
    ''' <summary>
    ''' Every property below follows the same pattern. The getter returns the backing field. The
    ''' setter updates the field, DirtyFields and AssignmentParams. Both throw while IsAffected is
    ''' true.
    ''' </summary>
    Public Property SchemeCode As Integer
        Get
            ' IsAffected gates reads as well as writes, so even reading SchemeCode throws while it
            ' is true.
            If Not IsAffected Then
                Return m_SchemeCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Get
        Set(value As Integer)
            If Not IsAffected Then
                ' A column bound through ExpressionParams cannot also take a literal value. The
                ' check runs before the backing field changes, so a rejected assignment leaves the
                ' old value in place.
                If ExpressionParams.ContainsKey("@param_SchemeCode") Then
                    Throw New Fennoren.ExpressionFoundException("SchemeCode")
                End If
                m_SchemeCode = value
                ' Both entries are keyed by column. Assigning SchemeCode 3 and then 5 leaves one
                ' DirtyFields entry and AssignmentParams("@param_SchemeCode") = 5.
                DirtyFields("SchemeCode") = "SchemeCode"
                AssignmentParams("@param_SchemeCode") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Set
    End Property
    Private m_ProductCode As Integer
    Public Property ProductCode As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Get
        Set(value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New Fennoren.ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = value
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams("@param_ProductCode") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Set
    End Property
    Private m_Quantity As Integer
    Public Property Quantity As Integer
        Get
            If Not IsAffected Then
                Return m_Quantity
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Get
        Set(value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Quantity") Then
                    Throw New Fennoren.ExpressionFoundException("Quantity")
                End If
                m_Quantity = value
                DirtyFields("Quantity") = "Quantity"
                AssignmentParams("@param_Quantity") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' PercentageOff is held as a String and loaded with CStr, while ValueOff below is a Double.
    ''' Callers must convert PercentageOff themselves before doing arithmetic with it.
    ''' </summary>
    Private m_PercentageOff As String
    Public Property PercentageOff As String
        Get
            If Not IsAffected Then
                Return m_PercentageOff
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PercentageOff") Then
                    Throw New Fennoren.ExpressionFoundException("PercentageOff")
                End If
                m_PercentageOff = value
                DirtyFields("PercentageOff") = "PercentageOff"
                AssignmentParams("@param_PercentageOff") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Numeric discount amount, loaded with CDbl. It defaults to 0.0 when the column is NULL on a
    ''' fresh object.
    ''' </summary>
    Private m_ValueOff As Double
    Public Property ValueOff As Double
        Get
            If Not IsAffected Then
                Return m_ValueOff
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Get
        Set(value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ValueOff") Then
                    Throw New Fennoren.ExpressionFoundException("ValueOff")
                End If
                m_ValueOff = value
                DirtyFields("ValueOff") = "ValueOff"
                AssignmentParams("@param_ValueOff") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Boolean column, loaded with CBool. It stays False when the reader returns DBNull and
    ''' nothing else has set it.
    ''' </summary>
    Private m_SchemeValidity As Boolean
    Public Property SchemeValidity As Boolean
        Get
            If Not IsAffected Then
                Return m_SchemeValidity
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Get
        Set(value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SchemeValidity") Then
                    Throw New Fennoren.ExpressionFoundException("SchemeValidity")
                End If
                m_SchemeValidity = value
                DirtyFields("SchemeValidity") = "SchemeValidity"
                AssignmentParams("@param_SchemeValidity") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' An unset DateTime holds DateTime.MinValue. A NULL CreateDate therefore reads back as that
    ''' value, not as Nothing.
    ''' </summary>
    Private m_CreateDate As DateTime
    Public Property CreateDate As DateTime
        Get
            If Not IsAffected Then
                Return m_CreateDate
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Get
        Set(value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreateDate") Then
                    Throw New Fennoren.ExpressionFoundException("CreateDate")
                End If
                m_CreateDate = value
                DirtyFields("CreateDate") = "CreateDate"
                AssignmentParams("@param_CreateDate") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Set
    End Property
    Private m_CreatedUser As String
    Public Property CreatedUser As String
        Get
            If Not IsAffected Then
                Return m_CreatedUser
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedUser") Then
                    Throw New Fennoren.ExpressionFoundException("CreatedUser")
                End If
                m_CreatedUser = value
                DirtyFields("CreatedUser") = "CreatedUser"
                AssignmentParams("@param_CreatedUser") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Set
    End Property
    Private m_ModifiedDate As DateTime
    Public Property ModifiedDate As DateTime
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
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
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Set
    End Property
    Private m_ModifiedUser As String
    Public Property ModifiedUser As String
        Get
            If Not IsAffected Then
                Return m_ModifiedUser
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedUser") Then
                    Throw New Fennoren.ExpressionFoundException("ModifiedUser")
                End If
                m_ModifiedUser = value
                DirtyFields("ModifiedUser") = "ModifiedUser"
                AssignmentParams("@param_ModifiedUser") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like the other DateTime members, ImportedDate keeps its earlier value or DateTime.MinValue
    ''' when the column is NULL.
    ''' </summary>
    Private m_ImportedDate As DateTime
    Public Property ImportedDate As DateTime
        Get
            If Not IsAffected Then
                Return m_ImportedDate
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Get
        Set(value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ImportedDate") Then
                    Throw New Fennoren.ExpressionFoundException("ImportedDate")
                End If
                m_ImportedDate = value
                DirtyFields("ImportedDate") = "ImportedDate"
                AssignmentParams("@param_ImportedDate") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Set
    End Property
    Private m_IsImported As Boolean
    Public Property IsImported As Boolean
        Get
            If Not IsAffected Then
                Return m_IsImported
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Get
        Set(value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsImported") Then
                    Throw New Fennoren.ExpressionFoundException("IsImported")
                End If
                m_IsImported = value
                DirtyFields("IsImported") = "IsImported"
                AssignmentParams("@param_IsImported") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Set
    End Property
    Private m_Filename As String
    Public Property Filename As String
        Get
            If Not IsAffected Then
                Return m_Filename
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Get
        Set(value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Filename") Then
                    Throw New Fennoren.ExpressionFoundException("Filename")
                End If
                m_Filename = value
                DirtyFields("Filename") = "Filename"
                AssignmentParams("@param_Filename") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Set
    End Property
    Private m_isactive As Boolean
    Public Property isactive As Boolean
        Get
            If Not IsAffected Then
                Return m_isactive
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Get
        Set(value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isactive") Then
                    Throw New Fennoren.ExpressionFoundException("isactive")
                End If
                m_isactive = value
                DirtyFields("isactive") = "isactive"
                AssignmentParams("@param_isactive") = value
            Else
                Throw New Fennoren.DShopaid.NoCurrentBundleOfferException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copies one reader row into the backing fields by column name. It writes the m_ fields
    ''' directly and bypasses the setters. Loading therefore skips the IsAffected and
    ''' ExpressionParams checks and adds nothing to DirtyFields or AssignmentParams. The method is
    ''' Overridable, so a derived class can load extra columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is looked up with GetOrdinal before the DBNull test. A NULL value skips
            ' the assignment, so the member keeps whatever it held before rather than being reset.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeCode")) Then
                m_SchemeCode = CInt(Reader.GetValue(Reader.GetOrdinal("SchemeCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
                m_Quantity = CInt(Reader.GetValue(Reader.GetOrdinal("Quantity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PercentageOff")) Then
                ' CStr here converts whatever value type the reader returns into the String
                ' member.
                m_PercentageOff = CStr(Reader.GetValue(Reader.GetOrdinal("PercentageOff")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ValueOff")) Then
                m_ValueOff = CDbl(Reader.GetValue(Reader.GetOrdinal("ValueOff")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SchemeValidity")) Then
                m_SchemeValidity = CBool(Reader.GetValue(Reader.GetOrdinal("SchemeValidity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreateDate")) Then
                m_CreateDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreateDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedUser")) Then
                m_CreatedUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedUser")) Then
                m_ModifiedUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ImportedDate")) Then
                m_ImportedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ImportedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsImported")) Then
                m_IsImported = CBool(Reader.GetValue(Reader.GetOrdinal("IsImported")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Filename")) Then
                m_Filename = CStr(Reader.GetValue(Reader.GetOrdinal("Filename")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isactive")) Then
                m_isactive = CBool(Reader.GetValue(Reader.GetOrdinal("isactive")))
            End If
        Catch ex As IndexOutOfRangeException
            ' The reader is closed before rethrowing, so the caller cannot continue reading rows
            ' after a failed load. On success the reader is left open.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a failed CInt, CDbl, CBool or CDate conversion, also
            ' closes the reader and rethrows the same exception object.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
