' Holds one row of the PNetOrderHeader table as typed members and records pending changes for the
' GenericWrapper base. Values come in from a data reader through SetFieldValuesToFieldMembers or
' through the property setters. Each setter also stores the value in AssignmentParams under a
' "p_"-prefixed name and marks the column in DirtyFields. SetProperties and GetProperties move
' values in bulk through a Hashtable keyed by property name, with spaces in keys ignored. Every
' getter and setter first requires IsAffected to be False and otherwise throws
' NoCurrentPNetOrderHeaderException.
Imports System.Data.Common
Imports Fennoren.Framework
Imports Fennoren.Framework.Core

''' --------------------------------------------------------------------------------
''' <Summary>
'''     PNetOrderHeader Wrapper Class for Base Class of PNetOrderHeader
''' </Summary>
''' --------------------------------------------------------------------------------
<Serializable()> _
Public MustInherit Class GenericPNetOrderHeader
    Inherits GenericWrapper

#Region "Field List"

    ''' <summary>
    ''' Backing members for the six columns, and the getters return these rather than
    ''' AssignmentParams. A column that was NULL in the reader keeps the member's earlier value,
    ''' which is the type's default on a new object.
    ''' </summary>
    Protected m_SupplierCode As String

    Protected m_OrderNumber As Integer

    Protected m_OrderDate As DateTime

    Protected m_RetailerCode As String

    Protected m_NoOfItems As Integer

    Protected m_TotalValue As Double

#End Region

#Region "Properties"

    Public Property SupplierCode() As String
        Get
            ' Reads are refused whenever IsAffected is True, and the same guard opens every getter
            ' and setter in this class.
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentPNetOrderHeaderException
            End If

        End Get

        Set(ByVal Value As String)
            ' Every setter runs in this order: the IsAffected guard, then a refusal if
            ' ExpressionParams already holds the same p_ name, then the member, DirtyFields and
            ' AssignmentParams are updated together. Because the ExpressionParams check comes
            ' first, a rejected assignment leaves all three untouched.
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
                Throw New NoCurrentPNetOrderHeaderException

            End If

        End Set
    End Property

    Public Property OrderNumber() As Integer
        Get
            If Not IsAffected Then
                Return m_OrderNumber
            Else
                Throw New NoCurrentPNetOrderHeaderException
            End If

        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' Not allowed to overwrite the expression values
                Dim FieldName As String

                FieldName = "p_OrderNumber"

                If ExpressionParams.ContainsKey(FieldName) = True Then
                    Throw New ExpressionFoundException("OrderNumber")
                End If

                m_OrderNumber = Value
                DirtyFields.Item("OrderNumber") = "OrderNumber"

                Me.AssignmentParams.Item("p_OrderNumber") = Value
            Else
                Throw New NoCurrentPNetOrderHeaderException

            End If

        End Set
    End Property

    Public Property OrderDate() As DateTime
        Get
            If Not IsAffected Then
                Return m_OrderDate
            Else
                Throw New NoCurrentPNetOrderHeaderException
            End If

        End Get

        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                ' Not allowed to overwrite the expression values
                Dim FieldName As String

                FieldName = "p_OrderDate"

                If ExpressionParams.ContainsKey(FieldName) = True Then
                    Throw New ExpressionFoundException("OrderDate")
                End If

                m_OrderDate = Value
                DirtyFields.Item("OrderDate") = "OrderDate"

                Me.AssignmentParams.Item("p_OrderDate") = Value
            Else
                Throw New NoCurrentPNetOrderHeaderException

            End If

        End Set
    End Property

    Public Property RetailerCode() As String
        Get
            If Not IsAffected Then
                Return m_RetailerCode
            Else
                Throw New NoCurrentPNetOrderHeaderException
            End If

        End Get

        Set(ByVal Value As String)
            If Not IsAffected Then
                ' Not allowed to overwrite the expression values
                Dim FieldName As String

                FieldName = "p_RetailerCode"

                If ExpressionParams.ContainsKey(FieldName) = True Then
                    Throw New ExpressionFoundException("RetailerCode")
                End If

                m_RetailerCode = Value
                DirtyFields.Item("RetailerCode") = "RetailerCode"

                Me.AssignmentParams.Item("p_RetailerCode") = Value
            Else
                Throw New NoCurrentPNetOrderHeaderException

            End If

        End Set
    End Property

    Public Property NoOfItems() As Integer
        Get
            If Not IsAffected Then
                Return m_NoOfItems
            Else
                Throw New NoCurrentPNetOrderHeaderException
            End If

        End Get

        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' Not allowed to overwrite the expression values
                Dim FieldName As String

                FieldName = "p_NoOfItems"

                If ExpressionParams.ContainsKey(FieldName) = True Then
                    Throw New ExpressionFoundException("NoOfItems")
                End If

                m_NoOfItems = Value
                DirtyFields.Item("NoOfItems") = "NoOfItems"

                Me.AssignmentParams.Item("p_NoOfItems") = Value
            Else
                Throw New NoCurrentPNetOrderHeaderException

            End If

        End Set
    End Property

    Public Property TotalValue() As Double
        Get
            If Not IsAffected Then
                Return m_TotalValue
            Else
                Throw New NoCurrentPNetOrderHeaderException
            End If

        End Get

        Set(ByVal Value As Double)
            If Not IsAffected Then
                ' Not allowed to overwrite the expression values
                Dim FieldName As String

                FieldName = "p_TotalValue"

                If ExpressionParams.ContainsKey(FieldName) = True Then
                    Throw New ExpressionFoundException("TotalValue")
                End If

                m_TotalValue = Value
                DirtyFields.Item("TotalValue") = "TotalValue"

                Me.AssignmentParams.Item("p_TotalValue") = Value
            Else
                Throw New NoCurrentPNetOrderHeaderException

            End If

        End Set
    End Property

#End Region

    ''' <summary>
    ''' Table is assigned only after the base constructor returns, so the base constructor runs
    ''' before Table holds "PNetOrderHeader".
    ''' </summary>
    Protected Sub New(ByVal Connection As DbConnection, Optional ByVal Transaction As DbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "PNetOrderHeader"
    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
        Me.Table = "PNetOrderHeader"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the members, looking each column up by name. The reader
    ''' must be positioned on a row and expose all six column names, since GetOrdinal raises for a
    ''' missing one. A DBNull column is skipped and its member keeps what it held before. This
    ''' touches neither DirtyFields nor AssignmentParams and does not check IsAffected.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try

            If Not (Reader.IsDBNull(Reader.GetOrdinal("SupplierCode"))) Then
                m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("OrderNumber"))) Then
                m_OrderNumber = CType(Reader.GetValue(Reader.GetOrdinal("OrderNumber")), Integer)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("OrderDate"))) Then
                m_OrderDate = CType(Reader.GetValue(Reader.GetOrdinal("OrderDate")), DateTime)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("RetailerCode"))) Then
                m_RetailerCode = CType(Reader.GetValue(Reader.GetOrdinal("RetailerCode")), String)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("NoOfItems"))) Then
                m_NoOfItems = CType(Reader.GetValue(Reader.GetOrdinal("NoOfItems")), Integer)
            End If

            If Not (Reader.IsDBNull(Reader.GetOrdinal("TotalValue"))) Then
                m_TotalValue = CType(Reader.GetValue(Reader.GetOrdinal("TotalValue")), Double)
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Marks every key of PropertyTable dirty and stores its value in AssignmentParams under "p_"
    ''' plus the key with spaces removed. For example, the key "Total Value" with 12.5 gives
    ''' DirtyFields("Total Value") and AssignmentParams("p_TotalValue") = 12.5. It bypasses the
    ''' property setters, so the members, the IsAffected guard and the ExpressionParams check are
    ''' not involved, and keys are not matched against real properties. An empty table changes
    ''' nothing.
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
    ''' Overwrites each entry of an existing table with the current value of the property its key
    ''' names, with spaces ignored. The property is found by reflection on the runtime type, so
    ''' properties of a derived class are found too. Values are read through the getters, so
    ''' IsAffected must be False.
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
                ' The copy is needed because assigning PropertyTable.Item inside a loop over
                ' PropertyTable.Keys would invalidate that enumerator.
                TargetTable.Add(Key, PropertyTable.Item(Key))
            Next

            For Each Key In TargetTable.Keys
                Property_Renamed = tp.GetProperty(Replace(Key, " ", ""))

                If Not Property_Renamed Is Nothing Then
                    PropertyTable.Item(Key) = Property_Renamed.GetValue(Me, Nothing)
                Else
                    ' An unknown name stops the loop, but entries written before it stay updated.
                    ' Hashtable key order is not defined, so which entries were already written
                    ' cannot be predicted.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type PNetOrderHeader", Replace(Key, " ", ""), "PNetOrderHeader")
                End If
            Next

        Catch ex As Exception
            Throw ex

        End Try
    End Sub

End Class
