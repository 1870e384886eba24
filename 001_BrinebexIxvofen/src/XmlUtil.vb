' Reads and writes XmlNode text by attribute or child-element name, and builds XPath pieces. It
' can build a namespace manager from the root's declarations, a predicate path matching a node by
' its attributes, and string literals that stay valid whatever quotes they contain. The getters
' catch every exception and return the default. A Nothing node, a missing node and an invalid
' XPath therefore all read as the default value. The setters create the attribute or child element
' when it is missing and then assign the text.
Option Compare Text

Imports System.Text

Public Class XmlUtil

  Public Shared Function GetElementText(ByVal node As System.Xml.XmlNode, ByVal elementName As String, Optional ByVal defaultValue As String = "") As String
    Try
      ' No namespace manager is passed, so a prefixed path throws and yields the default. An
      ' unprefixed name matches only elements in no namespace.
      Return node.SelectSingleNode(elementName).InnerText
    Catch ex As Exception
      Return defaultValue
    End Try
  End Function

  Public Shared Function GetAttributeText(ByVal node As System.Xml.XmlNode, ByVal attributeName As String, Optional ByVal defaultValue As String = "") As String
    Try
      Return If(node.Attributes(attributeName) IsNot Nothing, node.Attributes(attributeName).InnerText, defaultValue)
    Catch ex As Exception
      Return defaultValue
    End Try
  End Function

  Public Shared Function GetAttrOrElemText(ByVal node As System.Xml.XmlNode, ByVal attributeName As String, ByVal elementName As String, Optional ByVal defaultValue As String = "") As String
    Try
      ' A missing attribute gives Nothing and throws NullReferenceException here, which sends
      ' control to the element lookup.
      Return node.Attributes(attributeName).InnerText
    Catch ex As Exception
      Try
        Return node.SelectSingleNode(elementName).InnerText
      Catch ex1 As Exception
        Return defaultValue
      End Try
    End Try
  End Function

  Public Shared Function CreateNsMgr(ByVal doc As System.Xml.XmlDocument, ByVal prefix As String) As System.Xml.XmlNamespaceManager
    Dim ns As New System.Xml.XmlNamespaceManager(doc.NameTable)
    ' XPath 1.0 has no default namespace, so the root's xmlns is registered under the given
    ' prefix. Queries must then use that prefix, for example "d:item". Declarations on descendant
    ' elements are not read.
    For Each attr As System.Xml.XmlAttribute In doc.SelectSingleNode("/*").Attributes
      If attr.LocalName = "xmlns" Then
        ns.AddNamespace(prefix, attr.Value)
      ElseIf attr.Prefix = "xmlns" Then
        ns.AddNamespace(attr.LocalName, attr.Value)
      End If
    Next
    Return ns
  End Function

  Public Shared Function NodeToXPath(ByVal node As System.Xml.XmlNode, Optional ByVal defaultNamespacePrefix As String = "") As String
    If node Is Nothing Then Return ""
    Dim result As New StringBuilder
    ' Name equals LocalName only for unprefixed nodes, so only those receive the default prefix.
    ' Example: <item id="3" xmlns="urn:x"> with prefix "d" gives d:item[@id='3'].
    If node.Name = node.LocalName AndAlso defaultNamespacePrefix <> "" Then
      result.Append(defaultNamespacePrefix)
      If Not defaultNamespacePrefix.EndsWith(":") Then
        result.Append(":")
      End If
    End If
    result.Append(node.Name)
    If node.Attributes.Count > 0 Then
      Dim written As Integer = 0
      result.Append("[")
      For index As Integer = 0 To node.Attributes.Count - 1
        Dim attr As System.Xml.XmlAttribute = node.Attributes(index)
        If attr.Name = "xmlns" OrElse attr.Prefix = "xmlns" Then Continue For
        If written > 0 Then result.Append(" and ")
        written += 1
        result.Append("@")
        result.Append(attr.Name)
        result.Append("=")
        result.Append(XPathLiteral(attr.Value))
      Next
      ' When every attribute was a namespace declaration, dropping one character removes the "["
      ' already appended.
      If written = 0 Then result.Length -= 1 Else result.Append("]")
    End If
    Return result.ToString
  End Function

  Public Shared Function XPathLiteral(ByVal value As String) As String
    ' Single quotes are preferred, then double quotes. A value containing both is split at each
    ' single quote and rebuilt with concat. Example: a'b"c gives concat('a',"'",'b"c').
    If Not value.Contains("'") Then Return "'" & value & "'"
    If Not value.Contains("""") Then Return """" & value & """"
    Return "concat('" & value.Replace("'", "',""'"",'") & "')"
  End Function

  Public Shared Sub SetAttributeText(ByVal node As System.Xml.XmlNode, ByVal attributeName As String, ByVal value As String)
    Dim writeNode As System.Xml.XmlAttribute = node.Attributes(attributeName)
    If writeNode Is Nothing Then
      ' The new attribute is created without a namespace and appended last.
      writeNode = node.OwnerDocument.CreateAttribute(attributeName)
      If writeNode IsNot Nothing Then node.Attributes.Append(writeNode)
    End If
    If writeNode IsNot Nothing Then writeNode.Value = value
  End Sub

  Public Shared Sub SetElementText(ByVal parentNode As System.Xml.XmlNode, ByVal elementName As String, ByVal value As String)
    ' elementName is used as an XPath for the lookup and as a plain name for creation. A path
    ' finds existing nodes, but creating from a path fails because CreateElement rejects names
    ' containing "/".
    Dim writeNode As System.Xml.XmlNode = parentNode.SelectSingleNode(elementName)
    If writeNode Is Nothing Then
      writeNode = parentNode.OwnerDocument.CreateElement(elementName)
      If writeNode IsNot Nothing Then parentNode.AppendChild(writeNode)
    End If
    If writeNode IsNot Nothing Then writeNode.InnerText = value
  End Sub

End Class
