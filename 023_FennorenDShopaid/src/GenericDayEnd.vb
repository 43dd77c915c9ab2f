' Represents one DayEnd row, with the day-end date and time, creation and modification dates and
' users, and a system name, as typed properties over GenericWrapper. A data reader loads the
' private fields through SetFieldValuesToFieldMembers without marking anything changed. Each
' property setter records its value in DirtyFields and in AssignmentParams under "@param_" plus
' the property name. All accessors refuse to run while IsAffected is true. The class is abstract,
' so subclasses use the protected constructors, which tie the instance to the DayEnd table.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren

''' <summary>
''' Table is set to "DayEnd" only after the base constructor has run, in both constructors.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericDayEnd
    Inherits GenericWrapper



#Region "Property Fields"
    ''' <summary>
    ''' DayendDate and DayEndTime are separate columns, and the lowercase "e" in DayendDate is used
    ''' the same way in the property, dirty-field, parameter and column names.
    ''' </summary>
    Private m_DayendDate As DateTime
    Private m_DayEndTime As DateTime
    ''' <summary>
    ''' Fields left unloaded because of a NULL column keep their defaults: DateTime.MinValue for the
    ''' dates and Nothing for the strings.
    ''' </summary>
    Private m_CreationDate As DateTime
    Private m_ModifiedDate As DateTime
    Private m_CreatedByUser As String
    Private m_ModifiedByUser As String
    Private m_SystemName As String

#End Region


#Region "Properties Of DayEnd"

    ''' <summary>
    ''' Both getter and setter throw NoCurrentDayEndException when IsAffected is true, so no DayEnd
    ''' value can be read or changed in that state.
    ''' </summary>
    Public Property DayendDate() As DateTime
        Get
            If Not IsAffected Then
                Return Me.m_DayendDate
            Else
                Throw New NoCurrentDayEndException
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not IsAffected Then
                ' Writing a field that already holds an ExpressionParams entry raises
                ' ExpressionFoundException, so an expression and a direct value cannot both be
                ' queued for the same field.
                If Me.ExpressionParams.ContainsKey("@param_DayendDate") Then
                    Throw New ExpressionFoundException("DayendDate")
                Else
                    Me.m_DayendDate = value
                    ' The field write is paired with the dirty mark and the "@param_DayendDate"
                    ' entry, so the base collections match the field after a successful set.
                    Me.DirtyFields("DayendDate") = "DayendDate"
                    Me.AssignmentParams("@param_DayendDate") = value
                End If
            Else
                Throw New NoCurrentDayEndException
            End If
        End Set
    End Property

    Public Property DayEndTime() As DateTime
        Get
            If Not IsAffected Then
                Return Me.m_DayEndTime
            Else
                Throw New NoCurrentDayEndException
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DayEndTime") Then
                    Throw New ExpressionFoundException("DayEndTime")
                Else
                    Me.m_DayEndTime = value
                    Me.DirtyFields("DayEndTime") = "DayEndTime"
                    Me.AssignmentParams("@param_DayEndTime") = value
                End If
            Else
                Throw New NoCurrentDayEndException
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreationDate and ModifiedDate are set only through these setters or loaded from the row,
    ''' with no stamping from the clock.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If Not IsAffected Then
                Return Me.m_CreationDate
            Else
                Throw New NoCurrentDayEndException
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    Me.m_CreationDate = value
                    Me.DirtyFields("CreationDate") = "CreationDate"
                    Me.AssignmentParams("@param_CreationDate") = value
                End If
            Else
                Throw New NoCurrentDayEndException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected Then
                Return Me.m_ModifiedDate
            Else
                Throw New NoCurrentDayEndException
            End If
        End Get
        Set(ByVal value As DateTime)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    Me.m_ModifiedDate = value
                    Me.DirtyFields("ModifiedDate") = "ModifiedDate"
                    Me.AssignmentParams("@param_ModifiedDate") = value
                End If
            Else
                Throw New NoCurrentDayEndException
            End If
        End Set
    End Property

    ''' <summary>
    ''' A string setter accepts Nothing and records it in AssignmentParams like any other value.
    ''' </summary>
    Public Property CreatedByUser() As String
        Get
            If Not IsAffected Then
                Return Me.m_CreatedByUser
            Else
                Throw New NoCurrentDayEndException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CreatedByUser") Then
                    Throw New ExpressionFoundException("CreatedByUser")
                Else
                    Me.m_CreatedByUser = value
                    Me.DirtyFields("CreatedByUser") = "CreatedByUser"
                    Me.AssignmentParams("@param_CreatedByUser") = value
                End If
            Else
                Throw New NoCurrentDayEndException
            End If
        End Set
    End Property

    Public Property ModifiedByUser() As String
        Get
            If Not IsAffected Then
                Return Me.m_ModifiedByUser
            Else
                Throw New NoCurrentDayEndException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ModifiedByUser") Then
                    Throw New ExpressionFoundException("ModifiedByUser")
                Else
                    Me.m_ModifiedByUser = value
                    Me.DirtyFields("ModifiedByUser") = "ModifiedByUser"
                    Me.AssignmentParams("@param_ModifiedByUser") = value
                End If
            Else
                Throw New NoCurrentDayEndException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like every setter here, this one updates the field, DirtyFields and AssignmentParams only
    ''' when both the IsAffected and ExpressionParams checks pass.
    ''' </summary>
    Public Property SystemName() As String
        Get
            If Not IsAffected Then
                Return Me.m_SystemName
            Else
                Throw New NoCurrentDayEndException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SystemName") Then
                    Throw New ExpressionFoundException("SystemName")
                Else
                    Me.m_SystemName = value
                    Me.DirtyFields("SystemName") = "SystemName"
                    Me.AssignmentParams("@param_SystemName") = value
                End If
            Else
                Throw New NoCurrentDayEndException
            End If
        End Set
    End Property


#End Region

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "DayEnd"

    End Sub

    ''' <summary>
    ''' The condition, transaction and lock flag go straight to the base constructor, with
    ''' IsLockRequired defaulting to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "DayEnd"


    End Sub


    ''' <summary>
    ''' Reads each column of the current row by name, converts it with CDate or CStr, and skips NULL
    ''' columns so those fields keep their earlier values. Subclasses may override this loader.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal is called twice per column, once for the NULL test and once for the read,
            ' and both calls use the same name string.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DayendDate")) Then
                Me.m_DayendDate = CDate(Reader.GetValue(Reader.GetOrdinal("DayendDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DayEndTime")) Then
                Me.m_DayEndTime = CDate(Reader.GetValue(Reader.GetOrdinal("DayEndTime")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                Me.m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                Me.m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) Then
                Me.m_CreatedByUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedByUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then
                Me.m_ModifiedByUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then
                Me.m_SystemName = CStr(Reader.GetValue(Reader.GetOrdinal("SystemName")))
            End If

        Catch ex As IndexOutOfRangeException
            ' An IndexOutOfRangeException from GetOrdinal means the result set lacks a column. The
            ' reader is closed and an ApplicationException is thrown with the DayEnd table name
            ' added to the original message.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message() & " does not exist in table " & MyBase.Table)
        Catch ex As Exception
            ' A failed CDate or CStr conversion lands here, and the reader is closed before the
            ' exception is thrown again.
            Reader.Close()
            Throw ex
        End Try
    End Sub


End Class
