Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodProfilAmortV

    '''<remarks/>
    C

    '''<remarks/>
    P

    '''<remarks/>
    F

    '''<remarks/>
    S

    '''<remarks/>
    M

    '''<remarks/>
    X
End Enum
