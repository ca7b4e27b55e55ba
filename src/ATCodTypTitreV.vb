Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodTypTitreV

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("261")> _
    Item261

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("266")> _
    Item266

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("271")> _
    Item271

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("272")> _
    Item272

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("276")> _
    Item276
End Enum
