' Maps five four-digit codes (8017, 8018, 8026, 8027 and 8028) to enum members, and XmlSerializer
' writes and reads the quoted XmlEnum text.
Imports System.Xml.Serialization

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Enum ATCodArticleAutresEngV

    <System.Xml.Serialization.XmlEnumAttribute("8017")> _
    Item8017

    <System.Xml.Serialization.XmlEnumAttribute("8018")> _
    Item8018

    <System.Xml.Serialization.XmlEnumAttribute("8026")> _
    Item8026

    <System.Xml.Serialization.XmlEnumAttribute("8027")> _
    Item8027

    <System.Xml.Serialization.XmlEnumAttribute("8028")> _
    Item8028
End Enum
