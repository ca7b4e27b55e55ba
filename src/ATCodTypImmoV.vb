Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodTypImmoV

    '''<remarks/>
    I

    '''<remarks/>
    C

    '''<remarks/>
    A
End Enum
