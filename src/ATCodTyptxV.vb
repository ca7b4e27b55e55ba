Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodTyptxV

    '''<remarks/>
    F

    '''<remarks/>
    V

    '''<remarks/>
    R

    '''<remarks/>
    C

    '''<remarks/>
    I

    '''<remarks/>
    H

    '''<remarks/>
    O

    '''<remarks/>
    P

    '''<remarks/>
    A

    '''<remarks/>
    X
End Enum
