Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(IncludeInSchema:=False, Namespace:="http://www.w3.org/2000/09/xmldsig#")> _
Public Enum ItemChoiceType

    '''<remarks/>
    PGPKeyID

    '''<remarks/>
    PGPKeyPacket

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("##any:")> _
    Item
End Enum
