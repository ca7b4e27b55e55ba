Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodSousTypContribV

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

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("11")> _
    Item11

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("12")> _
    Item12

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("13")> _
    Item13

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("14")> _
    Item14

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("15")> _
    Item15

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("16")> _
    Item16

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("17")> _
    Item17

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("18")> _
    Item18

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("19")> _
    Item19

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("20")> _
    Item20

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("21")> _
    Item21

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("22")> _
    Item22

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("23")> _
    Item23

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("24")> _
    Item24

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("99")> _
    Item99
End Enum
