' Holds contact details as public fields that serialize as XML attributes, each defaulting to an
' empty string.
Imports System.Xml.Serialization

Namespace Brinebex.Ixvofen.SelProgNet
Public Class Person
	<XmlAttribute()> Public Name As String = ""
	<XmlAttribute()> Public TelephoneNumber As String = ""
	<XmlAttribute()> Public FaxNumber As String = ""
	<XmlAttribute()> Public EmailAddress As String = ""
End Class
End Namespace
