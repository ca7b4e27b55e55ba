Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodTypVentilV

    '''<remarks/>
    R

    '''<remarks/>
    A

    '''<remarks/>
    E

    '''<remarks/>
    V

    '''<remarks/>
    G
End Enum
