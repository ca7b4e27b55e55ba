' Defines the object model that XmlSerializer maps to and from a DocumentBudgetaire XML document,
' with no logic or shared state of its own. TDocumentBudgetaire is the root. Its fields hold
' T-prefixed record classes, and those hold small Base_ and AT wrapper classes. Each wrapper's
' only field, V, is written as an attribute, so every value travels as an otherwise empty element
' that carries one V attribute. A caller builds the object graph and passes it to an XmlSerializer
' created for TDocumentBudgetaire, which walks the public fields in declaration order;
' deserializing an XML document fills the same graph in reverse.
Imports System.Xml.Serialization


''' <summary>
''' The root attribute fixes the element name and namespace used when this type is the top of a
''' document. The type attribute gives its child elements the same namespace, so fields without
''' their own namespace inherit it.
''' </summary>
<XmlRootAttribute("DocumentBudgetaire", Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire", IsNullable:=false),  _
 XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class TDocumentBudgetaire
    
    ''' <summary>
    ''' XmlSerializer writes these fields as child elements in the order they are declared, so
    ''' moving a field moves its element in the output. A field left Nothing is omitted instead of
    ''' being written as an empty element.
    ''' </summary>
    Public VersionSchema As Base_Version
    
    Public BlocEditeur As TBlocEditeur
    
    ''' <summary>
    ''' XmlElement on an array, with no XmlArray attribute, makes each entry a sibling VersionOutil
    ''' element directly under the root, with no wrapping list element. An array of three entries
    ''' gives three consecutive elements; Nothing or an empty array gives none.
    ''' </summary>
    <XmlElementAttribute("VersionOutil")>  _
    Public VersionOutil() As TVersionOutil
    
    Public Scellement As TScellement
    
    Public EnTeteDocBudgetaire As TEnTeteDocBudgetaire
    
    Public Budget As TBudget
    
    ''' <summary>
    ''' Only this field is placed in the XML Signature namespace. Its element is qualified with that
    ''' namespace while the fields around it stay in the document namespace, and its content follows
    ''' PESSignatureType.
    ''' </summary>
    <XmlElementAttribute(Namespace:="http://www.w3.org/2000/09/xmldsig#")>  _
    Public Signature As PESSignatureType
End Class

''' <summary>
''' This shows the wrapper pattern that every Base_ and AT class here repeats. The element name
''' comes from the field that holds the wrapper, and the value sits in the V attribute. Because the
''' same wrapper type serves many fields, changing it changes all of them.
''' </summary>
<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class Base_Version
    
    <XmlAttributeAttribute()>  _
    Public V As String
End Class

''' <summary>
''' Unlike the other types in this file, this one belongs to the XML Signature namespace. It can
''' also be the root of a document of its own, named DSAKeyValue.
''' </summary>
<XmlTypeAttribute(Namespace:="http://www.w3.org/2000/09/xmldsig#"),  _
 XmlRootAttribute("DSAKeyValue", Namespace:="http://www.w3.org/2000/09/xmldsig#", IsNullable:=false)>  _
Public Class DSAKeyValueType
    
    ''' <summary>
    ''' Each byte array is written as a child element whose text is the Base64 encoding of the
    ''' bytes, and it is read back by decoding that text. An array left Nothing produces no element.
    ''' </summary>
    <XmlElementAttribute(DataType:="base64Binary")>  _
    Public P() As Byte
    
    <XmlElementAttribute(DataType:="base64Binary")>  _
    Public Q() As Byte
    
    <XmlElementAttribute(DataType:="base64Binary")>  _
    Public G() As Byte
    
    <XmlElementAttribute(DataType:="base64Binary")>  _
    Public Y() As Byte
    
    <XmlElementAttribute(DataType:="base64Binary")>  _
    Public J() As Byte
    
    <XmlElementAttribute(DataType:="base64Binary")>  _
    Public Seed() As Byte
    
    <XmlElementAttribute(DataType:="base64Binary")>  _
    Public PgenCounter() As Byte
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class Base_Texte12
    
    <XmlAttributeAttribute()>  _
    Public V As String
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class TLigneSommaire
    
    Public CodeAnnexe As Base_Texte12
    
    Public Present As Base_Booleen
    
    Public Champ_Editeur As Base_Texte100
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class Base_Booleen
    
    ''' <summary>
    ''' Booleans serialize as the lowercase words true or false. V is a value type with no Specified
    ''' companion, so the attribute is always written, and a freshly created instance emits false.
    ''' </summary>
    <XmlAttributeAttribute()>  _
    Public V As Boolean
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class Base_Texte100
    
    <XmlAttributeAttribute()>  _
    Public V As String
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class ATCodTypFlux
    
    <XmlAttributeAttribute()>  _
    Public V As ATCodTypFluxV
End Class

''' <summary>
''' Each coded field uses an AT wrapper whose V is an enum, so only that enum's member names can be
''' written or read. Input that carries any other text in V makes deserialization throw.
''' </summary>
<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class TFluxCroise
    
    Public CodTypFlux As ATCodTypFlux
    
    Public CodInvFonc As ATCodInvFonc
    
    Public CodRD As ATCodRD
    
    Public MtCredOuv As Base_Montant
    
    Public MtReal As Base_Montant
    
    Public MtRAR As Base_Montant
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class ATCodInvFonc
    
    <XmlAttributeAttribute()>  _
    Public V As ATCodInvFoncV
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class ATCodRD
    
    <XmlAttributeAttribute()>  _
    Public V As ATCodRDV
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class Base_Montant
    
    ''' <summary>
    ''' Decimal amounts are formatted with invariant culture, so a dot separates the fraction
    ''' whatever the machine locale; 1234.5 is written as 1234.5. A new instance writes 0, because
    ''' the attribute is always emitted.
    ''' </summary>
    <XmlAttributeAttribute()>  _
    Public V As Decimal
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class TMembreASA
    
    Public Commune As Base_Texte100
    
    Public Proprietaire As Base_Texte100
    
    Public Superficie As Base_Montant
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class ATCodApprent
    
    <XmlAttributeAttribute()>  _
    Public V As ATCodApprentV
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class ATCodRessExt
    
    <XmlAttributeAttribute()>  _
    Public V As ATCodRessExtV
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class TFormationProJeunes
    
    Public CodRDTot As ATCodRD
    
    Public CodRessExt As ATCodRessExt
    
    Public CodApprent As ATCodApprent
    
    Public MtFormN As Base_Montant
    
    ''' <summary>
    ''' The element is named MtFormN_1 exactly as spelled, since XmlSerializer keeps underscores
    ''' when it turns field names into element names.
    ''' </summary>
    Public MtFormN_1 As Base_Montant
    
    Public Champ_Editeur As Base_Texte100
End Class

''' <summary>
''' Many fields here share wrapper types, so only the element name tells them apart.
''' MtReliquatCPAnt, MtVersExer, MtTotAide, MtDExerAnt and MtDExer are all Base_Montant, and
''' renaming any of them changes the XML.
''' </summary>
<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class TFondAideEco
    
    Public LibOrgConvent As Base_Texte100
    
    Public DtConvent As Base_Date
    
    Public CodRD As ATCodRD
    
    ''' <summary>
    ''' The element takes the field's name, CodInvFon, not its type name ATCodInvFonc. A document
    ''' that spells this element differently will not fill this field.
    ''' </summary>
    Public CodInvFon As ATCodInvFonc
    
    Public DtVers As Base_Date
    
    Public MtReliquatCPAnt As Base_Montant
    
    Public MtVersExer As Base_Montant
    
    Public CodArticle As Base_Texte30
    
    Public MtTotAide As Base_Montant
    
    Public LibBenef As Base_Texte100
    
    Public LibAide As Base_Texte100
    
    Public LibFormeAide As Base_Texte100
    
    Public MtDExerAnt As Base_Montant
    
    Public MtDExer As Base_Montant
    
    Public Champ_Editeur As Base_Texte100
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class Base_Date
    
    ''' <summary>
    ''' DataType date makes XmlSerializer write only the calendar date in year-month-day form,
    ''' dropping any time of day held in V. An unset V is the minimum Date value and is written as
    ''' such.
    ''' </summary>
    <XmlAttributeAttribute(DataType:="date")>  _
    Public V As Date
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class Base_Texte30
    
    <XmlAttributeAttribute()>  _
    Public V As String
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class ATCodTypeFonds
    
    <XmlAttributeAttribute()>  _
    Public V As ATCodTypeFondsV
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class ATCodTypeGestion
    
    <XmlAttributeAttribute()>  _
    Public V As ATCodTypeGestionV
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class TFondEuropeenProgrammation
    
    Public Programmation As Base_Texte100
    
    Public TypeGestion As ATCodTypeGestion
    
    Public TypeFonds As ATCodTypeFonds
    
    Public CodRD As ATCodRD
    
    Public RappelTotal As Base_Montant
    
    Public MontantN_X As Base_Montant
    
    Public MontantN As Base_Montant
    
    Public RegulN As Base_Montant
    
    Public Avances As Base_Montant
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class ATCodRDDJust
    
    <XmlAttributeAttribute()>  _
    Public V As ATCodRDDJustV
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class ATCodDestFonds
    
    <XmlAttributeAttribute()>  _
    Public V As ATCodDestFondsV
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class TFondEuropeen
    
    Public LibFondsEuropeen As Base_Texte100
    
    Public CodDestFonds As ATCodDestFonds
    
    Public CodRDDJust As ATCodRDDJust
    
    Public LibMesure As Base_Texte100
    
    Public CodArticle As Base_Texte30
    
    Public MtFond As Base_Montant
    
    Public LibBenef As Base_Texte100
    
    Public LibOper As Base_Texte100
    
    Public LibEmetteurs As Base_Texte100
    
    Public DtAcquit As Base_Date
    
    Public Champ_Editeur As Base_Texte100
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class TFondCommHebergement
    
    Public CodOper As Base_Alphanum10
    
    Public LibFondHeberg As Base_Texte100
    
    Public CodRD As ATCodRD
    
    Public LibEtabHeberg As Base_Texte100
    
    Public MtFond As Base_Montant
    
    Public LibObjFond As Base_Texte100
    
    Public Champ_Editeur As Base_Texte100
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class Base_Alphanum10
    
    <XmlAttributeAttribute()>  _
    Public V As String
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class ATCodCptTER
    
    <XmlAttributeAttribute()>  _
    Public V As ATCodCptTERV
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class TServiceFerroviaireTer
    
    Public CodCptTER As ATCodCptTER
    
    Public MtCptTER As Base_Montant
    
    Public Champ_Editeur As Base_Texte100
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class TServiceFerroviairePatrim
    
    Public LibRame As Base_Texte100
    
    Public Matricule As Base_Texte30
    
    Public DtMiseService As Base_Date
    
    Public DtFinPot As Base_Date
    
    Public LibProprietaire As Base_Texte100
    
    Public LibModeFinanc As Base_Texte100
    
    Public MtValOrig As Base_Montant
    
    Public MtAmort As Base_Montant
    
    Public MtVNC As Base_Montant
    
    Public Champ_Editeur As Base_Texte100
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class ATCodRegroupBudFerrov
    
    <XmlAttributeAttribute()>  _
    Public V As ATCodRegroupBudFerrovV
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class TServiceFerroviaireBud
    
    Public CodRD As ATCodRD
    
    Public CodInvFonc As ATCodInvFonc
    
    Public CodRegroupBudFerrov As ATCodRegroupBudFerrov
    
    Public CodChapitre As Base_Texte30
    
    Public MtVentil As Base_Montant
    
    Public Champ_Editeur As Base_Texte100
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class ATCodTyptxContratCouvRef
    
    <XmlAttributeAttribute()>  _
    Public V As ATCodTyptxContratCouvRefV
End Class

''' <summary>
''' Along with the codes held in AT wrappers, this record mixes Base_Num4, Base_Pourcentage,
''' Base_Date and Base_Montant. Each of these parses its own V type, so a badly formed attribute in
''' any of them fails the whole deserialization.
''' </summary>
<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class TContratCouvReference
    
    Public NumContr As Base_Texte30
    
    Public NumContratEmprunt As Base_Texte30
    
    Public MtEmprOrig As Base_Montant
    
    Public DureeAnn As Base_Num4
    
    Public CodTyptxInit As ATCodTyptxContratCouvRef
    
    Public TxActuaInit As Base_Pourcentage
    
    Public IndexTxVariInit As Base_Texte30
    
    Public CodProfilAmort As ATCodProfilAmort
    
    Public DtDebEcheance As Base_Date
    
    Public LibObserv As Base_Texte100
    
    ''' <summary>
    ''' Both capital fields keep their underscores in the element names, and they differ only by
    ''' suffix. They serialize as separate sibling elements in declaration order.
    ''' </summary>
    Public MtCapitalRestDu_01_01 As Base_Montant
    
    Public MtCapitalRestDu_31_12 As Base_Montant
    
    Public MtCapitalExer As Base_Montant
    
    Public MtIntExer As Base_Montant
    
    Public Champ_Editeur As Base_Texte100
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class Base_Num4
    
    ''' <summary>
    ''' V is an Integer, so an input V that does not parse as a 32-bit integer fails to deserialize.
    ''' A new instance writes 0.
    ''' </summary>
    <XmlAttributeAttribute()>  _
    Public V As Integer
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class Base_Pourcentage
    
    ''' <summary>
    ''' A percentage is held as a Decimal and written in the same invariant format as amounts; a
    ''' rate of 3.25 is written as 3.25.
    ''' </summary>
    <XmlAttributeAttribute()>  _
    Public V As Decimal
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class ATCodProfilAmort
    
    <XmlAttributeAttribute()>  _
    Public V As ATCodProfilAmortV
End Class

<XmlTypeAttribute(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>  _
Public Class ATCodTypPret
    
    ''' <summary>
    ''' This is the same single-attribute wrapper around an enum as the other AT classes: the enum
    ''' member's name goes into V, and unknown names are rejected on read.
    ''' </summary>
    <XmlAttributeAttribute()>  _
    Public V As ATCodTypPretV
End Class
