Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(IncludeInSchema:=False, Namespace:="http://www.w3.org/2000/09/xmldsig#")> _
Public Enum ItemsChoiceType

    '''<remarks/>
    X509IssuerSerial

    '''<remarks/>
    X509Certificate

    '''<remarks/>
    X509SubjectName

    '''<remarks/>
    X509SKI

    '''<remarks/>
    X509CRL

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("##any:")> _
    Item
End Enum
