Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATIndSousJacentV

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    Item1

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("2")> _
    Item2

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3")> _
    Item3

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("4")> _
    Item4

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("5")> _
    Item5

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("6")> _
    Item6
End Enum
