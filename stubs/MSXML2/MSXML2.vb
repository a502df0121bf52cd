' Stands in for the MSXML2 COM library (Microsoft XML DOM) that CMMOVTO reads SEFAZ replies and NF-e
' files with: DOMDocument, IXMLDOMNode and IXMLDOMNodeList over System.Xml, with the members the
' code calls (loadXML, selectSingleNode/selectNodes by XPath, nodeName, nodeValue, parentNode,
' text, xml, hasChildNodes, length, the list's items).
Imports System.Xml

Namespace Global.MSXML2

    ''' <summary>A node of a document; nodeValue is Null (DBNull) for elements, as in MSXML.</summary>
    Public Class IXMLDOMNode

        Friend ReadOnly glfNo As XmlNode

        Friend Sub New(parNo As XmlNode)
            glfNo = parNo
        End Sub

        Friend Shared Function De(parNo As XmlNode) As IXMLDOMNode
            Return If(parNo Is Nothing, Nothing, New IXMLDOMNode(parNo))
        End Function

        Public ReadOnly Property nodeName As String
            Get
                Return glfNo.Name
            End Get
        End Property

        Public ReadOnly Property nodeValue As Object
            Get
                Return If(glfNo.Value Is Nothing, CObj(DBNull.Value), glfNo.Value)
            End Get
        End Property

        Public ReadOnly Property parentNode As IXMLDOMNode
            Get
                Return De(glfNo.ParentNode)
            End Get
        End Property

        ''' <summary>The text of the node and its descendants.</summary>
        Public Property Text As String
            Get
                Return glfNo.InnerText
            End Get
            Set(value As String)
                glfNo.InnerText = value
            End Set
        End Property

        ''' <summary>The node written as XML.</summary>
        Public ReadOnly Property xml As String
            Get
                Return glfNo.OuterXml
            End Get
        End Property

        Public Function hasChildNodes() As Boolean
            Return glfNo.HasChildNodes
        End Function


        Public Function selectSingleNode(ByVal parCaminho As String) As IXMLDOMNode
            Return De(glfNo.SelectSingleNode(parCaminho))
        End Function

        Public Function selectNodes(ByVal parCaminho As String) As IXMLDOMNodeList
            Return New IXMLDOMNodeList(glfNo.SelectNodes(parCaminho))
        End Function

    End Class

    ''' <summary>A list of nodes (0-based items).</summary>
    Public Class IXMLDOMNodeList

        Private ReadOnly glfLista As XmlNodeList

        Friend Sub New(parLista As XmlNodeList)
            glfLista = parLista
        End Sub

        Public ReadOnly Property length As Integer
            Get
                Return If(glfLista Is Nothing, 0, glfLista.Count)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal parIndice As Integer) As IXMLDOMNode
            Get
                Return IXMLDOMNode.De(glfLista(parIndice))
            End Get
        End Property


    End Class

    ''' <summary>An XML document read from text (loadXML); external entities are never fetched.</summary>
    Public Class DOMDocument
        Inherits IXMLDOMNode

        Public Property resolveExternals As Boolean

        Public Sub New()
            MyBase.New(New XmlDocument() With {.XmlResolver = Nothing})
        End Sub

        Private ReadOnly Property Documento As XmlDocument
            Get
                Return DirectCast(glfNo, XmlDocument)
            End Get
        End Property

        ''' <summary>Reads the document from text; False (an empty document) when it is not well formed.</summary>
        Public Function loadXML(ByVal parXml As String) As Boolean
            Try
                Documento.LoadXml(If(parXml, ""))
                Return True
            Catch ex As XmlException
                Documento.RemoveAll()
                Return False
            End Try
        End Function



    End Class

End Namespace
