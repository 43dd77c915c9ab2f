' Maps one row of the MTransitCreditDebitInfo table onto typed properties built over
' GenericWrapper. A row read from an IDataReader lands in private members through
' SetFieldValuesToFieldMembers without touching change tracking, while property setters both
' update a member and queue the change. Each setter adds the column name to DirtyFields and the
' value to AssignmentParams under "@param_" plus that name, and rejects the column if
' ExpressionParams already has that key. Every accessor throws
' NoCurrentMTransitCreditDebitInfoException while IsAffected is True. The two constructors differ
' only in what they hand to the base class, and both then fix Table to this table's name.
Imports System

''' <summary>
''' Instances exist only through derived classes, because the class is MustInherit and its
''' constructors are Protected. The base supplies IsAffected, ExpressionParams, DirtyFields,
''' AssignmentParams and Table.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMTransitCreditDebitInfo
    Inherits GenericWrapper

#Region "Properties"
    ''' <summary>
    ''' The fifteen backing members start at type defaults (0, Nothing, DateTime.MinValue, False). A
    ''' NULL column during loading leaves the matching member unchanged rather than resetting it.
    ''' </summary>
    Private m_ID As Integer
    Private m_GrnNumber As Integer
    Private m_GrnDate As DateTime
    Private m_CreditDebitId As Integer
    Private m_Amount As Double
    Private m_TransDateTime As DateTime
    Private m_InvStatus As String
    Private m_ModifiedDate As DateTime
    Private m_ModifiedBy As String
    Private m_ModifyCount As Integer
    Private m_TempSaveTag As Byte
    Private m_DcSaveTag As Boolean
    Private m_InvoiceSeries As String
    Private m_SeriesTransID As Byte
    Private m_TransNo As String
    ''' <summary>
    ''' ID is settable like any other column. The setter marks it dirty and queues it, and the
    ''' loader reads it without treating it differently from the other columns.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ' Reading a value is only allowed while IsAffected is False, and otherwise the getter
            ' throws instead of returning a stale member.
            If IsAffected = False Then Return m_ID
            Throw New NoCurrentMTransitCreditDebitInfoException
        End Get
        Set(ByVal Value As Integer)
            ' The checks run in a fixed order: IsAffected first, then a clash with an
            ' ExpressionParams entry for "@param_ID", and only then the member write, the
            ' DirtyFields mark and the AssignmentParams entry. A rejected set leaves all three
            ' unchanged.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ID") Then
                    Throw New ExpressionFoundException("ID")
                Else
                    m_ID = Value
                    DirtyFields("ID") = "ID"
                    AssignmentParams("@param_ID") = Value
                End If
            Else
                Throw New NoCurrentMTransitCreditDebitInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GrnNumber and GrnDate are independent columns, and no setter here keeps them consistent with
    ''' each other.
    ''' </summary>
    Public Property GrnNumber() As Integer
        Get
            If IsAffected = False Then Return m_GrnNumber
            Throw New NoCurrentMTransitCreditDebitInfoException
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_GrnNumber") Then
                    Throw New ExpressionFoundException("GrnNumber")
                Else
                    m_GrnNumber = Value
                    DirtyFields("GrnNumber") = "GrnNumber"
                    AssignmentParams("@param_GrnNumber") = Value
                End If
            Else
                Throw New NoCurrentMTransitCreditDebitInfoException
            End If
        End Set
    End Property
    Public Property GrnDate() As DateTime
        Get
            If IsAffected = False Then Return m_GrnDate
            Throw New NoCurrentMTransitCreditDebitInfoException
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_GrnDate") Then
                    Throw New ExpressionFoundException("GrnDate")
                Else
                    m_GrnDate = Value
                    DirtyFields("GrnDate") = "GrnDate"
                    AssignmentParams("@param_GrnDate") = Value
                End If
            Else
                Throw New NoCurrentMTransitCreditDebitInfoException
            End If
        End Set
    End Property
    Public Property CreditDebitId() As Integer
        Get
            If IsAffected = False Then Return m_CreditDebitId
            Throw New NoCurrentMTransitCreditDebitInfoException
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreditDebitId") Then
                    Throw New ExpressionFoundException("CreditDebitId")
                Else
                    m_CreditDebitId = Value
                    DirtyFields("CreditDebitId") = "CreditDebitId"
                    AssignmentParams("@param_CreditDebitId") = Value
                End If
            Else
                Throw New NoCurrentMTransitCreditDebitInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The Double member and the CDbl conversion in the loader carry Amount with no rounding or
    ''' scale applied here.
    ''' </summary>
    Public Property Amount() As Double
        Get
            If IsAffected = False Then Return m_Amount
            Throw New NoCurrentMTransitCreditDebitInfoException
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Amount") Then
                    Throw New ExpressionFoundException("Amount")
                Else
                    m_Amount = Value
                    DirtyFields("Amount") = "Amount"
                    AssignmentParams("@param_Amount") = Value
                End If
            Else
                Throw New NoCurrentMTransitCreditDebitInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransDateTime and ModifiedDate are plain DateTime members, and an unloaded or NULL value
    ''' stays DateTime.MinValue on a new instance.
    ''' </summary>
    Public Property TransDateTime() As DateTime
        Get
            If IsAffected = False Then Return m_TransDateTime
            Throw New NoCurrentMTransitCreditDebitInfoException
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransDateTime") Then
                    Throw New ExpressionFoundException("TransDateTime")
                Else
                    m_TransDateTime = Value
                    DirtyFields("TransDateTime") = "TransDateTime"
                    AssignmentParams("@param_TransDateTime") = Value
                End If
            Else
                Throw New NoCurrentMTransitCreditDebitInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' InvStatus may be Nothing, and the setter queues Nothing without checking, just as it queues
    ''' any other string.
    ''' </summary>
    Public Property InvStatus() As String
        Get
            If IsAffected = False Then Return m_InvStatus
            Throw New NoCurrentMTransitCreditDebitInfoException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_InvStatus") Then
                    Throw New ExpressionFoundException("InvStatus")
                Else
                    m_InvStatus = Value
                    DirtyFields("InvStatus") = "InvStatus"
                    AssignmentParams("@param_InvStatus") = Value
                End If
            Else
                Throw New NoCurrentMTransitCreditDebitInfoException
            End If
        End Set
    End Property
    Public Property ModifiedDate() As DateTime
        Get
            If IsAffected = False Then Return m_ModifiedDate
            Throw New NoCurrentMTransitCreditDebitInfoException
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentMTransitCreditDebitInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ModifiedBy, ModifiedDate and ModifyCount are only changed by explicit sets or by loading,
    ''' and this class fills none of them automatically.
    ''' </summary>
    Public Property ModifiedBy() As String
        Get
            If IsAffected = False Then Return m_ModifiedBy
            Throw New NoCurrentMTransitCreditDebitInfoException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedBy") Then
                    Throw New ExpressionFoundException("ModifiedBy")
                Else
                    m_ModifiedBy = Value
                    DirtyFields("ModifiedBy") = "ModifiedBy"
                    AssignmentParams("@param_ModifiedBy") = Value
                End If
            Else
                Throw New NoCurrentMTransitCreditDebitInfoException
            End If
        End Set
    End Property
    Public Property ModifyCount() As Integer
        Get
            If IsAffected = False Then Return m_ModifyCount
            Throw New NoCurrentMTransitCreditDebitInfoException
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifyCount") Then
                    Throw New ExpressionFoundException("ModifyCount")
                Else
                    m_ModifyCount = Value
                    DirtyFields("ModifyCount") = "ModifyCount"
                    AssignmentParams("@param_ModifyCount") = Value
                End If
            Else
                Throw New NoCurrentMTransitCreditDebitInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TempSaveTag is a Byte, so its range is 0 to 255, and the loader's CByte throws
    ''' OverflowException for a column value such as 256.
    ''' </summary>
    Public Property TempSaveTag() As Byte
        Get
            If IsAffected = False Then Return m_TempSaveTag
            Throw New NoCurrentMTransitCreditDebitInfoException
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TempSaveTag") Then
                    Throw New ExpressionFoundException("TempSaveTag")
                Else
                    m_TempSaveTag = Value
                    DirtyFields("TempSaveTag") = "TempSaveTag"
                    AssignmentParams("@param_TempSaveTag") = Value
                End If
            Else
                Throw New NoCurrentMTransitCreditDebitInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A NULL DcSaveTag column leaves this Boolean at False on a new instance, so NULL and False
    ''' cannot be told apart after loading.
    ''' </summary>
    Public Property DcSaveTag() As Boolean
        Get
            If IsAffected = False Then Return m_DcSaveTag
            Throw New NoCurrentMTransitCreditDebitInfoException
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DcSaveTag") Then
                    Throw New ExpressionFoundException("DcSaveTag")
                Else
                    m_DcSaveTag = Value
                    DirtyFields("DcSaveTag") = "DcSaveTag"
                    AssignmentParams("@param_DcSaveTag") = Value
                End If
            Else
                Throw New NoCurrentMTransitCreditDebitInfoException
            End If
        End Set
    End Property
    Public Property InvoiceSeries() As String
        Get
            If IsAffected = False Then Return m_InvoiceSeries
            Throw New NoCurrentMTransitCreditDebitInfoException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_InvoiceSeries") Then
                    Throw New ExpressionFoundException("InvoiceSeries")
                Else
                    m_InvoiceSeries = Value
                    DirtyFields("InvoiceSeries") = "InvoiceSeries"
                    AssignmentParams("@param_InvoiceSeries") = Value
                End If
            Else
                Throw New NoCurrentMTransitCreditDebitInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SeriesTransID is also a Byte with the same 0 to 255 limit on both the setter and the loader.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If IsAffected = False Then Return m_SeriesTransID
            Throw New NoCurrentMTransitCreditDebitInfoException
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = Value
                    DirtyFields("SeriesTransID") = "SeriesTransID"
                    AssignmentParams("@param_SeriesTransID") = Value
                End If
            Else
                Throw New NoCurrentMTransitCreditDebitInfoException
            End If
        End Set
    End Property
    ''' <summary>
    ''' TransNo is text, so the loader uses CStr and the setter accepts any string, including
    ''' Nothing.
    ''' </summary>
    Public Property TransNo() As String
        Get
            If IsAffected = False Then Return m_TransNo
            Throw New NoCurrentMTransitCreditDebitInfoException
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_TransNo") Then
                    Throw New ExpressionFoundException("TransNo")
                Else
                    m_TransNo = Value
                    DirtyFields("TransNo") = "TransNo"
                    AssignmentParams("@param_TransNo") = Value
                End If
            Else
                Throw New NoCurrentMTransitCreditDebitInfoException
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Table is set after the base constructor has finished, so the name exists only from this
    ''' point on.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "MTransitCreditDebitInfo"
    End Sub

    ''' <summary>
    ''' The condition text and the lock flag are passed through to GenericWrapper as given.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "MTransitCreditDebitInfo"
    End Sub
    ''' <summary>
    ''' Fills all fifteen members from the current reader row, skipping NULL columns. Because it
    ''' writes the members directly, a load marks nothing dirty and queues no parameters, and it
    ''' ignores IsAffected and ExpressionParams. A subclass that overrides it must still load these
    ''' members if it wants the properties filled.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Columns are matched by name through GetOrdinal, so their order in the query is free.
            ' Every one of the fifteen names must appear, and CInt rounds halves to even, for
            ' example 3.5 to 4.
            If Reader.IsDBNull(Reader.GetOrdinal("ID")) = False Then m_ID = CInt(Reader.GetValue(Reader.GetOrdinal("ID")))
            If Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) = False Then m_GrnNumber = CInt(Reader.GetValue(Reader.GetOrdinal("GrnNumber")))
            If Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) = False Then m_GrnDate = CDate(Reader.GetValue(Reader.GetOrdinal("GrnDate")))
            If Reader.IsDBNull(Reader.GetOrdinal("CreditDebitId")) = False Then m_CreditDebitId = CInt(Reader.GetValue(Reader.GetOrdinal("CreditDebitId")))
            If Reader.IsDBNull(Reader.GetOrdinal("Amount")) = False Then m_Amount = CDbl(Reader.GetValue(Reader.GetOrdinal("Amount")))
            If Reader.IsDBNull(Reader.GetOrdinal("TransDateTime")) = False Then m_TransDateTime = CDate(Reader.GetValue(Reader.GetOrdinal("TransDateTime")))
            If Reader.IsDBNull(Reader.GetOrdinal("InvStatus")) = False Then m_InvStatus = CStr(Reader.GetValue(Reader.GetOrdinal("InvStatus")))
            If Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) = False Then m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            If Reader.IsDBNull(Reader.GetOrdinal("ModifiedBy")) = False Then m_ModifiedBy = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedBy")))
            If Reader.IsDBNull(Reader.GetOrdinal("ModifyCount")) = False Then m_ModifyCount = CInt(Reader.GetValue(Reader.GetOrdinal("ModifyCount")))
            ' If a conversion here throws, members loaded by the earlier lines keep their new
            ' values and the rest keep their old ones.
            If Reader.IsDBNull(Reader.GetOrdinal("TempSaveTag")) = False Then m_TempSaveTag = CByte(Reader.GetValue(Reader.GetOrdinal("TempSaveTag")))
            If Reader.IsDBNull(Reader.GetOrdinal("DcSaveTag")) = False Then m_DcSaveTag = CBool(Reader.GetValue(Reader.GetOrdinal("DcSaveTag")))
            If Reader.IsDBNull(Reader.GetOrdinal("InvoiceSeries")) = False Then m_InvoiceSeries = CStr(Reader.GetValue(Reader.GetOrdinal("InvoiceSeries")))
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) = False Then m_SeriesTransID = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
            If Reader.IsDBNull(Reader.GetOrdinal("TransNo")) = False Then m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))

        Catch IOObe As IndexOutOfRangeException
            ' A missing column name makes GetOrdinal throw IndexOutOfRangeException, and its
            ' message is wrapped into "The Field ... does not exist in table
            ' MTransitCreditDebitInfo". The reader is closed first, so the caller cannot keep
            ' reading it after a failure.
            Reader.Close()
            Throw New ApplicationException("The Field " & IOObe.Message & " does not exist in table " & Table)
        Catch e1 As Exception
            ' Every other exception also closes the reader before leaving this method, so a
            ' conversion failure ends the reader's use too.
            Reader.Close()
            Throw e1
        End Try
    End Sub

End Class
