''' <summary>
''' The ds:Signature element that Signature.SignXmlFile appends to a signed document. Its content
''' is kept as raw nodes, so a signed document read back still carries its signature.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.w3.org/2000/09/xmldsig#")> _
Public Class PESSignatureType

    <System.Xml.Serialization.XmlAnyElementAttribute(), System.Xml.Serialization.XmlTextAttribute()> _
    Public Any() As System.Xml.XmlNode

    <System.Xml.Serialization.XmlAnyAttributeAttribute()> _
    Public AnyAttr() As System.Xml.XmlAttribute
End Class
