' With no XmlEnum attributes here, the letters A, B and C themselves are the XML values.
Imports System.Xml.Serialization

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodCatAgentV

    A

    B

    C
End Enum
