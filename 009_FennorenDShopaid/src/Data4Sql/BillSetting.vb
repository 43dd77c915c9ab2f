' Loads bill settings by fetching the option group whose description is 'Bill', parsing the first
' entry of its OptionParameterXMLIsland as XML and handing the resulting document to the inherited
' Load.
Imports System.Xml

Namespace Global.Fennoren.DShopaid.Data4Sql
<System.Serializable()> _
Partial Public Class BillSetting
    Inherits GenericBillSetting

    Private XMLString As String
    Private XMLDoc As XmlDocument

#Region "Constructor"
    Public Sub New(ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing, Optional ByVal StoreCode As String = "")

        Try
            Dim OGBill As New OptionGroup("OptionGroupDescription='Bill'", Con, Trans)
            XMLString = OGBill.OptionParameterXMLIsland(0)
            XMLDoc = New XmlDocument
            XMLDoc.LoadXml(XMLString)
            Me.Load(XMLDoc)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
End Namespace
