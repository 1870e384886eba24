Imports System.Xml.Serialization

Namespace Brinebex.Ixvofen.SelProgNet
  ''' <summary>
  ''' Serializable company record that writes name and account number as XML attributes, and contact
  ''' and address as elements.
  ''' </summary>
  Public Class Company
    <XmlAttribute()> Public Name As String = ""
    <XmlAttribute()> Public AccountNumber As String = ""
    Public Contact As New Person
    Public Address As String
  End Class
End Namespace
