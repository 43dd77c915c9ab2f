''' <summary>
''' Class InputParameter4LinkedReport.
''' </summary>
<Serializable()> _
 Public MustInherit Class GenericInputParameter4LinkedReport
    Inherits Global.Fennoren.GenericWrapper


#Region "Constructor"
    ''' <summary>
    ''' Initializes a new instance of the <see cref="InputParameter4LinkedReport"/> class.
    ''' </summary>
    ''' <param name="Connection">The connection.</param>
    ''' <param name="Transaction">The transaction.</param>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Visual Basic requires the base constructor call as the first statement, so Table can
        ' only be assigned after the base class has finished its own construction.
        MyBase.new(Connection, Transaction)
        ' The table name ends in an s that the class name lacks. It is the name put into the
        ' missing-column error raised by SetFieldValuesToFieldMembers, so it must match the real
        ' table for that message to point at the right place.
        Table = "InputParameter4LinkedReports"
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="InputParameter4LinkedReport"/> class.
    ''' </summary>
    ''' <param name="Condition">The condition.</param>
    ''' <param name="Connection">The connection.</param>
    ''' <param name="Transaction">The transaction.</param>
    ''' <param name="IsLockRequired">if set to <c>true</c> [is lock required].</param>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, the transaction and the lock flag are handed to the base constructor
        ' unchanged; this class makes no check on Condition, so an empty or malformed condition
        ' reaches the base as given.
        MyBase.new(Condition, Connection, Transaction, IsLockRequired)
        ' Both constructors set the same table name, so an instance built either way reports the
        ' same table in its errors.
        Table = "InputParameter4LinkedReports"
    End Sub

#End Region


    ''' <summary>
    ''' Field InputParameter4LinkedReport.
    ''' </summary>
    Private m_Reportid As Integer

    ''' <summary>
    ''' Gets or sets field Reportid.
    ''' </summary>
    ''' <exception cref="NoCurrentInputParameter4LinkedReportException">If No Current InputParameter4LinkedReport is available</exception>
    Public Property Reportid() As Integer
        Get
            ' Reads are refused while IsAffected is True, so a caller must check that flag, or
            ' catch the exception, before reading any column property.
            If Not Me.IsAffected Then
                ' The backing field holds whatever was last set or loaded; until then it is 0, the
                ' Integer default, which cannot be told apart from a stored 0.
                Return m_Reportid
            Else
                Throw (New NoCurrentInputParameter4LinkedReportException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' A column bound to an expression in ExpressionParams cannot also take a literal
                ' value. The check runs before any state changes, so a refused set leaves the
                ' field, DirtyFields and AssignmentParams untouched.
                If ExpressionParams.ContainsKey("@param_Reportid") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("Reportid"))
                Else
                    m_Reportid = Value
                    ' DirtyFields is keyed by the column name, so repeated sets of Reportid write
                    ' to the same key rather than a new one.
                    DirtyFields.Item("Reportid") = "Reportid"
                    ' The parameter key is the column name prefixed with @param_, the same key the
                    ' expression check tests; renaming only one of these strings would let a
                    ' literal and an expression be staged for one column.
                    AssignmentParams.Item("@param_Reportid") = Value
                End If
            Else
                ' The setter applies the same IsAffected rule as the getter, so no value can be
                ' staged while that flag is True.
                Throw (New NoCurrentInputParameter4LinkedReportException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Field InputParameter4LinkedReport.
    ''' </summary>
    Private m_LinkReportid As Integer

    ''' <summary>
    ''' Gets or sets field LinkReportid.
    ''' </summary>
    ''' <exception cref="NoCurrentInputParameter4LinkedReportException">If No Current InputParameter4LinkedReport is available</exception>
    Public Property LinkReportid() As Integer
        Get
            If Not Me.IsAffected Then
                ' LinkReportid follows the Reportid pattern exactly; only the key strings differ,
                ' and each must equal the column name read in SetFieldValuesToFieldMembers.
                Return m_LinkReportid
            Else
                Throw (New NoCurrentInputParameter4LinkedReportException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LinkReportid") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("LinkReportid"))
                Else
                    m_LinkReportid = Value
                    DirtyFields.Item("LinkReportid") = "LinkReportid"
                    AssignmentParams.Item("@param_LinkReportid") = Value
                End If
            Else
                Throw (New NoCurrentInputParameter4LinkedReportException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Field InputParameter4LinkedReport.
    ''' </summary>
    Private m_Printname As String

    ''' <summary>
    ''' Gets or sets field Printname.
    ''' </summary>
    ''' <exception cref="NoCurrentInputParameter4LinkedReportException">If No Current InputParameter4LinkedReport is available</exception>
    Public Property Printname() As String
        Get
            If Not Me.IsAffected Then
                ' Printname is a String, so until it is set or loaded from a non-NULL column it
                ' reads back as Nothing rather than an empty string.
                Return m_Printname
            Else
                Throw (New NoCurrentInputParameter4LinkedReportException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Printname") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("Printname"))
                Else
                    m_Printname = Value
                    DirtyFields.Item("Printname") = "Printname"
                    ' No trimming or length check happens before the value is staged; it goes into
                    ' AssignmentParams exactly as given.
                    AssignmentParams.Item("@param_Printname") = Value
                End If
            Else
                Throw (New NoCurrentInputParameter4LinkedReportException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Field InputParameter4LinkedReport.
    ''' </summary>
    Private m_Parameterid As Integer

    ''' <summary>
    ''' Gets or sets field Parameterid.
    ''' </summary>
    ''' <exception cref="NoCurrentInputParameter4LinkedReportException">If No Current InputParameter4LinkedReport is available</exception>
    Public Property Parameterid() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Parameterid
            Else
                Throw (New NoCurrentInputParameter4LinkedReportException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Parameterid") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("Parameterid"))
                Else
                    m_Parameterid = Value
                    DirtyFields.Item("Parameterid") = "Parameterid"
                    AssignmentParams.Item("@param_Parameterid") = Value
                End If
            Else
                Throw (New NoCurrentInputParameter4LinkedReportException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Field InputParameter4LinkedReport.
    ''' </summary>
    Private m_Parametervalue As Integer

    ''' <summary>
    ''' Gets or sets field Parametervalue.
    ''' </summary>
    ''' <exception cref="NoCurrentInputParameter4LinkedReportException">If No Current InputParameter4LinkedReport is available</exception>
    Public Property Parametervalue() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Parametervalue
            Else
                Throw (New NoCurrentInputParameter4LinkedReportException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Parametervalue") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("Parametervalue"))
                Else
                    ' Parametervalue is an Integer, so only whole numbers can be staged, and a
                    ' value loaded from a non-integral column is rounded by CInt as traced below.
                    m_Parametervalue = Value
                    DirtyFields.Item("Parametervalue") = "Parametervalue"
                    AssignmentParams.Item("@param_Parametervalue") = Value
                End If
            Else
                Throw (New NoCurrentInputParameter4LinkedReportException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Field InputParameter4LinkedReport.
    ''' </summary>
    Private m_Defaultvalue As Integer

    ''' <summary>
    ''' Gets or sets field Defaultvalue.
    ''' </summary>
    ''' <exception cref="NoCurrentInputParameter4LinkedReportException">If No Current InputParameter4LinkedReport is available</exception>
    Public Property Defaultvalue() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Defaultvalue
            Else
                Throw (New NoCurrentInputParameter4LinkedReportException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Defaultvalue") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("Defaultvalue"))
                Else
                    m_Defaultvalue = Value
                    DirtyFields.Item("Defaultvalue") = "Defaultvalue"
                    AssignmentParams.Item("@param_Defaultvalue") = Value
                End If
            Else
                Throw (New NoCurrentInputParameter4LinkedReportException)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Field InputParameter4LinkedReport.
    ''' </summary>
    Private m_Printid As Integer

    ''' <summary>
    ''' Gets or sets field Printid.
    ''' </summary>
    ''' <exception cref="NoCurrentInputParameter4LinkedReportException">If No Current InputParameter4LinkedReport is available</exception>
    Public Property Printid() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Printid
            Else
                Throw (New NoCurrentInputParameter4LinkedReportException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Printid") Then
                    Throw (New Global.Fennoren.ExpressionFoundException("Printid"))
                Else
                    ' Printid, like every property here, updates the backing field before the two
                    ' tables, so all three agree once the set succeeds.
                    m_Printid = Value
                    DirtyFields.Item("Printid") = "Printid"
                    AssignmentParams.Item("@param_Printid") = Value
                End If
            Else
                Throw (New NoCurrentInputParameter4LinkedReportException)
            End If
        End Set
    End Property


#Region "Private Methods"


    ''' <summary>
    ''' Sets the content of the fields of the current wrapper
    ''' to its respective field members from a datareader.
    ''' </summary>
    ''' <param name="Reader">The reader.</param>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Columns are read in a fixed order and each field is assigned as soon as its column is
        ' read, so a failure at Parameterid, for example, leaves Reportid, LinkReportid and
        ' Printname already replaced while the later fields keep their old values.
        Try
            ' GetOrdinal is called twice per column, once for the NULL test and once for the
            ' value. A NULL column skips the assignment, so the field keeps its previous value: 0
            ' on a fresh instance, or the earlier row's value if the same instance is loaded
            ' again.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Reportid")) Then
                ' CInt rounds non-integral values to the nearest even whole number, so 2.5 becomes
                ' 2 and 3.5 becomes 4, and a value above 2147483647 throws OverflowException,
                ' which the general catch below handles.
                m_Reportid = CInt(Reader.GetValue(Reader.GetOrdinal("Reportid")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LinkReportid")) Then
                m_LinkReportid = CInt(Reader.GetValue(Reader.GetOrdinal("LinkReportid")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Printname")) Then
                ' CStr accepts any convertible column type, so a numeric Printname column would
                ' load as its text form.
                m_Printname = CStr(Reader.GetValue(Reader.GetOrdinal("Printname")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Parameterid")) Then
                m_Parameterid = CInt(Reader.GetValue(Reader.GetOrdinal("Parameterid")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Parametervalue")) Then
                m_Parametervalue = CInt(Reader.GetValue(Reader.GetOrdinal("Parametervalue")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Defaultvalue")) Then
                m_Defaultvalue = CInt(Reader.GetValue(Reader.GetOrdinal("Defaultvalue")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Printid")) Then
                m_Printid = CInt(Reader.GetValue(Reader.GetOrdinal("Printid")))
            End If
        Catch ex As IndexOutOfRangeException
            ' GetOrdinal reports an unknown column name with IndexOutOfRangeException. This catch
            ' is listed before the general one because Visual Basic tests Catch clauses in order
            ' and the general one would otherwise take it. The reader is closed first, so the
            ' caller must not read further from it.
            Reader.Close()
            ' The replacement exception carries only the original message text and the table name,
            ' with no inner exception attached.
            Throw (New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table))
        Catch ex As Exception
            ' Any other failure, such as an overflow from CInt or an invalid cast, also closes the
            ' reader before being rethrown, so every failure path leaves the reader closed.
            Reader.Close()
            Throw (ex)
        End Try
    End Sub


#End Region 'Private Methods


#Region "Public Methods"

#End Region 'Public Methods


End Class
