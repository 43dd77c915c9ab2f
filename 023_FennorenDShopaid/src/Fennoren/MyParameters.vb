Imports Fennoren.DShopaid
Imports System.Data.SqlClient
Imports System.Math
Namespace Global.Fennoren
''' <summary>
''' A name and value pair that GetDataSet4SP copies into a provider parameter. The name is passed
''' through as given, so it must match the procedure's parameter name.
''' </summary>
Public Class MyParameter
    Private m_ParameterName As String, m_ParameterValue As Object
    Public Property ParameterName() As String
        Get
            Return m_ParameterName
        End Get
        Set(ByVal Value As String)
            m_ParameterName = Value
        End Set
    End Property
    Public Property parameterValue() As Object
        Get
            Return m_ParameterValue
        End Get
        Set(ByVal Value As Object)
            m_ParameterValue = Value
        End Set
    End Property
    Public Sub New(ByVal ParameterName As String, ByVal ParameterValue As Object)
        Me.ParameterName = ParameterName
        Me.parameterValue = ParameterValue
    End Sub
End Class
''' <summary>
''' The only typed entry point is Add. GetDataSet4SP enumerates the list and casts each item to
''' MyParameter, in the order added. Duplicates are kept.
''' </summary>
Public Class MyParameterCollection
    Inherits CollectionBase
    Public Sub Add(ByVal Parameter As MyParameter)
        InnerList.Add(Parameter)
    End Sub
End Class
End Namespace
