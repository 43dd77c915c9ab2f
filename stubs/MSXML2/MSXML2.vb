' Stand-in for the COM library MSXML2 (Microsoft XML DOM: DOMDocument, IXMLDOMNode,
' IXMLDOMElement, IXMLDOMNodeList), holding only the members that 024 and 025 call, done over
' System.Xml.
Imports System.Xml

Namespace MSXML2

    Public Interface IXMLDOMNode
        ReadOnly Property childNodes() As IXMLDOMNodeList
        Function appendChild(ByVal newChild As IXMLDOMNode) As IXMLDOMNode
        Function insertBefore(ByVal newChild As IXMLDOMNode, ByVal refChild As Object) As IXMLDOMNode
    End Interface

    Public Interface IXMLDOMElement
        Inherits IXMLDOMNode
        Function getAttribute(ByVal name As String) As Object
        Sub setAttribute(ByVal name As String, ByVal value As Object)
    End Interface

    Public Interface IXMLDOMNodeList
        Inherits IEnumerable
        Function item(ByVal index As Integer) As IXMLDOMNode
        ReadOnly Property length() As Integer
    End Interface

    Public Class DOMDocument
        Private ReadOnly m_Doc As New XmlDocument

        ' Like MSXML, a document that does not parse gives False and is left empty.
        Public Function loadXML(ByVal bstrXML As String) As Boolean
            Try
                m_Doc.LoadXml(bstrXML)
                Return True
            Catch ex As XmlException
                m_Doc.RemoveAll()
                Return False
            End Try
        End Function

        Public Function createElement(ByVal tagName As String) As IXMLDOMElement
            Return CType(DomNode.Wrap(m_Doc.CreateElement(tagName)), IXMLDOMElement)
        End Function

        Public ReadOnly Property documentElement() As IXMLDOMElement
            Get
                Return CType(DomNode.Wrap(m_Doc.DocumentElement), IXMLDOMElement)
            End Get
        End Property

        Public Function selectNodes(ByVal queryString As String) As IXMLDOMNodeList
            ' System.Xml reads the query as XPath 1.0, while MSXML2.DOMDocument reads it as
            ' XSLPattern unless its SelectionLanguage property is set to XPath, so a query that is
            ' valid in only one of the two behaves differently here.
            Return New DomNodeList(m_Doc.SelectNodes(queryString))
        End Function

        Public ReadOnly Property xml() As String
            Get
                Return m_Doc.OuterXml
            End Get
        End Property
    End Class

    Friend Class DomNode
        Implements IXMLDOMNode

        Friend ReadOnly Node As XmlNode

        Protected Sub New(ByVal Node As XmlNode)
            Me.Node = Node
        End Sub

        Friend Shared Function Wrap(ByVal Node As XmlNode) As IXMLDOMNode
            If Node Is Nothing Then Return Nothing
            If TypeOf Node Is XmlElement Then Return New DomElement(CType(Node, XmlElement))
            Return New DomNode(Node)
        End Function

        Public ReadOnly Property childNodes() As IXMLDOMNodeList Implements IXMLDOMNode.childNodes
            Get
                Return New DomNodeList(Node.ChildNodes)
            End Get
        End Property

        Public Function appendChild(ByVal newChild As IXMLDOMNode) As IXMLDOMNode Implements IXMLDOMNode.appendChild
            Return Wrap(Node.AppendChild(CType(newChild, DomNode).Node))
        End Function

        ' A refChild of Nothing appends at the end, as in MSXML.
        Public Function insertBefore(ByVal newChild As IXMLDOMNode, ByVal refChild As Object) As IXMLDOMNode Implements IXMLDOMNode.insertBefore
            Dim RefNode As XmlNode = Nothing
            If refChild IsNot Nothing Then RefNode = CType(refChild, DomNode).Node
            Return Wrap(Node.InsertBefore(CType(newChild, DomNode).Node, RefNode))
        End Function
    End Class

    Friend Class DomElement
        Inherits DomNode
        Implements IXMLDOMElement

        Friend Sub New(ByVal Element As XmlElement)
            MyBase.New(Element)
        End Sub

        ' A missing attribute reads as Null (DBNull), as MSXML returns it.
        Public Function getAttribute(ByVal name As String) As Object Implements IXMLDOMElement.getAttribute
            Dim Attr As XmlAttribute = CType(Node, XmlElement).GetAttributeNode(name)
            If Attr Is Nothing Then Return DBNull.Value
            Return Attr.Value
        End Function

        ' Values are stored as text the way a COM variant converts: True/False as "-1"/"0",
        ' numbers in invariant form, Nothing and Null as "".
        Public Sub setAttribute(ByVal name As String, ByVal value As Object) Implements IXMLDOMElement.setAttribute
            Dim Text As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then
                Text = ""
            ElseIf TypeOf value Is Boolean Then
                Text = IIf(CBool(value), "-1", "0").ToString()
            Else
                Text = Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
            End If
            CType(Node, XmlElement).SetAttribute(name, Text)
        End Sub
    End Class

    Friend Class DomNodeList
        Implements IXMLDOMNodeList

        Private ReadOnly m_List As XmlNodeList

        Friend Sub New(ByVal List As XmlNodeList)
            m_List = List
        End Sub

        ' An index past the end gives Nothing, as in MSXML.
        Public Function item(ByVal index As Integer) As IXMLDOMNode Implements IXMLDOMNodeList.item
            If index < 0 OrElse index >= m_List.Count Then Return Nothing
            Return DomNode.Wrap(m_List(index))
        End Function

        Public ReadOnly Property length() As Integer Implements IXMLDOMNodeList.length
            Get
                Return m_List.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim Items As New ArrayList
            For Each N As XmlNode In m_List
                Items.Add(DomNode.Wrap(N))
            Next
            Return Items.GetEnumerator()
        End Function
    End Class

End Namespace
