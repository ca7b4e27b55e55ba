Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(IncludeInSchema:=False, Namespace:="http://www.w3.org/2000/09/xmldsig#")> _
Public Enum ItemsChoiceType1

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("##any:")> _
    Item

    '''<remarks/>
    SPKIData

    '''<remarks/>
    PGPData

    '''<remarks/>
    X509Data

    '''<remarks/>
    MgmtData

    '''<remarks/>
    KeyName

    '''<remarks/>
    KeyValue

    '''<remarks/>
    RetrievalMethod
End Enum
