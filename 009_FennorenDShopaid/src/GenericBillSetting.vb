' Holds bill options read from an XML document. Load finds Parameter elements under BillOptions by
' their ParameterKey attribute and copies each ParameterValue into a private field, and the
' read-only properties expose those fields. Load is Protected, so the values change only when a
' derived class calls it.
Option Explicit On
Imports System.Xml
<Serializable()> _
Public MustInherit Class GenericBillSetting

    Private m_ConsiderAllowFractions As Boolean
    Private m_ConsiderAllowDiscount As Boolean
    Private m_DefaultBillSeries As String
    Private m_DefaultProductSelectionLookup As Integer
    Private m_DefaultCustomerSelectionLookup As Integer

    Public ReadOnly Property ConsiderAllowFractions() As Boolean
        Get
            Return m_ConsiderAllowFractions
        End Get
    End Property
    Public ReadOnly Property ConsiderAllowDiscount() As Boolean
        Get
            Return m_ConsiderAllowDiscount
        End Get
    End Property
    Public ReadOnly Property DefaultBillSeries() As String
        Get
            Return m_DefaultBillSeries
        End Get
    End Property
    Public ReadOnly Property DefaultProductSelectionLookup() As Integer
        Get
            Return m_DefaultProductSelectionLookup
        End Get
    End Property
    Public ReadOnly Property DefaultCustomerSelectionLookup() As Integer
        Get
            Return m_DefaultCustomerSelectionLookup
        End Get
    End Property

    ''' <summary>
    ''' Each lookup is independent: an absent key leaves its field at the previous value (False,
    ''' Nothing or 0 on a new object), and with duplicate keys SelectSingleNode takes the first in
    ''' document order. The attribute string is converted implicitly, so ParameterValue="True" gives
    ''' True and "2" for DefProdSel gives 2. A non-numeric value, or a Parameter without
    ''' ParameterValue, throws, and the exception is rethrown from the Catch.
    ''' </summary>
    Protected Sub Load(ByVal XMLDoc As XmlDocument)

        Try
            Dim node As XmlNode
            node = XMLDoc.SelectSingleNode("//BillOptions/Parameter[@ParameterKey='AllowFrac']")
            If Not node Is Nothing Then
                m_ConsiderAllowFractions = node.Attributes("ParameterValue").Value
            End If
            node = XMLDoc.SelectSingleNode("//BillOptions/Parameter[@ParameterKey='AllowDisc']")
            If Not node Is Nothing Then
                m_ConsiderAllowDiscount = node.Attributes("ParameterValue").Value
            End If
            node = XMLDoc.SelectSingleNode("//BillOptions/Parameter[@ParameterKey='DefBillSeries']")
            If Not node Is Nothing Then
                m_DefaultBillSeries = node.Attributes("ParameterValue").Value
            End If
            node = XMLDoc.SelectSingleNode("//BillOptions/Parameter[@ParameterKey='DefProdSel']")
            If Not node Is Nothing Then
                m_DefaultProductSelectionLookup = node.Attributes("ParameterValue").Value
            End If
            node = XMLDoc.SelectSingleNode("//BillOptions/Parameter[@ParameterKey='DefCustSel']")
            If Not node Is Nothing Then
                m_DefaultCustomerSelectionLookup = node.Attributes("ParameterValue").Value
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
