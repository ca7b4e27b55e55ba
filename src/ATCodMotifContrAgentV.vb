Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodMotifContrAgentV

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3-a°")> _
    Item3a

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3-b")> _
    Item3b

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3-1")> _
    Item31

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3-2")> _
    Item32

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3-3-1°")> _
    Item331

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3-3-2°")> _
    Item332

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3-3-3°")> _
    Item333

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3-3-4°")> _
    Item334

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3-3-5°")> _
    Item335

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("3-4")> _
    Item34

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("38")> _
    Item38

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("47")> _
    Item47

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("110")> _
    Item110

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("110-1")> _
    Item1101

    '''<remarks/>
    A
End Enum
