Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodSTypProvV

    '''<remarks/>
    R

    '''<remarks/>
    D

    '''<remarks/>
    G
End Enum
