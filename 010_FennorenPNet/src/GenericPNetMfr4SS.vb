Option Explicit On 

Imports System
Imports System.Collections
Imports System.Data
Imports System.Data.Common

''' <summary>
''' Wrapper over one row of the PNetMfr4SS table. Each property matches a column of the same name,
''' and DirtyFields and AssignmentParams are keyed the same way as in the member wrapper.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPNetMfr4SS
    Inherits GenericWrapper

#Region "Member Variables"
    ''' <summary>
    ''' These fields are Private, so derived classes must go through the properties. The properties
    ''' mark the column dirty as they assign.
    ''' </summary>
    Private m_ManufacturerCode As String
    Private m_ManufacturerName As String
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Instantiates a new instance of the class.
    ''' </summary>
    ''' <param name="Connection">Database connection to be used</param>
    Protected Sub New(ByVal Connection As DbConnection, Optional ByVal Transaction As DbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor returns.
        Me.Table = "PNetMfr4SS"
    End Sub

    ''' <summary>
    ''' Instantiates a new instance of the class.
    ''' </summary>
    ''' <param name="Condition">Criteria</param>
    ''' <param name="Connection">Connection to be used</param>
    ''' <param name="Transaction">Transaction to be attached</param>
    ''' <param name="IsLockRequired">Determines whether a lock SELECT command is to be issued</param>
    ''' <param name="LockType">Type of row lock</param>
    Protected Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
        Me.Table = "PNetMfr4SS"
    End Sub


#End Region

#Region "Protected Scope Methods"
    ''' <summary>
    ''' Sets the member variables of the wrapper object.
    ''' </summary>
    ''' <param name="Reader">IDataReader object containing the row values</param>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Both columns must exist in the reader, because GetOrdinal throws for an unknown
            ' name. A NULL leaves the field unchanged.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) Then
                m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerName")) Then
                m_ManufacturerName = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerName")), String)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Public Scope Methods"
    ''' <summary>
    ''' Sets the properties of the object using the given hashtable
    ''' </summary>
    ''' <param name="PropertyTable">Contains the properties as keys</param>
    Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            ' This skips the IsAffected and ExpressionParams checks and leaves the m_ fields
            ' untouched. Spaces are removed only from the parameter name.
            For Each prop As String In PropertyTable.Keys
                DirtyFields(prop) = "" & prop & ""
                AssignmentParams("p_" & Replace(prop.ToString, " ", "")) = PropertyTable(prop)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Gets the properties of the object using the given hashtable
    ''' </summary>
    ''' <param name="PropertyTable">Contains the properties as keys</param>
    Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropTable As New Hashtable
        Dim myInfo As System.Reflection.PropertyInfo

        Try
            Dim myType As System.Type = Me.GetType
            ' The keys are copied first because writing into PropertyTable while enumerating its
            ' Keys would invalidate the enumerator.
            For Each prop As String In PropertyTable.Keys
                PropTable.Add(prop, PropertyTable(prop))
            Next

            For Each prop As String In PropTable.Keys
                myInfo = myType.GetProperty(Replace(prop, " ", ""))
                If Not (myInfo Is Nothing) Then
                    PropertyTable(prop) = myInfo.GetValue(Me, Nothing)
                Else
                    ' The first unmatched name stops the loop, and the message always names
                    ' PNetMfr4SS.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(prop, " ", "") & " in type " & "PNetMfr4SS", Replace(prop, " ", ""), "PNetMfr4SS")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Public Scope Properties"
    ''' <summary>
    ''' Both getters and setters throw NoCurrentPNetMfr4SSException while IsAffected is True. A
    ''' setter also throws if an expression is already bound to its column.
    ''' </summary>
    Public Property ManufacturerCode() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ManufacturerCode
            Else
                Throw New NoCurrentPNetMfr4SSException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_ManufacturerCode") Then
                    Throw New ExpressionFoundException("ManufacturerCode")
                Else
                    Me.m_ManufacturerCode = Value
                    Me.DirtyFields("ManufacturerCode") = "ManufacturerCode"
                    Me.AssignmentParams("p_ManufacturerCode") = Value
                End If
            Else
                Throw New NoCurrentPNetMfr4SSException()
            End If
        End Set
    End Property

    Public Property ManufacturerName() As String
        Get
            If Not Me.IsAffected Then
                Return Me.m_ManufacturerName
            Else
                Throw New NoCurrentPNetMfr4SSException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("p_ManufacturerName") Then
                    Throw New ExpressionFoundException("ManufacturerName")
                Else
                    Me.m_ManufacturerName = Value
                    Me.DirtyFields("ManufacturerName") = "ManufacturerName"
                    Me.AssignmentParams("p_ManufacturerName") = Value
                End If
            Else
                Throw New NoCurrentPNetMfr4SSException()
            End If
        End Set
    End Property


#End Region

End Class
