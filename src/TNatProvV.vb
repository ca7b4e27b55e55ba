Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum TNatProvV

    '''<remarks/>
    L

    '''<remarks/>
    P

    '''<remarks/>
    G

    '''<remarks/>
    E

    '''<remarks/>
    A

    '''<remarks/>
    I

    '''<remarks/>
    S

    '''<remarks/>
    C

    '''<remarks/>
    F
End Enum
