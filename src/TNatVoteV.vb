Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum TNatVoteV

    '''<remarks/>
    FcIc

    '''<remarks/>
    FaIc

    '''<remarks/>
    FcIa

    '''<remarks/>
    FaIa
End Enum
