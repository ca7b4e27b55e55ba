Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodNatJurBenefV

    '''<remarks/>
    P1

    '''<remarks/>
    P2

    '''<remarks/>
    P3

    '''<remarks/>
    P4

    '''<remarks/>
    U1

    '''<remarks/>
    U2

    '''<remarks/>
    U3

    '''<remarks/>
    U4

    '''<remarks/>
    U5

    '''<remarks/>
    U6
End Enum
