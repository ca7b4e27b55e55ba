Option Strict Off
Option Explicit On

'''<remarks/>
<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum TOpBudgV

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("0")> _
    Item0

    '''<remarks/>
    <System.Xml.Serialization.XmlEnumAttribute("1")> _
    Item1
End Enum
