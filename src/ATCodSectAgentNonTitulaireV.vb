Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodSectAgentNonTitulaireV

    '''<remarks/>
    ADM

    '''<remarks/>
    FIN

    '''<remarks/>
    TECH

    '''<remarks/>
    URB

    '''<remarks/>
    ENV

    '''<remarks/>
    COM

    '''<remarks/>
    S

    '''<remarks/>
    MS

    '''<remarks/>
    MT

    '''<remarks/>
    SP

    '''<remarks/>
    CULT

    '''<remarks/>
    ANIM

    '''<remarks/>
    RS

    '''<remarks/>
    ENT

    '''<remarks/>
    CAB

    '''<remarks/>
    X
End Enum
