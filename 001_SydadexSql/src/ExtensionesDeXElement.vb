Imports System.Runtime.CompilerServices

Public Module ExtensionesDeXElement
    ''' <summary>
    ''' Obtiene el primer elemento descendente del nombre indicado en el documento xml leído
    ''' </summary>
    <Extension()> Public Function GetDescendant(xdoc As Xml.Linq.XContainer, name As String) As XElement
        ' The namespace is ignored and only the local name is compared. Returns Nothing when
        ' nothing matches and throws when more than one descendant matches.
        Return xdoc.Descendants.Where(Function(n) n.Name.LocalName.EsIgualA(name)).SingleOrDefault
    End Function

    ''' <summary>
    ''' Obtiene el primer descendiente que tenga exactamente el atributo iunformado o bien en caso que no exista un sólo atributo con ese
    ''' nombre de la forma especificada, el primero que tenga un namespace anterior
    ''' </summary>
    ''' <param name="name">atributo que se desea buscar, sin el POrefijo de namespace</param>
    ''' <returns>El valor encontrado</returns>
    <Extension()>
    Public Function GetAttribute(xelement As XElement, name As String) As String
        ' An exact match on the name without a namespace wins. Failing that, the first attribute
        ' whose local name is equivalent (including namespaced ones) is used. Returns Nothing if
        ' neither exists.
        Dim att = xelement.Attributes(XName.Get(name)).SingleOrDefault
        Return If(att, xelement.Attributes.Where(Function(a) a.LocalName.EsEquivalente(name)).FirstOrDefault)?.Value
    End Function

    <Extension()>
    Public Function LocalName(att As XAttribute) As String
        Return att.Name.LocalName
    End Function

    <Extension()> Public Function ToSydadexXml(node As Xml.Linq.XNode) As ICmlElement
    Dim sydadexXml As New CmlElement
    If TypeOf node Is XElement Then
      Dim element = CType(node, XElement)
      sydadexXml.Name = element.Name.LocalName
      For Each att In element.Attributes
        sydadexXml.Attributes.Add(att.Name.LocalName, SydadexSerialize(att.Value).ToExpression(Nothing))
      Next
      Dim nodes = element.Nodes
      Dim firstNode = nodes.FirstOrDefault
      ' Only a leading non-empty text node becomes the "Text" attribute. Text nodes after child
      ' elements become "text node" items.
      If TypeOf firstNode Is XText Then
        Dim nodeText = CType(nodes.First, XText)
        If Not nodeText.Value.IsEmpty Then
          sydadexXml.Attributes.Add("Text", SydadexSerialize(nodeText.Value).ToExpression(Nothing))
        End If
        nodes = nodes.Skip(1)
      End If
      ' Nodes that are neither elements nor text (comments, processing instructions) map to
      ' Nothing and are dropped.
      sydadexXml.Items = nodes.Select(Function(e) ToSydadexXml(e)).SkipNulls.ToList
      Return sydadexXml
    ElseIf TypeOf node Is XText Then
      sydadexXml.Name = "text node"
      sydadexXml.Attributes.Add("Text", SydadexSerialize(node.Cast(Of XText).Value).ToExpression(Nothing))
      Return sydadexXml
    End If
    Return Nothing
  End Function

  <Extension()> Public Function ToSydadexXml(doc As Xml.Linq.XDocument) As ICmlElement
    ' The cast to XNode selects the node overload rather than calling this document overload
    ' again.
    Return CType(doc.Root, XNode).ToSydadexXml
  End Function

End Module
