' Wraps one Outlet row as typed private fields whose properties both read values and queue changes
' for the inherited GenericWrapper collections. A setter refuses to run while IsAffected is True
' or when ExpressionParams already has the column's "@param_" key. Otherwise it writes the field,
' adds the column name to DirtyFields and stores the value in AssignmentParams under
' "@param_<column>". Getters raise NoCurrentOutletException while IsAffected is True.
' SetFieldValuesToFieldMembers loads the fields directly from a data reader, skipping NULL columns
' and the setters. Derived classes pick the new-row constructor or the load-by-Condition
' constructor, and both set Table to "Outlet".
Option Explicit On          ' Forces to explicitly declare a variable

Imports System
Imports System.Data

''' <summary>
''' Auto-generated class that wraps an individual row in the Outlet table.
''' Outlet row.
''' </summary>
''' <param name="OutletCode">Database element: primary key, Outlet.OutletCode</param>
''' <param name="OutletName">Database element: Outlet.OutletName</param>
''' <param name="OutletEmailID">Database element: Outlet.OutletEmailID</param>
''' <param name="OutletLicenseNumber">Database element: Outlet.OutletLicenseNumber</param>
''' <param name="Dateoflastsent">Database element: Outlet.Dateoflastsent</param>
''' <param name="Dateoflastreceived">Database element: Outlet.Dateoflastreceived</param>
''' <param name="Byteslastsent">Database element: Outlet.Byteslastsent</param>
''' <param name="Byteslastreceived">Database element: Outlet.Byteslastreceived</param>
''' <param name="Bytessentsofar">Database element: Outlet.Bytessentsofar</param>
''' <param name="Bytesreceivedsofar">Database element: Outlet.Bytesreceivedsofar</param>
''' <param name="Dateonwhichabovestatuswerecleared">Database element: Outlet.Dateonwhichabovestatuswerecleared</param>
<Serializable()> _
Public MustInherit Class GenericOutlet
    Inherits GenericWrapper
#Region "Class Member Declarations"
	''' <summary>
	''' OutletCode is a String, so its default before loading is Nothing rather than an empty
	''' string.
	''' </summary>
	Private m_OutletCode As String
	Private m_OutletName As String
	Private m_OutletEmailID As String
	Private m_OutletLicenseNumber As String
	''' <summary>
	''' The three Date fields default to 1 January 0001 when never loaded or when the column is
	''' NULL; the getters cannot tell this apart from a stored value.
	''' </summary>
	Private m_Dateoflastsent As Date
	Private m_Dateoflastreceived As Date
	''' <summary>
	''' The four byte counters are 32-bit Integers, so they can hold at most 2,147,483,647. A larger
	''' database value throws during conversion in SetFieldValuesToFieldMembers.
	''' </summary>
	Private m_Byteslastsent As Integer
	Private m_Byteslastreceived As Integer
	Private m_Bytessentsofar As Integer
	Private m_Bytesreceivedsofar As Integer
	Private m_Dateonwhichabovestatuswerecleared As Date
#End Region
    ''' <summary>
    ''' Every Outlet property follows this guarded pattern, throwing NoCurrentOutletException while
    ''' IsAffected is True.
    ''' </summary>
    Public Property OutletCode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_OutletCode
            Else
                Throw New NoCurrentOutletException
            End If
        End Get
        Set(ByVal value As String)
            ' The IsAffected check comes first, so with IsAffected True, the setter throws
            ' NoCurrentOutletException even if an expression parameter also exists.
            If Not Me.IsAffected Then
                ' The expression check runs before any write. For example, if "@param_OutletCode"
                ' is already in ExpressionParams, setting OutletCode = "A1" throws and
                ' m_OutletCode keeps its old value.
                If Me.ExpressionParams.ContainsKey("@param_OutletCode") Then
                    Throw New ExpressionFoundException("OutletCode")
                End If
                Me.m_OutletCode = value
                ' DirtyFields keys and values are both the column name, so repeated sets of
                ' OutletCode leave a single entry.
                Me.DirtyFields.Item("OutletCode") = "OutletCode"
                ' Only the most recent value is kept under "@param_OutletCode"; an earlier pending
                ' value is overwritten.
                Me.AssignmentParams("@param_OutletCode") = value
            Else
                Throw New NoCurrentOutletException
            End If
        End Set
    End Property
	Public Property OutletName() As String
		Get
            If Not Me.IsAffected Then
                Return Me.m_OutletName
            Else
                Throw New NoCurrentOutletException
            End If 
		End Get
		Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OutletName") Then
                    Throw New ExpressionFoundException("OutletName")
                End If
                Me.m_OutletName = value
                Me.DirtyFields.Item("OutletName") = "OutletName"
                Me.AssignmentParams("@param_OutletName") = value
            Else
                Throw New NoCurrentOutletException
            End If
		End Set
	End Property
	''' <summary>
	''' String columns such as this one accept any text, including Nothing, with no format check in
	''' the setter.
	''' </summary>
	Public Property OutletEmailID() As String
		Get
            If Not Me.IsAffected Then
                Return Me.m_OutletEmailID
            Else
                Throw New NoCurrentOutletException
            End If 
		End Get
		Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OutletEmailID") Then
                    Throw New ExpressionFoundException("OutletEmailID")
                End If
                Me.m_OutletEmailID = value
                Me.DirtyFields.Item("OutletEmailID") = "OutletEmailID"
                Me.AssignmentParams("@param_OutletEmailID") = value
            Else
                Throw New NoCurrentOutletException
            End If
		End Set
	End Property
	Public Property OutletLicenseNumber() As String
		Get
            If Not Me.IsAffected Then
                Return Me.m_OutletLicenseNumber
            Else
                Throw New NoCurrentOutletException
            End If 
		End Get
		Set(ByVal value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_OutletLicenseNumber") Then
                    Throw New ExpressionFoundException("OutletLicenseNumber")
                End If
                Me.m_OutletLicenseNumber = value
                Me.DirtyFields.Item("OutletLicenseNumber") = "OutletLicenseNumber"
                Me.AssignmentParams("@param_OutletLicenseNumber") = value
            Else
                Throw New NoCurrentOutletException
            End If
		End Set
	End Property
	''' <summary>
	''' The setter stores the given Date as-is; no column here is updated automatically when another
	''' changes.
	''' </summary>
	Public Property Dateoflastsent() As Date
		Get
            If Not Me.IsAffected Then
                Return Me.m_Dateoflastsent
            Else
                Throw New NoCurrentOutletException
            End If 
		End Get
		Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Dateoflastsent") Then
                    Throw New ExpressionFoundException("Dateoflastsent")
                End If
                Me.m_Dateoflastsent = value
                Me.DirtyFields.Item("Dateoflastsent") = "Dateoflastsent"
                Me.AssignmentParams("@param_Dateoflastsent") = value
            Else
                Throw New NoCurrentOutletException
            End If
		End Set
	End Property
	Public Property Dateoflastreceived() As Date
		Get
            If Not Me.IsAffected Then
                Return Me.m_Dateoflastreceived
            Else
                Throw New NoCurrentOutletException
            End If 
		End Get
		Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Dateoflastreceived") Then
                    Throw New ExpressionFoundException("Dateoflastreceived")
                End If
                Me.m_Dateoflastreceived = value
                Me.DirtyFields.Item("Dateoflastreceived") = "Dateoflastreceived"
                Me.AssignmentParams("@param_Dateoflastreceived") = value
            Else
                Throw New NoCurrentOutletException
            End If
		End Set
	End Property
	''' <summary>
	''' This counter is independent of Bytessentsofar; setting one never adjusts the other.
	''' </summary>
	Public Property Byteslastsent() As Integer
		Get
            If Not Me.IsAffected Then
                Return Me.m_Byteslastsent
            Else
                Throw New NoCurrentOutletException
            End If 
		End Get
		Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Byteslastsent") Then
                    Throw New ExpressionFoundException("Byteslastsent")
                End If
                Me.m_Byteslastsent = value
                Me.DirtyFields.Item("Byteslastsent") = "Byteslastsent"
                Me.AssignmentParams("@param_Byteslastsent") = value
            Else
                Throw New NoCurrentOutletException
            End If
		End Set
	End Property
	Public Property Byteslastreceived() As Integer
		Get
            If Not Me.IsAffected Then
                Return Me.m_Byteslastreceived
            Else
                Throw New NoCurrentOutletException
            End If 
		End Get
		Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Byteslastreceived") Then
                    Throw New ExpressionFoundException("Byteslastreceived")
                End If
                Me.m_Byteslastreceived = value
                Me.DirtyFields.Item("Byteslastreceived") = "Byteslastreceived"
                Me.AssignmentParams("@param_Byteslastreceived") = value
            Else
                Throw New NoCurrentOutletException
            End If
		End Set
	End Property
	''' <summary>
	''' Running totals are stored only as given. Nothing in this class adds Byteslastsent into
	''' Bytessentsofar.
	''' </summary>
	Public Property Bytessentsofar() As Integer
		Get
            If Not Me.IsAffected Then
                Return Me.m_Bytessentsofar
            Else
                Throw New NoCurrentOutletException
            End If 
		End Get
		Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Bytessentsofar") Then
                    Throw New ExpressionFoundException("Bytessentsofar")
                End If
                Me.m_Bytessentsofar = value
                Me.DirtyFields.Item("Bytessentsofar") = "Bytessentsofar"
                Me.AssignmentParams("@param_Bytessentsofar") = value
            Else
                Throw New NoCurrentOutletException
            End If
		End Set
	End Property
	Public Property Bytesreceivedsofar() As Integer
		Get
            If Not Me.IsAffected Then
                Return Me.m_Bytesreceivedsofar
            Else
                Throw New NoCurrentOutletException
            End If 
		End Get
		Set(ByVal value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Bytesreceivedsofar") Then
                    Throw New ExpressionFoundException("Bytesreceivedsofar")
                End If
                Me.m_Bytesreceivedsofar = value
                Me.DirtyFields.Item("Bytesreceivedsofar") = "Bytesreceivedsofar"
                Me.AssignmentParams("@param_Bytesreceivedsofar") = value
            Else
                Throw New NoCurrentOutletException
            End If
		End Set
	End Property
	''' <summary>
	''' This date is set only by an explicit assignment or by loading. Setting it does not reset the
	''' byte counters or the other dates.
	''' </summary>
	Public Property Dateonwhichabovestatuswerecleared() As Date
		Get
            If Not Me.IsAffected Then
                Return Me.m_Dateonwhichabovestatuswerecleared
            Else
                Throw New NoCurrentOutletException
            End If 
		End Get
		Set(ByVal value As Date)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Dateonwhichabovestatuswerecleared") Then
                    Throw New ExpressionFoundException("Dateonwhichabovestatuswerecleared")
                End If
                Me.m_Dateonwhichabovestatuswerecleared = value
                Me.DirtyFields.Item("Dateonwhichabovestatuswerecleared") = "Dateonwhichabovestatuswerecleared"
                Me.AssignmentParams("@param_Dateonwhichabovestatuswerecleared") = value
            Else
                Throw New NoCurrentOutletException
            End If
		End Set
	End Property
#Region "Constructor Declarations"
	' for a new object
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
	   ' This constructor is for a new Outlet row. It supplies no Condition, so nothing is read
	   ' from the reader here.
	   MyBase.New(Connection, Transaction)
  Me.Table = "Outlet"
	End Sub
	' for loading an existing object
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
   ' This constructor is for an existing row. Condition, Transaction and IsLockRequired (default
   ' False) are passed straight to GenericWrapper.
   MyBase.New(Condition, Connection, Transaction, IsLockRequired)
  Me.Table = "Outlet"
	End Sub
#End Region

#Region "Stock Methods"
    ''' <summary>
    ''' Copies each of the eleven Outlet columns from the current reader row into its field by name.
    ''' A missing column name makes GetOrdinal throw, and a NULL value leaves that field unchanged.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' The code skips NULL with IsDBNull, because converting DBNull through CType would
            ' throw.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OutletCode")) Then
                Me.m_OutletCode = CType(Reader.GetValue(Reader.GetOrdinal("OutletCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OutletName")) Then
                Me.m_OutletName = CType(Reader.GetValue(Reader.GetOrdinal("OutletName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OutletEmailID")) Then
                Me.m_OutletEmailID = CType(Reader.GetValue(Reader.GetOrdinal("OutletEmailID")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OutletLicenseNumber")) Then
                Me.m_OutletLicenseNumber = CType(Reader.GetValue(Reader.GetOrdinal("OutletLicenseNumber")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dateoflastsent")) Then
                Me.m_Dateoflastsent = CType(Reader.GetValue(Reader.GetOrdinal("Dateoflastsent")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dateoflastreceived")) Then
                Me.m_Dateoflastreceived = CType(Reader.GetValue(Reader.GetOrdinal("Dateoflastreceived")), Date)
            End If
            ' The reader value must convert to Integer; a value larger than Integer allows throws
            ' here, after the string and date fields are already set.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Byteslastsent")) Then
                Me.m_Byteslastsent = CType(Reader.GetValue(Reader.GetOrdinal("Byteslastsent")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Byteslastreceived")) Then
                Me.m_Byteslastreceived = CType(Reader.GetValue(Reader.GetOrdinal("Byteslastreceived")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Bytessentsofar")) Then
                Me.m_Bytessentsofar = CType(Reader.GetValue(Reader.GetOrdinal("Bytessentsofar")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Bytesreceivedsofar")) Then
                Me.m_Bytesreceivedsofar = CType(Reader.GetValue(Reader.GetOrdinal("Bytesreceivedsofar")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dateonwhichabovestatuswerecleared")) Then
                ' This is the last column read; any failure before this point leaves the earlier
                ' fields updated and this one unchanged.
                Me.m_Dateonwhichabovestatuswerecleared = CType(Reader.GetValue(Reader.GetOrdinal("Dateonwhichabovestatuswerecleared")), Date)
            End If
        Catch ex As Exception
            ' Errors are passed on to the caller unchanged in type; the fields written before the
            ' failure are not restored.
            Throw ex
        End Try
    End Sub
#End Region

End Class
