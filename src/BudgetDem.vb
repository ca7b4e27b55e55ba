' Defines the object model that XmlSerializer maps to and from a budget document, with every type
' placed in one shared XML namespace by XmlTypeAttribute. TBudget is the aggregate. It holds a
' TEnTeteBudget header, a TBlocBudget block, a list of general information entries, repeated
' TLigneBudget lines and annexes, and each of these nests further classes. Most leaf values are
' wrapper classes with a single V field marked as an attribute, so each value is written as an
' element that carries it, such as <Nature V="..."/>. Plain public fields become child elements in
' declaration order, and reference fields left Nothing are omitted from the output.
Imports System.Xml.Serialization

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TLigneBudget

    Public Nature As Base_ChaineNum30

    Public LibCpte As Base_Texte100

    Public Fonction As Base_ChaineNum10

    Public Operation As Base_Texte10

    Public ContNat As Base_ChaineNum12

    Public ArtSpe As Base_Booleen

    Public ContFon As Base_ChaineNum10

    Public ContOp As Base_Texte10

    Public CodRD As TCodRD

    Public MtBudgPrec As Base_Montant

    Public MtRARPrec As Base_Montant

    Public MtPropNouv As Base_Montant

    Public MtPrev As Base_Montant

    Public CredOuv As Base_Montant

    Public MtReal As Base_Montant

    Public MtRAR3112 As Base_Montant

    Public OpBudg As TOpBudg

    Public TypOpBudg As TTypOpBudg

    Public OpeCpteTiers As Base_ChaineNum10

    ''' <summary>
    ''' Flattened array: two entries yield two sibling MtSup elements directly under the line, with
    ''' no wrapper element, and Nothing writes none.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("MtSup")> _
    Public MtSup() As TMontant_Sup

    ''' <summary>
    ''' Same flattening as MtSup, giving one CaracSup sibling per array entry.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("CaracSup")> _
    Public CaracSup() As TCarac_Sup

    ''' <summary>
    ''' The initializer and DefaultValueAttribute both give "true". The serializer therefore omits
    ''' the attribute while the value is "true", and reading a line without it leaves "true" in
    ''' place. Only another value, such as "false", appears in the XML.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(), _
     System.ComponentModel.DefaultValueAttribute("true")> _
    Public calculated As String = "true"

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public generator As String

    ''' <summary>
    ''' Typed as xs:ID, so the text must be a valid XML name; for example, it cannot start with a
    ''' digit. XML's ID rule also expects it to be unique within the document.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="ID")> _
    Public id As String
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class Base_Texte10

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public V As String
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TInformationGenerale

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Code As String

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public V As String
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class Base_Num14

    ''' <summary>
    ''' DataType integer maps V to xs:integer while it stays a String, so a value is held as its
    ''' digits rather than being bounded by a .NET numeric type.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="integer")> _
    Public V As String
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class ATCodTypBud

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public V As ATCodTypBudV
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TNatFonc

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public V As TNatFoncV
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TReprRes

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public V As TReprResV
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TBudgPrec

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public V As TBudgPrecV
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TTypProv

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public V As TTypProvV
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TNatVote

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public V As TNatVoteV
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class Base_Alphanum50

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public V As String
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TPJReferenceSupport

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public V As TPJReferenceSupportV
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TPJReference

    Public Support As TPJReferenceSupport

    Public IdUnique As Base_Alphanum50

    Public NomPJ As Base_Texte100

    Public TypeAnnexe As Base_Texte100
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TNatDec

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public V As TNatDecV
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TBlocBudget

    Public Affect As Base_Texte10

    Public NatDec As TNatDec

    Public NumDec As Base_Alphanum10

    Public Exer As Base_Annee

    Public ProjetBudget As Base_Booleen

    ''' <summary>
    ''' Repeated PJRef siblings without a wrapper, one per array entry and placed between
    ''' ProjetBudget and DteDec.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("PJRef")> _
    Public PJRef() As TPJReference

    Public DteDec As Base_Date

    Public DteDecEx As Base_Date

    Public NatVote As TNatVote

    Public OpeEquip As Base_Booleen

    Public VoteFormelChap As Base_Booleen

    Public TypProv As TTypProv

    Public RefProv As Base_Texte50

    Public BudgPrec As TBudgPrec

    Public ReprRes As TReprRes

    Public NatFonc As TNatFonc

    Public PresentationSimplifiee As Base_Booleen

    Public DepFoncN2 As Base_Montant

    Public RecFoncN2 As Base_Montant

    Public DepInvN2 As Base_Montant

    Public RecInvN2 As Base_Montant

    Public CodTypBud As ATCodTypBud

    Public IdEtabPal As Base_Num14

    Public LibelleEtabPal As Base_Texte100
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TNomenclature

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public V As String
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class Base_CogInsee

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public V As String
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class Base_Alphanum3

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public V As String
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TSpecifBudget

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public V As TSpecifBudgetV
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TEnTeteBudget

    Public LibelleEtab As Base_Texte100

    Public IdEtab As Base_Siret

    Public SpecifBudget As TSpecifBudget

    Public CodColl As Base_Alphanum3

    Public CodInseeColl As Base_CogInsee

    Public CodBud As Base_Alphanum2

    Public Nomenclature As TNomenclature
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TBudget

    Public EnTeteBudget As TEnTeteBudget

    Public BlocBudget As TBlocBudget

    ''' <summary>
    ''' Unlike LigneBudget, this array is wrapped: it writes one InformationsGenerales element
    ''' holding an Information child per entry. IsNullable False keeps a Nothing entry from being
    ''' written as an xsi:nil element.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("Information", IsNullable:=False)> _
    Public InformationsGenerales() As TInformationGenerale

    ''' <summary>
    ''' Flattened into sibling LigneBudget elements that sit between InformationsGenerales and
    ''' Annexes, as the field order dictates.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("LigneBudget")> _
    Public LigneBudget() As TLigneBudget

    Public Annexes As TAnnexes
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class Base_Texte3

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public V As String
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class Base_Num20

    ''' <summary>
    ''' Same integer-as-String mapping as Base_Num14.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="integer")> _
    Public V As String
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class Base_Texte7

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public V As String
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TEnTeteDocBudgetaire

    Public DteStr As Base_Date

    Public LibellePoste As Base_Texte100

    Public IdPost As Base_Texte7

    Public LibelleColl As Base_Texte100

    Public IdColl As Base_SiretSiren

    Public FinJur As Base_Num20

    Public NatCEPL As Base_Texte100

    Public Departement As Base_Texte3
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TScellement

    ''' <summary>
    ''' The brackets escape the Visual Basic keyword Date. The attribute is still named date and is
    ''' written as xs:dateTime from the Date value.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public [date] As Date

    ''' <summary>
    ''' md5 and sha1 are plain attribute strings, and nothing in these classes computes or checks
    ''' them.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public md5 As String

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public sha1 As String
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TVersionOutil

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public outil As String

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public version As String
End Class

<System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")> _
Public Class TBlocEditeur

    Public CodeEditeur As Base_Texte100

    ''' <summary>
    ''' Combining XmlAnyElement with XmlText makes this array collect both unknown child elements
    ''' and text nodes, so that content survives a read and write cycle.
    ''' </summary>
    <System.Xml.Serialization.XmlAnyElementAttribute(), System.Xml.Serialization.XmlTextAttribute()> _
    Public Any() As System.Xml.XmlNode

    ''' <summary>
    ''' Collects any attribute on the element that the class does not declare, so such attributes
    ''' are written back out on serialization.
    ''' </summary>
    <System.Xml.Serialization.XmlAnyAttributeAttribute()> _
    Public AnyAttr() As System.Xml.XmlAttribute
End Class
