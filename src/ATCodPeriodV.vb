Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodPeriodV

    '''<remarks/>
    M

    '''<remarks/>
    I

    '''<remarks/>
    S

    '''<remarks/>
    A

    '''<remarks/>
    X

    '''<remarks/>
    B
End Enum
