Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodTypeSortieV

    '''<remarks/>
    A

    '''<remarks/>
    C

    '''<remarks/>
    I

    '''<remarks/>
    D
End Enum
