' Maps eight codes of four or five digits to enum members for XmlSerializer, and the quoted
' XmlEnum text is the value stored in the XML.
Imports System.Xml.Serialization

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodArticleTresorerieV

    <System.Xml.Serialization.XmlEnumAttribute("5191")> _
    Item5191

    <System.Xml.Serialization.XmlEnumAttribute("5192")> _
    Item5192

    ''' <summary>
    ''' Five-digit codes such as 51921 sit among four-digit ones, and enum order sets only member
    ''' numbers, never the XML text.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("51921")> _
    Item51921

    <System.Xml.Serialization.XmlEnumAttribute("51928")> _
    Item51928

    <System.Xml.Serialization.XmlEnumAttribute("51931")> _
    Item51931

    <System.Xml.Serialization.XmlEnumAttribute("51932")> _
    Item51932

    <System.Xml.Serialization.XmlEnumAttribute("5194")> _
    Item5194

    <System.Xml.Serialization.XmlEnumAttribute("5198")> _
    Item5198
End Enum
