' Defines XmlSerializer mappings for the records TAnnexes holds in DATA_CREDIT_BAIL, DATA_PPP,
' DATA_AUTRE_ENGAGEMENT, DATA_CONCOURS, DATA_RECETTE_AFFECTEE, DATA_FORMATION and DATA_FISCALITE,
' plus the single-attribute holders they use. Each record is a flat list of child elements whose
' classes carry the value in attribute V. Base_Annee and ATCodPeriod are also used by TEmprunt in
' the loans file, so changes to them affect both files. Output order follows declaration order,
' and members left Nothing are not written.
Option Strict

Imports System.Xml.Serialization


'=============================================================================================
' ATTypContrCredBail
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATTypContrCredBail
  ''' <summary>
  ''' The enum-typed V is always written when the element exists. A new instance writes the enum's
  ''' zero value unless V is set.
  ''' </summary>
  <XmlAttribute()> Public V As ATTypContrCredBailV
End Class

'=============================================================================================
' TCreditBail
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TCreditBail
  ''' <summary>
  ''' ExerContr is a year kept as text through Base_Annee.
  ''' </summary>
  Public ExerContr As Base_Annee
  Public CodTypContr As ATTypContrCredBail
  Public NatBienContr As Base_Texte100
  Public MtRedevExer As Base_Montant
  Public LibCredBail As Base_Texte100
  Public DureeContr As Base_Num4
  ''' <summary>
  ''' The five yearly amounts are separate fields, not an array. Each is its own element in this
  ''' fixed order, and a sixth year would need a new field.
  ''' </summary>
  Public MtRedevN_1 As Base_Montant
  Public MtRedevN_2 As Base_Montant
  Public MtRedevN_3 As Base_Montant
  Public MtRedevN_4 As Base_Montant
  Public MtRedevN_5 As Base_Montant
  Public MtCumulRest As Base_Montant
  Public NumContr As Base_Texte30

  Public Champ_Editeur As Base_Texte100

End Class

'=============================================================================================
' Base_Annee
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_Annee
  ''' <summary>
  ''' DataType gYear maps the attribute to the XML Schema gYear type while the value stays a String
  ''' in code. Code reading it must parse the text itself to get a number.
  ''' </summary>
  <XmlAttribute(DataType:="gYear")> Public V As String
End Class

'=============================================================================================
' ATCodPeriod
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodPeriod
  ''' <summary>
  ''' This holder is shared by TEmprunt's repayment period fields and TAutreEngagement.CodePeriod.
  ''' Any change to its enum type alters the values accepted in both places.
  ''' </summary>
  <XmlAttribute()> Public V As ATCodPeriodV
End Class

'=============================================================================================
' TPPP
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TPPP
  Public LibContr As Base_Texte100
  Public AnnSignContr As Base_Annee
  Public NomOrgaContr As Base_Texte100
  Public NatPrestaContr As Base_Texte100
  Public MtTotContr As Base_Montant
  Public MtRemunCoContr As Base_Montant
  ''' <summary>
  ''' DureeContr uses Base_Num4, like TCreditBail.DureeContr, while DtFinContr is a separate date
  ''' element. The two are not checked against each other here.
  ''' </summary>
  Public DureeContr As Base_Num4
  Public DtFinContr As Base_Date
  Public PartInvest As Base_Montant
  Public PartNetteInvest As Base_Montant

  Public Champ_Editeur As Base_Texte100

End Class

'=============================================================================================
' ATCodTypPersoMorale
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypPersoMorale
  <XmlAttribute()> Public V As ATCodTypPersoMoraleV
End Class

'=============================================================================================
' ATCodArticleAutresEng
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodArticleAutresEng
  <XmlAttribute()> Public V As ATCodArticleAutresEngV
End Class

'=============================================================================================
' ATCodTypAutEng
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypAutEng
  <XmlAttribute()> Public V As ATCodTypAutEngV
End Class

'=============================================================================================
' TAutreEngagement
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TAutreEngagement
  ''' <summary>
  ''' Three coded fields open this record, each limited to the values of its own enum type.
  ''' </summary>
  Public CodTypAutEng As ATCodTypAutEng
  Public CodArticle As ATCodArticleAutresEng
  Public CodTypPersoMorale As ATCodTypPersoMorale
  Public AnnOrig As Base_Annee
  Public NatEng As Base_Texte100
  Public NomOrgaBenef As Base_Texte100
  Public DureeEng As Base_Num4
  ''' <summary>
  ''' The element here is named CodePeriod, while TEmprunt uses CodPeriodRemb and similar names for
  ''' the same ATCodPeriod type. The names differ, but the value set is the same.
  ''' </summary>
  Public CodePeriod As ATCodPeriod
  Public MtDetteOrig As Base_Montant
  Public MtDette As Base_Montant
  Public MtAnnuit As Base_Montant

  Public Champ_Editeur As Base_Texte100

End Class

'=============================================================================================
' ATCodNatJurBenef
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodNatJurBenef
  <XmlAttribute()> Public V As ATCodNatJurBenefV
End Class

'=============================================================================================
' Base_Num10
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_Num10
  ''' <summary>
  ''' V is an Integer, so values up to 2,147,483,647 fit. A larger number in the XML makes
  ''' deserialization fail, and a missing attribute reads as 0.
  ''' </summary>
  <XmlAttribute()> Public V As Integer
End Class

'=============================================================================================
' TUnConcours
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TUnConcours
  Public CodArticle As Base_Texte30
  Public CodInvFonc As ATCodInvFonc
  ''' <summary>
  ''' The element takes the field name CodNatJurBenefCA, not the type name. Readers and writers must
  ''' use that exact name.
  ''' </summary>
  Public CodNatJurBenefCA As ATCodNatJurBenef
  Public LibOrgaBenef As Base_Texte100
  Public MtSubv As Base_Montant
  Public LibPrestaNat As Base_Texte100
  Public DenomOuNumSubv As Base_Texte100
  Public ObjSubv As Base_Texte100
  Public Siret As Base_SiretSiren
  ''' <summary>
  ''' PopCommune uses the Integer-based Base_Num10, so it is subject to that Integer range.
  ''' </summary>
  Public PopCommune As Base_Num10

  Public Champ_Editeur As Base_Texte100

End Class

'=============================================================================================
' Base_Texte2
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_Texte2
  ''' <summary>
  ''' V is plain text. The class does not check the length of V.
  ''' </summary>
  <XmlAttribute()> Public V As String
End Class

'=============================================================================================
' TRecetteAffectee
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TRecetteAffectee
  ''' <summary>
  ''' CodRAffect is typed by Base_Texte2, defined above, so any string is accepted as read. The
  ''' element is omitted when the field is Nothing.
  ''' </summary>
  Public CodRAffect As Base_Texte2
  Public LibRAffect As Base_Texte100
  Public CodChapitre As Base_Texte30
  Public CodArticle As Base_Texte30
  Public LibArticle As Base_Texte100
  Public MtRAE0101 As Base_Montant
  Public MtR As Base_Montant
  Public MtD As Base_Montant

  Public Champ_Editeur As Base_Texte100

End Class

'=============================================================================================
' TFormation
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TFormation
  ''' <summary>
  ''' This record has only two text fields besides Champ_Editeur, so an item with both left Nothing
  ''' writes an item element with little or no content.
  ''' </summary>
  Public NomElu As Base_Texte100
  Public ActionFinanc As Base_Texte100

  Public Champ_Editeur As Base_Texte100

End Class

'=============================================================================================
' ATCodTypContrib
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypContrib
  ''' <summary>
  ''' The enum type of V fixes the accepted contribution codes. Unknown text fails on reading.
  ''' </summary>
  <XmlAttribute()> Public V As ATCodTypContribV
End Class

'=============================================================================================
' TFiscalite
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TFiscalite
  ''' <summary>
  ''' TFiscalite uses its own holders, whose value formats are set in their own classes.
  ''' </summary>
  Public CodTypContrib As ATCodTypContrib
  Public CodSousTypContrib As ATCodSousTypContrib
  Public CodTypeCarburant As ATCodTypeCarburant
  Public LibTaxe As Base_Texte50
  Public MtBaseNotif As Base_Montant
  Public TxVariBase As Base_Gros_Pourcentage_3deci
  Public TxApplicConsMunic As Base_Montant_3deci
  Public TxVariTx As Base_Gros_Pourcentage_3deci
  Public MtProdVote As Base_Montant
  Public TxVariProd As Base_Taux
  ''' <summary>
  ''' Champ_Editeur is not last here, unlike the other records. Origine and Unite follow it, so
  ''' their elements are written after it.
  ''' </summary>
  Public Champ_Editeur As Base_Texte100
  Public Origine As ATOrigineRecette
  Public Unite As Base_Texte1
End Class
