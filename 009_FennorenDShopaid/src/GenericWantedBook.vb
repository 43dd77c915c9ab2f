<Serializable()> _
Public MustInherit Class GenericWantedBook
    Inherits GenericWrapper

#Region "Members"

    ''' <summary>
    ''' Backing values start at the type defaults: 0 for numbers and Date.MinValue for the four Date
    ''' members.
    ''' </summary>
    Private m_ProductCode As Integer

    Private m_Qty As Double

    Private m_StartDate As Date

    ''' <summary>
    ''' StartDate and StartTime are separate full Date values. No code here splits off the date or
    ''' time part or keeps the two in agreement; the same holds for LastDate and LastTime.
    ''' </summary>
    Private m_StartTime As Date

    Private m_LastDate As Date

    Private m_LastTime As Date

    Private m_WantedCount As Integer

#End Region

#Region "Accessors"

    ''' <summary>
    ''' Both checks run before anything is written, so a thrown exception leaves the previous
    ''' product code and the bookkeeping unchanged.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentWantedBookException
            End If

            Return m_ProductCode
        End Get
        Set(ByVal value As Integer)
            If IsAffected Then
                Throw New NoCurrentWantedBookException
            End If

            If ExpressionParams.ContainsKey("@param_ProductCode") Then
                Throw New ExpressionFoundException("ProductCode")
            End If

            m_ProductCode = value
            DirtyFields("ProductCode") = "ProductCode"
            ' Written under the same "@param_ProductCode" key that the ExpressionParams check
            ' above uses.
            AssignmentParams("@param_ProductCode") = value
        End Set
    End Property

    ''' <summary>
    ''' Quantity is a Double, so fractional and negative values are stored unchanged.
    ''' </summary>
    Public Property Qty() As Double
        Get
            If IsAffected Then
                Throw New NoCurrentWantedBookException
            End If

            Return m_Qty
        End Get
        Set(ByVal value As Double)
            If IsAffected Then
                Throw New NoCurrentWantedBookException
            End If

            If ExpressionParams.ContainsKey("@param_Qty") Then
                Throw New ExpressionFoundException("Qty")
            End If

            m_Qty = value
            DirtyFields("Qty") = "Qty"
            AssignmentParams("@param_Qty") = value
        End Set
    End Property

    Public Property StartDate() As Date
        Get
            If IsAffected Then
                Throw New NoCurrentWantedBookException
            End If

            Return m_StartDate
        End Get
        Set(ByVal value As Date)
            If IsAffected Then
                Throw New NoCurrentWantedBookException
            End If

            If ExpressionParams.ContainsKey("@param_StartDate") Then
                Throw New ExpressionFoundException("StartDate")
            End If

            m_StartDate = value
            DirtyFields("StartDate") = "StartDate"
            AssignmentParams("@param_StartDate") = value
        End Set
    End Property

    Public Property StartTime() As Date
        Get
            If IsAffected Then
                Throw New NoCurrentWantedBookException
            End If

            Return m_StartTime
        End Get
        Set(ByVal value As Date)
            If IsAffected Then
                Throw New NoCurrentWantedBookException
            End If

            If ExpressionParams.ContainsKey("@param_StartTime") Then
                Throw New ExpressionFoundException("StartTime")
            End If

            m_StartTime = value
            DirtyFields("StartTime") = "StartTime"
            AssignmentParams("@param_StartTime") = value
        End Set
    End Property

    Public Property LastDate() As Date
        Get
            If IsAffected Then
                Throw New NoCurrentWantedBookException
            End If

            Return m_LastDate
        End Get
        Set(ByVal value As Date)
            If IsAffected Then
                Throw New NoCurrentWantedBookException
            End If

            If ExpressionParams.ContainsKey("@param_LastDate") Then
                Throw New ExpressionFoundException("LastDate")
            End If

            m_LastDate = value
            DirtyFields("LastDate") = "LastDate"
            AssignmentParams("@param_LastDate") = value
        End Set
    End Property

    Public Property LastTime() As Date
        Get
            If IsAffected Then
                Throw New NoCurrentWantedBookException
            End If

            Return m_LastTime
        End Get
        Set(ByVal value As Date)
            If IsAffected Then
                Throw New NoCurrentWantedBookException
            End If

            If ExpressionParams.ContainsKey("@param_LastTime") Then
                Throw New ExpressionFoundException("LastTime")
            End If

            m_LastTime = value
            DirtyFields("LastTime") = "LastTime"
            AssignmentParams("@param_LastTime") = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores whatever count it receives; nothing in this class increments it.
    ''' </summary>
    Public Property WantedCount() As Integer
        Get
            If IsAffected Then
                Throw New NoCurrentWantedBookException
            End If

            Return m_WantedCount
        End Get
        Set(ByVal value As Integer)
            If IsAffected Then
                Throw New NoCurrentWantedBookException
            End If

            If ExpressionParams.ContainsKey("@param_WantedCount") Then
                Throw New ExpressionFoundException("WantedCount")
            End If

            m_WantedCount = value
            DirtyFields("WantedCount") = "WantedCount"
            AssignmentParams("@param_WantedCount") = value
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' The constructors are Protected and set Table to "WantedBook" after the base constructor has
    ''' run.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "WantedBook"
    End Sub

    ''' <summary>
    ''' Condition and IsLockRequired are passed to the base without being inspected here.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "WantedBook"
    End Sub

#End Region

    ''' <summary>
    ''' Loads the seven columns by name into the members without going through the setters. Null
    ''' columns are skipped and keep their previous values. A missing column name makes GetOrdinal
    ''' throw before the remaining members are read, leaving the earlier ones already updated.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                ' A decimal product code such as 7.5 is rounded to even by CInt, giving 8.
                m_ProductCode = CInt(Reader.GetValue(Reader.GetOrdinal("ProductCode")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Qty")) Then
                m_Qty = CDbl(Reader.GetValue(Reader.GetOrdinal("Qty")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("StartDate")) Then
                m_StartDate = CDate(Reader.GetValue(Reader.GetOrdinal("StartDate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("StartTime")) Then
                ' The time columns are read with CDate just like the date columns, so each keeps
                ' the full value the provider returns.
                m_StartTime = CDate(Reader.GetValue(Reader.GetOrdinal("StartTime")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastDate")) Then
                m_LastDate = CDate(Reader.GetValue(Reader.GetOrdinal("LastDate")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LastTime")) Then
                m_LastTime = CDate(Reader.GetValue(Reader.GetOrdinal("LastTime")))
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("WantedCount")) Then
                ' This is the last column read; members for columns not listed here do not exist
                ' in this class.
                m_WantedCount = CInt(Reader.GetValue(Reader.GetOrdinal("WantedCount")))
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
