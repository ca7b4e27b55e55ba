Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodTypEmpruntV

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("01")> _
    Item01

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("02")> _
    Item02

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("05")> _
    Item05

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("06")> _
    Item06

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("07")> _
    Item07

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("08")> _
    Item08

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("09")> _
    Item09

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("10")> _
    Item10
End Enum
