' Wraps one DailyStockHeader row (transaction date, item count, user name, update flag, upload
' time) in typed properties over GenericWrapper's dirty tracking. A data reader fills the private
' fields through SetFieldValuesToFieldMembers. Property setters and SetProperties record pending
' values in DirtyFields and AssignmentParams. GetProperties reflects over the runtime type to
' report values by name. DeleteAll clears the table or a filtered part of it through a
' caller-supplied command.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren

''' <summary>
''' This is a MustInherit class, so derived classes choose a constructor, and each constructor fixes
''' Table as "DailyStockHeader" after MyBase.New returns.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericDailyStockHeader
    Inherits GenericWrapper



#Region "Property Fields"
    ''' <summary>
    ''' The typed setters write these fields and also log the change, while the reader loader writes
    ''' them without logging.
    ''' </summary>
    Private m_TransDate As DateTime
    Private m_NoOfItems As Integer
    Private m_UserName As String
    ''' <summary>
    ''' A Boolean field defaults to False, so a NULL IsUpdated column on a fresh object reads back
    ''' as False.
    ''' </summary>
    Private m_IsUpdated As Boolean
    Private m_UploadedTime As DateTime

#End Region


#Region "Properties Of DailyStockHeader"

    ''' <summary>
    ''' While IsAffected is true, every accessor in this region throws
    ''' NoCurrentDailyStockHeaderException instead of reading or writing.
    ''' </summary>
    Public Property TransDate() As DateTime
        Get
            If Not IsAffected Then
                Return Me.m_TransDate
            Else
                Throw New NoCurrentDailyStockHeaderException
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not IsAffected Then
                ' The setter stops with ExpressionFoundException when "@param_TransDate" is
                ' already in ExpressionParams, so a plain value never overrides an expression.
                If Me.ExpressionParams.ContainsKey("@param_TransDate") Then
                    Throw New ExpressionFoundException("TransDate")
                Else
                    Me.m_TransDate = value
                    ' DirtyFields is keyed and valued by the property name, so setting the same
                    ' property twice leaves one entry with the latest value in AssignmentParams.
                    Me.DirtyFields("TransDate") = "TransDate"
                    Me.AssignmentParams("@param_TransDate") = value
                End If
            Else
                Throw New NoCurrentDailyStockHeaderException
            End If
        End Set
    End Property

    Public Property NoOfItems() As Integer
        Get
            If Not IsAffected Then
                Return Me.m_NoOfItems
            Else
                Throw New NoCurrentDailyStockHeaderException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_NoOfItems") Then
                    Throw New ExpressionFoundException("NoOfItems")
                Else
                    Me.m_NoOfItems = value
                    Me.DirtyFields("NoOfItems") = "NoOfItems"
                    Me.AssignmentParams("@param_NoOfItems") = value
                End If
            Else
                Throw New NoCurrentDailyStockHeaderException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Nothing value is not rejected and is stored and recorded as it is.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return Me.m_UserName
            Else
                Throw New NoCurrentDailyStockHeaderException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw New ExpressionFoundException("UserName")
                Else
                    Me.m_UserName = value
                    Me.DirtyFields("UserName") = "UserName"
                    Me.AssignmentParams("@param_UserName") = value
                End If
            Else
                Throw New NoCurrentDailyStockHeaderException
            End If
        End Set
    End Property

    Public Property IsUpdated() As Boolean
        Get
            If Not IsAffected Then
                Return Me.m_IsUpdated
            Else
                Throw New NoCurrentDailyStockHeaderException
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_IsUpdated") Then
                    Throw New ExpressionFoundException("IsUpdated")
                Else
                    Me.m_IsUpdated = value
                    Me.DirtyFields("IsUpdated") = "IsUpdated"
                    Me.AssignmentParams("@param_IsUpdated") = value
                End If
            Else
                Throw New NoCurrentDailyStockHeaderException
            End If
        End Set
    End Property

    Public Property UploadedTime() As DateTime
        Get
            If Not IsAffected Then
                Return Me.m_UploadedTime
            Else
                Throw New NoCurrentDailyStockHeaderException
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_UploadedTime") Then
                    Throw New ExpressionFoundException("UploadedTime")
                Else
                    Me.m_UploadedTime = value
                    Me.DirtyFields("UploadedTime") = "UploadedTime"
                    Me.AssignmentParams("@param_UploadedTime") = value
                End If
            Else
                Throw New NoCurrentDailyStockHeaderException
            End If
        End Set
    End Property


#End Region

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "DailyStockHeader"

    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "DailyStockHeader"


    End Sub


    ''' <summary>
    ''' Fills the fields from the reader's current row by column name. A NULL column is skipped and
    ''' keeps the field's earlier value, for example Nothing for m_UserName. Nothing is marked
    ''' dirty.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransDate")) Then
                Me.m_TransDate = CDate(Reader.GetValue(Reader.GetOrdinal("TransDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfItems")) Then
                Me.m_NoOfItems = CInt(Reader.GetValue(Reader.GetOrdinal("NoOfItems")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                Me.m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsUpdated")) Then
                ' CBool takes a bit column's Boolean directly and also converts numeric values,
                ' with 0 giving False.
                Me.m_IsUpdated = CBool(Reader.GetValue(Reader.GetOrdinal("IsUpdated")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UploadedTime")) Then
                Me.m_UploadedTime = CDate(Reader.GetValue(Reader.GetOrdinal("UploadedTime")))
            End If

        Catch ex As IndexOutOfRangeException
            ' A missing column makes GetOrdinal throw IndexOutOfRangeException. The reader is
            ' closed, and an ApplicationException adds the table name to the original text.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message() & " does not exist in table " & MyBase.Table)
        Catch ex As Exception
            ' Every other error also closes the reader, so the caller never gets back an open
            ' reader after a failure here.
            Reader.Close()
            Throw ex
        End Try
    End Sub


    Public Sub SetProperties(ByVal PropertyTable As Hashtable)

        Try

            Dim PropertyName As String

            For Each PropertyName In PropertyTable.Keys

                DirtyFields(Replace(PropertyName.ToString, " ", "")) = String.Concat("", Replace(PropertyName.ToString, " ", ""), "")
                AssignmentParams("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
            Next
        Catch ex As Exception
            Throw ex

        End Try
    End Sub


    ''' <summary>
    ''' Each key, with spaces removed, must name a public property of the runtime type. Its getter
    ''' value replaces the entry, and the original key, spaces included, is kept.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)


        Try

            Dim PropertyName As String
            Dim PropertyInf As Reflection.PropertyInfo
            Dim thisTyp As Type
            Dim RetTbl As Hashtable = New Hashtable
            thisTyp = Me.GetType

            ' A separate copy is enumerated, because writing PropertyTable(PropertyName) during
            ' enumeration of PropertyTable.Keys would make the enumerator throw.
            For Each PropertyName In PropertyTable.Keys
                RetTbl.Add(PropertyName, PropertyTable.Item(PropertyName))
            Next

            For Each PropertyName In RetTbl.Keys

                PropertyInf = thisTyp.GetProperty(Replace(PropertyName, " ", ""))

                If PropertyInf IsNot Nothing Then

                    PropertyTable(PropertyName) = PropertyInf.GetValue(Me, Nothing)

                Else

                    ' Processing stops at the first unmatched name, and the names carried in the
                    ' exception have their spaces removed.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & _
                    " in type DailyStockHeader", Replace(PropertyName, " ", ""), "DailyStockHeader")

                End If
            Next
        Catch ex As Exception
            Throw ex

        End Try
    End Sub


    ''' <summary>
    ''' Removes all DailyStockHeader rows through the given command after setting its connection,
    ''' text and transaction, and returns ExecuteNonQuery's row count.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal Cmd As IDbCommand, _
    ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            Dim SQL As String
            SQL = "DELETE FROM DailyStockHeader"
            With Cmd
                .Connection = Con
                .CommandText = SQL
                .Transaction = Trans
                Return .ExecuteNonQuery()
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    Public Shared Function DeleteAll(ByVal Condition As String, ByVal Cmd As IDbCommand, _
  ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Try
            Dim SQL As String
            ' The caller's Condition becomes the WHERE clause text exactly as given, so any
            ' quoting or values in it must already be valid SQL.
            SQL = "DELETE FROM DailyStockHeader WHERE " & Condition
            With Cmd
                .Connection = Con
                .CommandText = SQL
                .Transaction = Trans
                Return .ExecuteNonQuery()
            End With


        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
