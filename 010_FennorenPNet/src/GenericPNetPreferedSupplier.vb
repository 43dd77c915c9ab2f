' Holds one row of the PNetPreferedSuppliers table, pairing a customer code with a supplier code
' and an order priority, and records changes for the GenericWrapper base. It works the same way as
' the other wrappers: a reader fills the members, setters also mark DirtyFields and fill
' "p_"-prefixed AssignmentParams, and Hashtables move values in bulk by property name. Every
' getter and setter requires IsAffected to be False and otherwise throws
' NoCurrentPNetPreferedSupplierException.
Imports System.Data.Common
Imports Fennoren.Framework
Imports Fennoren.Framework.Core

''' --------------------------------------------------------------------------------
''' <Summary>
'''     PNetPreferedSupplier Wrapper Class for Base Class of PNetPreferedSupplier
''' </Summary>
''' --------------------------------------------------------------------------------
<Serializable()> _
Public MustInherit Class GenericPNetPreferedSupplier
    Inherits GenericWrapper

#Region "Field List"

    ''' <summary>
    ''' Members returned by the getters. They are written only by the setters and by
    ''' SetFieldValuesToFieldMembers, never by SetProperties.
    ''' </summary>
    Protected m_CustomerCode As String

    Protected m_SupplierCode As String

    Protected m_OrderPriority As Integer

#End Region

#Region "Properties"

    Public Property CustomerCode() As String
        Get
            If Not IsAffected Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentPNetPreferedSupplierException
            End If

        End Get

        Set(ByVal Value As String)
            ' A setter is refused when ExpressionParams already holds its p_ name. That check
            ' precedes every write, so a refused assignment changes nothing.
            If Not IsAffected Then
                ' Not allowed to overwrite the expression values
                Dim FieldName As String

                FieldName = "p_CustomerCode"

                If ExpressionParams.ContainsKey(FieldName) = True Then
                    Throw New ExpressionFoundException("CustomerCode")
                End If

                m_CustomerCode = Value
                DirtyFields.Item("CustomerCode") = "CustomerCode"

                Me.AssignmentParams.Item("p_CustomerCode") = Value
            Else
                Throw New NoCurrentPNetPreferedSupplierException

            End If

        End Set
    End Property

    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentPNetPreferedSupplierException
            End If

        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                ' Not allowed to overwrite the expression values
                Dim FieldName As String

                FieldName = "p_SupplierCode"

                If ExpressionParams.ContainsKey(FieldName) = True Then
                    Throw New ExpressionFoundException("SupplierCode")
                End If

                m_SupplierCode = Value
                DirtyFields.Item("SupplierCode") = "SupplierCode"

                Me.AssignmentParams.Item("p_SupplierCode") = Value
            Else
                Throw New NoCurrentPNetPreferedSupplierException

            End If

        End Set
    End Property

    Public Property OrderPriority() As Integer
        Get
            If Not IsAffected Then
                Return m_OrderPriority
            Else
                Throw New NoCurrentPNetPreferedSupplierException
            End If

        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' Not allowed to overwrite the expression values
                Dim FieldName As String

                FieldName = "p_OrderPriority"

                If ExpressionParams.ContainsKey(FieldName) = True Then
                    Throw New ExpressionFoundException("OrderPriority")
                End If

                m_OrderPriority = Value
                DirtyFields.Item("OrderPriority") = "OrderPriority"

                Me.AssignmentParams.Item("p_OrderPriority") = Value
            Else
                Throw New NoCurrentPNetPreferedSupplierException

            End If

        End Set
    End Property

#End Region

    ''' <summary>
    ''' The table name is the plural "PNetPreferedSuppliers", while the class and exception texts
    ''' use the singular. The name is set after the base constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Connection As DbConnection, Optional ByVal Transaction As DbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "PNetPreferedSuppliers"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
        Me.Table = "PNetPreferedSuppliers"
    End Sub

    ''' <summary>
    ''' Reads the current reader row by column name, so all three columns must be present and the
    ''' reader must be on a row. A DBNull value leaves the member as it was, and nothing is marked
    ''' dirty.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try

            If Not (Reader.IsDBNull(Reader.GetOrdinal("CustomerCode"))) Then
                m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), String)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("SupplierCode"))) Then
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("OrderPriority"))) Then
                m_OrderPriority = CType(Reader.GetValue(Reader.GetOrdinal("OrderPriority")), Integer)
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Queues each key's value as AssignmentParams("p_" + key without spaces) and marks DirtyFields
    ''' under the key as given. For example, "Order Priority" with 2 gives
    ''' AssignmentParams("p_OrderPriority") = 2. The members, the IsAffected guard and the
    ''' ExpressionParams check are not involved.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As System.Collections.Hashtable)
        Dim Key As String
        Try
            For Each Key In PropertyTable.Keys
                Me.DirtyFields.Item(Key) = "" & Key & ""
                Me.AssignmentParams.Item("p_" & Replace(Key.ToString, " ", "")) = PropertyTable.Item(Key)
            Next
        Catch ex As Exception
            Throw ex

        End Try
    End Sub

    ''' <summary>
    ''' Replaces each entry's value with the property named by its key, with spaces removed, read
    ''' through its getter via reflection on the runtime type.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As System.Collections.Hashtable)
        Dim Key As String
        Dim Property_Renamed As Reflection.PropertyInfo
        Dim tp As Type
        Dim TargetTable As New Hashtable

        Try
            tp = Me.GetType()

            ' Cloning the hashtable to avoid concurrent modification error
            For Each Key In PropertyTable.Keys
                ' The keys are copied first so that writing values back into PropertyTable does
                ' not disturb the loop over its Keys.
                TargetTable.Add(Key, PropertyTable.Item(Key))
            Next

            For Each Key In TargetTable.Keys
                Property_Renamed = tp.GetProperty(Replace(Key, " ", ""))

                If Not Property_Renamed Is Nothing Then
                    PropertyTable.Item(Key) = Property_Renamed.GetValue(Me, Nothing)
                Else
                    ' Stops at the first unknown name, and entries already filled stay filled.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type PNetPreferedSupplier", Replace(Key, " ", ""), "PNetPreferedSupplier")
                End If
            Next

        Catch ex As Exception
            Throw ex

        End Try
    End Sub

End Class
