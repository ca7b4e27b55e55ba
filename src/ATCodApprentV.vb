' Maps the fourteen two-digit codes "01" through "14" to enum members, so XmlSerializer can read
' and write them as values of a type in the docbudgetaire namespace.
Imports System.Xml.Serialization

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodApprentV

    ''' <summary>
    ''' The XmlEnum text, not the member name, is what appears in the XML: Item01 is written as
    ''' "01". Text outside the fourteen codes makes deserialization fail.
    ''' </summary>
    <System.Xml.Serialization.XmlEnumAttribute("01")> _
    Item01

    <System.Xml.Serialization.XmlEnumAttribute("02")> _
    Item02

    <System.Xml.Serialization.XmlEnumAttribute("03")> _
    Item03

    <System.Xml.Serialization.XmlEnumAttribute("04")> _
    Item04

    <System.Xml.Serialization.XmlEnumAttribute("05")> _
    Item05

    <System.Xml.Serialization.XmlEnumAttribute("06")> _
    Item06

    <System.Xml.Serialization.XmlEnumAttribute("07")> _
    Item07

    <System.Xml.Serialization.XmlEnumAttribute("08")> _
    Item08

    <System.Xml.Serialization.XmlEnumAttribute("09")> _
    Item09

    <System.Xml.Serialization.XmlEnumAttribute("10")> _
    Item10

    <System.Xml.Serialization.XmlEnumAttribute("11")> _
    Item11

    <System.Xml.Serialization.XmlEnumAttribute("12")> _
    Item12

    <System.Xml.Serialization.XmlEnumAttribute("13")> _
    Item13

    <System.Xml.Serialization.XmlEnumAttribute("14")> _
    Item14
End Enum
