Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodSectAgentTitulaireV

    '''<remarks/>
    ADM

    '''<remarks/>
    TECH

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
    POL

    '''<remarks/>
    X

    '''<remarks/>
    DIR1

    '''<remarks/>
    DIR2

    '''<remarks/>
    DIR3

    '''<remarks/>
    DIR4

    '''<remarks/>
    DIR5

    '''<remarks/>
    URB
End Enum
