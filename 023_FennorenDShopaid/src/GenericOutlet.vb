' Holds one row of the Outlet table in typed members for a GenericWrapper subclass, and loads and
' edits it through two paths. SetFieldValuesToFieldMembers copies each non-null column from an
' IDataReader straight into the private members. Each public setter writes its member, records the
' column name in DirtyFields and stores the value in AssignmentParams under "@param_<name>". Both
' accessors of every property first test the inherited IsAffected flag and throw
' NoCurrentOutletException when it is True. Setters also refuse a column whose "@param_<name>" key
' is already in ExpressionParams. The class is MustInherit, so only a derived type can reach its
' protected constructors.
Imports System
Imports Fennoren.DShopaidExceptions
<System.Serializable()> _
Public MustInherit Class GenericOutlet : Inherits GenericWrapper

    ''' <summary>
    ''' These are the backing members for the eleven Outlet columns. A column read as DB null leaves
    ''' its member unchanged, so on a fresh instance it stays at Nothing, 0 or Date.MinValue.
    ''' </summary>
    Private m_OutletCode As String
    Private m_OutletName As String
    Private m_OutletEmailID As String
    Private m_OutletLicenseNumber As String
    Private m_Dateoflastsent As Date
    Private m_Dateoflastreceived As Date
    ''' <summary>
    ''' The four byte counters are Integer. A loaded value above Integer.MaxValue (2,147,483,647),
    ''' such as 3,000,000,000, fails the run-time conversion in SetFieldValuesToFieldMembers instead
    ''' of being stored.
    ''' </summary>
    Private m_Byteslastsent As Integer
    Private m_Byteslastreceived As Integer
    Private m_Bytessentsofar As Integer
    Private m_Bytesreceivedsofar As Integer
    Private m_Dateonwhichabovestatuswerecleared As Date

    ''' <summary>
    ''' Every property below has this shape. The getter returns the member only while IsAffected is
    ''' False. The setter tests IsAffected and then ExpressionParams before it changes anything, so
    ''' a rejected assignment leaves the member, DirtyFields and AssignmentParams as they were.
    ''' </summary>
    Public Property OutletCode() As String
        Get
            If Not IsAffected Then
                Return m_OutletCode
            Else
                Throw New NoCurrentOutletException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' A "@param_OutletCode" key already held by ExpressionParams blocks the
                ' assignment, so this setter never adds to AssignmentParams a key that
                ' ExpressionParams already has.
                If Not ExpressionParams.ContainsKey("@param_OutletCode") Then
                    m_OutletCode = Value
                    ' The member, the dirty marker and the stored value are updated together, so
                    ' after each successful assignment all three reflect the same value.
                    DirtyFields("OutletCode") = "OutletCode"
                    AssignmentParams("@param_OutletCode") = Value
                Else
                    Throw New ExpressionFoundException("OutletCode")
                End If
            Else
                Throw New NoCurrentOutletException
            End If
        End Set
    End Property

    Public Property OutletName() As String
        Get
            If Not IsAffected Then
                Return m_OutletName
            Else
                Throw New NoCurrentOutletException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_OutletName") Then
                    m_OutletName = Value
                    DirtyFields("OutletName") = "OutletName"
                    AssignmentParams("@param_OutletName") = Value
                Else
                    Throw New ExpressionFoundException("OutletName")
                End If
            Else
                Throw New NoCurrentOutletException
            End If
        End Set
    End Property

    Public Property OutletEmailID() As String
        Get
            If Not IsAffected Then
                Return m_OutletEmailID
            Else
                Throw New NoCurrentOutletException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_OutletEmailID") Then
                    m_OutletEmailID = Value
                    DirtyFields("OutletEmailID") = "OutletEmailID"
                    AssignmentParams("@param_OutletEmailID") = Value
                Else
                    Throw New ExpressionFoundException("OutletEmailID")
                End If
            Else
                Throw New NoCurrentOutletException
            End If
        End Set
    End Property

    Public Property OutletLicenseNumber() As String
        Get
            If Not IsAffected Then
                Return m_OutletLicenseNumber
            Else
                Throw New NoCurrentOutletException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_OutletLicenseNumber") Then
                    m_OutletLicenseNumber = Value
                    DirtyFields("OutletLicenseNumber") = "OutletLicenseNumber"
                    AssignmentParams("@param_OutletLicenseNumber") = Value
                Else
                    Throw New ExpressionFoundException("OutletLicenseNumber")
                End If
            Else
                Throw New NoCurrentOutletException
            End If
        End Set
    End Property

    Public Property Dateoflastsent() As Date
        Get
            If Not IsAffected Then
                Return m_Dateoflastsent
            Else
                Throw New NoCurrentOutletException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_Dateoflastsent") Then
                    m_Dateoflastsent = Value
                    DirtyFields("Dateoflastsent") = "Dateoflastsent"
                    AssignmentParams("@param_Dateoflastsent") = Value
                Else
                    Throw New ExpressionFoundException("Dateoflastsent")
                End If
            Else
                Throw New NoCurrentOutletException
            End If
        End Set
    End Property

    Public Property Dateoflastreceived() As Date
        Get
            If Not IsAffected Then
                Return m_Dateoflastreceived
            Else
                Throw New NoCurrentOutletException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_Dateoflastreceived") Then
                    m_Dateoflastreceived = Value
                    DirtyFields("Dateoflastreceived") = "Dateoflastreceived"
                    AssignmentParams("@param_Dateoflastreceived") = Value
                Else
                    Throw New ExpressionFoundException("Dateoflastreceived")
                End If
            Else
                Throw New NoCurrentOutletException
            End If
        End Set
    End Property

    Public Property Byteslastsent() As Integer
        Get
            If Not IsAffected Then
                Return m_Byteslastsent
            Else
                Throw New NoCurrentOutletException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_Byteslastsent") Then
                    m_Byteslastsent = Value
                    DirtyFields("Byteslastsent") = "Byteslastsent"
                    AssignmentParams("@param_Byteslastsent") = Value
                Else
                    Throw New ExpressionFoundException("Byteslastsent")
                End If
            Else
                Throw New NoCurrentOutletException
            End If
        End Set
    End Property

    Public Property Byteslastreceived() As Integer
        Get
            If Not IsAffected Then
                Return m_Byteslastreceived
            Else
                Throw New NoCurrentOutletException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_Byteslastreceived") Then
                    m_Byteslastreceived = Value
                    DirtyFields("Byteslastreceived") = "Byteslastreceived"
                    AssignmentParams("@param_Byteslastreceived") = Value
                Else
                    Throw New ExpressionFoundException("Byteslastreceived")
                End If
            Else
                Throw New NoCurrentOutletException
            End If
        End Set
    End Property

    Public Property Bytessentsofar() As Integer
        Get
            If Not IsAffected Then
                Return m_Bytessentsofar
            Else
                Throw New NoCurrentOutletException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_Bytessentsofar") Then
                    m_Bytessentsofar = Value
                    DirtyFields("Bytessentsofar") = "Bytessentsofar"
                    AssignmentParams("@param_Bytessentsofar") = Value
                Else
                    Throw New ExpressionFoundException("Bytessentsofar")
                End If
            Else
                Throw New NoCurrentOutletException
            End If
        End Set
    End Property

    Public Property Bytesreceivedsofar() As Integer
        Get
            If Not IsAffected Then
                Return m_Bytesreceivedsofar
            Else
                Throw New NoCurrentOutletException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_Bytesreceivedsofar") Then
                    m_Bytesreceivedsofar = Value
                    DirtyFields("Bytesreceivedsofar") = "Bytesreceivedsofar"
                    AssignmentParams("@param_Bytesreceivedsofar") = Value
                Else
                    Throw New ExpressionFoundException("Bytesreceivedsofar")
                End If
            Else
                Throw New NoCurrentOutletException
            End If
        End Set
    End Property

    Public Property Dateonwhichabovestatuswerecleared() As Date
        Get
            If Not IsAffected Then
                Return m_Dateonwhichabovestatuswerecleared
            Else
                Throw New NoCurrentOutletException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If Not ExpressionParams.ContainsKey("@param_Dateonwhichabovestatuswerecleared") Then
                    m_Dateonwhichabovestatuswerecleared = Value
                    DirtyFields("Dateonwhichabovestatuswerecleared") = "Dateonwhichabovestatuswerecleared"
                    AssignmentParams("@param_Dateonwhichabovestatuswerecleared") = Value
                Else
                    Throw New ExpressionFoundException("Dateonwhichabovestatuswerecleared")
                End If
            Else
                Throw New NoCurrentOutletException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns. Every later use reads "Outlet", including
    ''' the error text built in SetFieldValuesToFieldMembers.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.new(Connection, Transaction)
        Table = "Outlet"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired go to the base constructor unchanged; this class
    ''' adds only the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        Table = "Outlet"
    End Sub

    ''' <summary>
    ''' Copies one reader row into the members, column by column in declaration order, so the caller
    ''' must already have positioned the reader on a row. It writes the private fields directly.
    ''' That skips the IsAffected and ExpressionParams checks and leaves DirtyFields and
    ''' AssignmentParams untouched, so a loaded row does not show up as pending changes. Being
    ''' Overridable, a derived type can replace or extend this loading.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal runs twice per column, once for the null test and once for the read. A DB
            ' null skips the assignment and keeps whatever the member held. GetValue returns
            ' Object, and the conversion to the member's type happens at run time, so a value that
            ' cannot convert throws here and lands in the general Catch.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OutletCode")) Then m_OutletCode = Reader.GetValue(Reader.GetOrdinal("OutletCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OutletName")) Then m_OutletName = Reader.GetValue(Reader.GetOrdinal("OutletName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OutletEmailID")) Then m_OutletEmailID = Reader.GetValue(Reader.GetOrdinal("OutletEmailID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OutletLicenseNumber")) Then m_OutletLicenseNumber = Reader.GetValue(Reader.GetOrdinal("OutletLicenseNumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dateoflastsent")) Then m_Dateoflastsent = Reader.GetValue(Reader.GetOrdinal("Dateoflastsent"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dateoflastreceived")) Then m_Dateoflastreceived = Reader.GetValue(Reader.GetOrdinal("Dateoflastreceived"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Byteslastsent")) Then m_Byteslastsent = Reader.GetValue(Reader.GetOrdinal("Byteslastsent"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Byteslastreceived")) Then m_Byteslastreceived = Reader.GetValue(Reader.GetOrdinal("Byteslastreceived"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Bytessentsofar")) Then m_Bytessentsofar = Reader.GetValue(Reader.GetOrdinal("Bytessentsofar"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Bytesreceivedsofar")) Then m_Bytesreceivedsofar = Reader.GetValue(Reader.GetOrdinal("Bytesreceivedsofar"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Dateonwhichabovestatuswerecleared")) Then m_Dateonwhichabovestatuswerecleared = Reader.GetValue(Reader.GetOrdinal("Dateonwhichabovestatuswerecleared"))
        Catch e As System.IndexOutOfRangeException
            Reader.Close()
            Throw New ApplicationException("The Field " + e.Message + " does not exist in table " + Table)
        Catch e As Exception
            ' Any other failure, such as a conversion or overflow error, also closes the reader
            ' before rethrowing. A failed load therefore hands back a closed reader, while a
            ' successful one leaves it open for the caller.
            Reader.Close()
            Throw (e)
        End Try
    End Sub

End Class
