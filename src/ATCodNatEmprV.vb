Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodNatEmprV

    '''<remarks/>
    F

    '''<remarks/>
    I

    '''<remarks/>
    P

    '''<remarks/>
    O
End Enum
