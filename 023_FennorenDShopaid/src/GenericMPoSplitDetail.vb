' Holds one row of the MPoSplitDetail table in thirteen typed private fields and exposes each
' field through a guarded property. It builds on Fennoren.GenericWrapper, which supplies the
' IsAffected, ExpressionParams, DirtyFields, AssignmentParams and Table members used here. Data
' comes in through SetFieldValuesToFieldMembers, which copies reader columns straight into the
' fields and leaves the change-tracking dictionaries alone. Data goes out through the property
' setters, which record each change under the column name in DirtyFields and under an "@param_"
' key in AssignmentParams. Every getter and setter throws NoCurrentMPoSplitDetailException while
' IsAffected is true, so values can be read or written only while it is false.
Imports Fennoren
Imports Fennoren.Win.ShopaidExceptions


''' <summary>
''' Every field is a String, DateTime, Int32 or Double, so the whole object state can pass through
''' .NET serialization. The class is MustInherit, so only a derived class can be created, through
''' the protected constructors below.
''' </summary>
<Serializable()>  _
Public MustInherit Class GenericMPoSplitDetail
Inherits Fennoren.GenericWrapper


#Region "Member fields"

    ''' <summary>
    ''' Until a row is loaded or a setter runs, each field holds its type default: Nothing for
    ''' strings, 0 for numbers and DateTime.MinValue for dates. A field also keeps that default when
    ''' its column comes back NULL, because the loader skips NULL columns.
    ''' </summary>
    Private m_PONumber As [String]
    Private m_PODate As DateTime
    Private m_ProductCode As Int32
    Private m_Levels As Int32
    Private m_ratio As [Double]
    Private m_POid As Int32
    Private m_Qty As [Double]
    Private m_Savetag As Int32
    Private m_sysname As [String]
    Private m_id As Int32
    Private m_SplitQty As [Double]
    Private m_SupplierCode As [String]
    Private m_DivisionCode As [String]

#End Region

#Region "Accessor Properties"
    Public Property PONumber() As [String]

        Get
            If Not IsAffected Then
                Return m_PONumber
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Get

        Set
            If Not IsAffected Then
                ' This key must be spelled exactly like the one written to AssignmentParams a few
                ' lines below. If one is renamed without the other, the column could carry both an
                ' expression entry and an assigned value.
                If ExpressionParams.ContainsKey("@param_PONumber") Then
                    Throw New ExpressionFoundException("PONumber")
                End If
                m_PONumber = Value
                ' DirtyFields uses the bare column name while AssignmentParams uses the "@param_"
                ' prefix. Both spellings match the names the loader passes to GetOrdinal.
                DirtyFields("PONumber") = "PONumber"
                AssignmentParams("@param_PONumber") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Set
    End Property
    Public Property PODate() As DateTime

        Get
            If Not IsAffected Then
                Return m_PODate
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PODate") Then
                    Throw New ExpressionFoundException("PODate")
                End If
                m_PODate = Value
                DirtyFields("PODate") = "PODate"
                AssignmentParams("@param_PODate") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Set
    End Property
    Public Property ProductCode() As Int32

        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                End If
                m_ProductCode = Value
                DirtyFields("ProductCode") = "ProductCode"
                AssignmentParams("@param_ProductCode") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This class spells the column with a capital "Levels", while the header class uses lower-case
    ''' "levels". Each string is passed on exactly as written.
    ''' </summary>
    Public Property Levels() As Int32

        Get
            If Not IsAffected Then
                Return m_Levels
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Levels") Then
                    Throw New ExpressionFoundException("Levels")
                End If
                m_Levels = Value
                DirtyFields("Levels") = "Levels"
                AssignmentParams("@param_Levels") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Set
    End Property
    Public Property ratio() As [Double]

        Get
            If Not IsAffected Then
                Return m_ratio
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ratio") Then
                    Throw New ExpressionFoundException("ratio")
                End If
                m_ratio = Value
                DirtyFields("ratio") = "ratio"
                AssignmentParams("@param_ratio") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Set
    End Property
    Public Property POid() As Int32

        Get
            If Not IsAffected Then
                Return m_POid
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_POid") Then
                    Throw New ExpressionFoundException("POid")
                End If
                m_POid = Value
                DirtyFields("POid") = "POid"
                AssignmentParams("@param_POid") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Set
    End Property
    Public Property Qty() As [Double]

        Get
            If Not IsAffected Then
                Return m_Qty
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Qty") Then
                    Throw New ExpressionFoundException("Qty")
                End If
                m_Qty = Value
                DirtyFields("Qty") = "Qty"
                AssignmentParams("@param_Qty") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Set
    End Property
    Public Property Savetag() As Int32

        Get
            If Not IsAffected Then
                Return m_Savetag
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Savetag") Then
                    Throw New ExpressionFoundException("Savetag")
                End If
                m_Savetag = Value
                DirtyFields("Savetag") = "Savetag"
                AssignmentParams("@param_Savetag") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Set
    End Property
    Public Property sysname() As [String]

        Get
            If Not IsAffected Then
                Return m_sysname
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_sysname") Then
                    Throw New ExpressionFoundException("sysname")
                End If
                m_sysname = Value
                DirtyFields("sysname") = "sysname"
                AssignmentParams("@param_sysname") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The id setter records the change in DirtyFields and AssignmentParams like any other column.
    ''' Nothing in this class treats id differently from the other fields.
    ''' </summary>
    Public Property id() As Int32

        Get
            If Not IsAffected Then
                Return m_id
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_id") Then
                    Throw New ExpressionFoundException("id")
                End If
                m_id = Value
                DirtyFields("id") = "id"
                AssignmentParams("@param_id") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Set
    End Property
    Public Property SplitQty() As [Double]

        Get
            If Not IsAffected Then
                Return m_SplitQty
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SplitQty") Then
                    Throw New ExpressionFoundException("SplitQty")
                End If
                m_SplitQty = Value
                DirtyFields("SplitQty") = "SplitQty"
                AssignmentParams("@param_SplitQty") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Set
    End Property
    Public Property SupplierCode() As [String]

        Get
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                End If
                m_SupplierCode = Value
                DirtyFields("SupplierCode") = "SupplierCode"
                AssignmentParams("@param_SupplierCode") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Set
    End Property
    Public Property DivisionCode() As [String]

        Get
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Get

        Set
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                End If
                m_DivisionCode = Value
                DirtyFields("DivisionCode") = "DivisionCode"
                AssignmentParams("@param_DivisionCode") = Value
            Else
                Throw New NoCurrentMPoSplitDetailException()
            End If
        End Set
    End Property

#End Region

#Region "Public Interfaces"


#End Region

#Region "Constructor"

    ''' <summary>
    ''' Hands the connection and the optional transaction to the base class, then sets Table. Table
    ''' is assigned only after the base constructor has returned, so any code running inside that
    ''' constructor sees whatever Table held before this assignment.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Table = "MPoSplitDetail"

    End Sub

    ''' <summary>
    ''' Works like the first constructor but also forwards a condition string and a lock flag to the
    ''' base class. The lock flag defaults to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As [String], ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "MPoSplitDetail"

    End Sub

#End Region

#Region "Setting the member fields to the fields values"
    ''' <summary>
    ''' Copies the reader's current row into the fields, looking up each column by name with
    ''' GetOrdinal. Column order in the query therefore does not matter, but all thirteen names must
    ''' be present. A NULL column leaves its field untouched: on a fresh object it stays at its type
    ''' default, and on a reused object it keeps the earlier value. The tracking dictionaries are
    ''' not written, so values loaded here do not count as changes.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("PONumber")) Then
                ' CType converts the boxed column value to the field's type. A value that cannot
                ' be converted raises InvalidCastException, which is caught by the general handler
                ' at the end.
                m_PONumber = CType(Reader.GetValue(Reader.GetOrdinal("PONumber")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PODate")) Then
                m_PODate = CType(Reader.GetValue(Reader.GetOrdinal("PODate")), DateTime)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Levels")) Then
                m_Levels = CType(Reader.GetValue(Reader.GetOrdinal("Levels")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ratio")) Then
                m_ratio = CType(Reader.GetValue(Reader.GetOrdinal("ratio")), [Double])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("POid")) Then
                m_POid = CType(Reader.GetValue(Reader.GetOrdinal("POid")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Qty")) Then
                m_Qty = CType(Reader.GetValue(Reader.GetOrdinal("Qty")), [Double])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Savetag")) Then
                m_Savetag = CType(Reader.GetValue(Reader.GetOrdinal("Savetag")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("sysname")) Then
                m_sysname = CType(Reader.GetValue(Reader.GetOrdinal("sysname")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("id")) Then
                ' For id, as for every other column, a NULL value leaves the field as it was
                ' instead of resetting it to 0.
                m_id = CType(Reader.GetValue(Reader.GetOrdinal("id")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SplitQty")) Then
                m_SplitQty = CType(Reader.GetValue(Reader.GetOrdinal("SplitQty")), [Double])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), [String])
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), [String])
            End If
        Catch e As IndexOutOfRangeException
            ' A missing column name makes GetOrdinal throw IndexOutOfRangeException. The reader is
            ' closed, and the error is rethrown as an ApplicationException whose text is built
            ' from the exception message and Table. Fields assigned before the failing column keep
            ' their new values, so the object can be left only partly loaded.
            Reader.Close()
            Throw New ApplicationException([String].Concat("The Field ", e.Message, " does not exist in table ", Table))
        Catch e As Exception
            ' Any other failure, such as a failed conversion, also closes the reader before
            ' rethrowing. After an error the caller cannot read further rows from that reader.
            Reader.Close()
            Throw e
        End Try
    End Sub

#End Region

End Class
