' Maps one row of the WantedBook table onto typed properties for a subclass, using the same change
' tracking as the other GenericWrapper subclasses. A row is loaded by SetFieldValuesToFieldMembers
' straight into private fields. Assignments go through setters that add to DirtyFields and
' AssignmentParams. Unlike the VehicleType wrapper, this class has no SetProperties or
' GetProperties, so values move only through the typed properties or the reader.
Imports System.Data
Imports Fennoren
#Region "WantedBook "
<Serializable()> Public MustInherit Class GenericWantedBook : Inherits Fennoren.GenericWrapper

    'Constructor
#Region "Constructor"
    ''' <summary>
    ''' Table is set after the base constructor returns; every constructor path ends with Table =
    ''' "WantedBook".
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, ByVal Optional Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "WantedBook"
    End Sub
    ''' <summary>
    ''' Condition and IsLockRequired, which defaults to False, are passed to the base constructor
    ''' unchanged.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, ByVal Optional Transaction As IDbTransaction = Nothing, ByVal Optional IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "WantedBook"
    End Sub
#End Region

    'Properties
#Region "Properties"
    Private m_ProductCode As Int32
    ''' <summary>
    ''' Qty is a Double, so it can hold fractional quantities, unlike the Int32 code and count
    ''' fields.
    ''' </summary>
    Private m_Qty As Double
    ''' <summary>
    ''' Dates and times are kept in separate DateTime fields, each loaded from its own column;
    ''' nothing here combines StartDate with StartTime or LastDate with LastTime.
    ''' </summary>
    Private m_StartDate As DateTime
    Private m_StartTime As DateTime
    Private m_LastDate As DateTime
    Private m_LastTime As DateTime
    Private m_WantedCount As Int32

    ''' <summary>
    ''' Every property in this class throws NoCurrentWantedBookException from both get and set while
    ''' IsAffected is True.
    ''' </summary>
    Public Property ProductCode() As Int32
        Get
            If Me.IsAffected = False Then
                Return m_ProductCode
            Else
                Throw New NoCurrentWantedBookException
            End If

        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                ' A field already bound to an expression in ExpressionParams rejects a plain value
                ' with ExpressionFoundException, so both parameters are never held for the same
                ' name.
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    ' The DirtyFields entry and the "@param_" value are written after the backing
                    ' field, and only on this branch. A second assignment overwrites both, so only
                    ' the latest value is recorded.
                    DirtyFields.Item("ProductCode") = "ProductCode"
                    AssignmentParams("@param_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentWantedBookException
            End If

        End Set
    End Property

    Public Property Qty() As Double
        Get
            If Me.IsAffected = False Then
                Return m_Qty
            Else
                Throw New NoCurrentWantedBookException
            End If

        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Qty") Then
                    Throw New ExpressionFoundException("Qty")
                Else
                    m_Qty = Value
                    DirtyFields.Item("Qty") = "Qty"
                    AssignmentParams("@param_Qty") = Value
                End If
            Else
                Throw New NoCurrentWantedBookException
            End If

        End Set
    End Property

    Public Property StartDate() As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_StartDate
            Else
                Throw New NoCurrentWantedBookException
            End If

        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_StartDate") Then
                    Throw New ExpressionFoundException("StartDate")
                Else
                    m_StartDate = Value
                    DirtyFields.Item("StartDate") = "StartDate"
                    AssignmentParams("@param_StartDate") = Value
                End If
            Else
                Throw New NoCurrentWantedBookException
            End If

        End Set
    End Property

    Public Property StartTime() As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_StartTime
            Else
                Throw New NoCurrentWantedBookException
            End If

        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_StartTime") Then
                    Throw New ExpressionFoundException("StartTime")
                Else
                    m_StartTime = Value
                    DirtyFields.Item("StartTime") = "StartTime"
                    AssignmentParams("@param_StartTime") = Value
                End If
            Else
                Throw New NoCurrentWantedBookException
            End If

        End Set
    End Property

    Public Property LastDate() As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_LastDate
            Else
                Throw New NoCurrentWantedBookException
            End If

        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastDate") Then
                    Throw New ExpressionFoundException("LastDate")
                Else
                    m_LastDate = Value
                    DirtyFields.Item("LastDate") = "LastDate"
                    AssignmentParams("@param_LastDate") = Value
                End If
            Else
                Throw New NoCurrentWantedBookException
            End If

        End Set
    End Property

    Public Property LastTime() As DateTime
        Get
            If Me.IsAffected = False Then
                Return m_LastTime
            Else
                Throw New NoCurrentWantedBookException
            End If

        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastTime") Then
                    Throw New ExpressionFoundException("LastTime")
                Else
                    m_LastTime = Value
                    DirtyFields.Item("LastTime") = "LastTime"
                    AssignmentParams("@param_LastTime") = Value
                End If
            Else
                Throw New NoCurrentWantedBookException
            End If

        End Set
    End Property

    Public Property WantedCount() As Int32
        Get
            If Me.IsAffected = False Then
                Return m_WantedCount
            Else
                Throw New NoCurrentWantedBookException
            End If

        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_WantedCount") Then
                    Throw New ExpressionFoundException("WantedCount")
                Else
                    m_WantedCount = Value
                    DirtyFields.Item("WantedCount") = "WantedCount"
                    AssignmentParams("@param_WantedCount") = Value
                End If
            Else
                Throw New NoCurrentWantedBookException
            End If

        End Set
    End Property

#End Region

    'Methods
#Region "Methods"
    ''' <summary>
    ''' Being Overridable, this can be extended by a subclass to read further columns. Fields are
    ''' written without the setters, so loading a row marks nothing dirty. A DBNull column leaves
    ''' its field unchanged: a null WantedCount keeps the earlier count, or 0 if none was loaded.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        '
        'This routine reads the table field values to the properties 
        '(or field members if no property exist) each time it is called
        '
        Try

            ' All seven column names must exist in the reader. A missing one makes GetOrdinal
            ' raise IndexOutOfRangeException, which the first Catch handles.
            If Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) = False Then
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Int32)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("Qty")) = False Then
                ' The boxed column value goes through CType to Double; a value that cannot be
                ' converted raises an exception that reaches the second Catch.
                m_Qty = CType(Reader.GetValue(Reader.GetOrdinal("Qty")), Double)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("StartDate")) = False Then
                m_StartDate = CType(Reader.GetValue(Reader.GetOrdinal("StartDate")), DateTime)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("StartTime")) = False Then
                m_StartTime = CType(Reader.GetValue(Reader.GetOrdinal("StartTime")), DateTime)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("LastDate")) = False Then
                m_LastDate = CType(Reader.GetValue(Reader.GetOrdinal("LastDate")), DateTime)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("LastTime")) = False Then
                m_LastTime = CType(Reader.GetValue(Reader.GetOrdinal("LastTime")), DateTime)
            End If

            If Reader.IsDBNull(Reader.GetOrdinal("WantedCount")) = False Then
                m_WantedCount = CType(Reader.GetValue(Reader.GetOrdinal("WantedCount")), Int32)
            End If

        Catch e As IndexOutOfRangeException ' when column not in record
            ' The reader is closed before the error is raised, so a caller that catches the
            ' ApplicationException must not read from it again.
            Reader.Close()
            Throw New System.ApplicationException("The Field " & e.Message & " does not exist in table " & Table)
        Catch e As Exception
            ' Exceptions other than a missing column also close the reader before they are thrown
            ' again to the caller.
            Reader.Close()
            Throw e
        End Try

    End Sub
#End Region

End Class
#End Region
