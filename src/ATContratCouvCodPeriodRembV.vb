Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATContratCouvCodPeriodRembV

    '''<remarks/>
    A

    '''<remarks/>
    M

    '''<remarks/>
    I

    '''<remarks/>
    T

    '''<remarks/>
    S

    '''<remarks/>
    X

    '''<remarks/>
    B
End Enum
