Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodModalSortiV

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("01")> _
    Item01

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("02")> _
    Item02

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("03")> _
    Item03

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("04")> _
    Item04

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("05")> _
    Item05

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("06")> _
    Item06

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("99")> _
    Item99
End Enum
