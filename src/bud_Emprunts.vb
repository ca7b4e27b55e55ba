' Maps loan records and other annex records to XML for XmlSerializer, along with the
' single-attribute holders they refer to. TEmprunt gathers one loan's amounts, rates, dates,
' hedging and renegotiation data as child elements, each typed by a small class whose attribute V
' carries the value. TTiers, TCharge and TTresorerie follow the same pattern and fill the
' DATA_TIERS, DATA_CHARGE and DATA_TRESORERIE arrays of TAnnexes. Reading fills only the elements
' that are present and leaves the others Nothing, and writing skips members left Nothing. In both
' directions, element order follows field declaration order.
Option Strict

Imports System.Xml.Serialization

'=============================================================================================
' TEmprunt
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TEmprunt

  ''' <summary>
  ''' Each field becomes a child element named exactly as the field, with no XmlElement override.
  ''' Renaming or reordering a field changes the XML that is produced and the XML that is accepted.
  ''' </summary>
  Public CodTypEmpr As ATCodTypEmprunt
  Public CodProfilAmort As ATCodProfilAmort
  ''' <summary>
  ''' This field and CodProfilAmort share one wrapper type, so the same coded values apply to both.
  ''' Only the element name tells them apart. CodProfilAmortReneg follows the same pattern.
  ''' </summary>
  Public CodProfilAmortDtVote As ATCodProfilAmort
  Public ProfilAmort As Base_Texte50
  Public ProfilAmortDtVote As Base_Texte50
  Public CodArticle As Base_Texte30
  Public LibCpte As Base_Texte100
  Public AnEncaisse As Base_Annee
  Public ObjEmpr As Base_Texte100
  Public MtEmprOrig As Base_Montant
  ''' <summary>
  ''' The remaining durations use the same type as the amounts, so their value format follows
  ''' Base_Montant. DureeContratReneg uses the Integer-based Base_Num3 instead.
  ''' </summary>
  Public DureeRest As Base_Montant
  Public DureeRestInit As Base_Montant
  Public DureeRestReneg As Base_Montant
  Public CodTypPreteur As ATCodTypPreteur
  Public LibOrgaPreteur As Base_Texte100
  Public CodPeriodRemb As ATCodPeriod
  Public CodPeriodRembDtVote As ATCodPeriod
  Public CodPeriodRembReneg As ATCodPeriod
  Public CodTyptxInit As ATCodTyptx
  Public CodTyptxDtVote As ATCodTyptx
  Public IndexTxVariInit As Base_Texte100
  ''' <summary>
  ''' Base_Pourcentage_3deci has a Decimal V with no Specified flag. Whenever this element is
  ''' present its V attribute is written, as 0 if it was never assigned.
  ''' </summary>
  Public TxActuaInit As Base_Pourcentage_3deci
  Public TxMargeInit As Base_Pourcentage
  Public IndexTxVariDtVote As Base_Texte100
  Public TxActua As Base_Pourcentage_3deci
  Public IndiceEmpr As Base_Texte100
  Public IndiceEmprDtVote As Base_Texte100
  Public MtIntExer As Base_Montant
  Public MtCapitalExer As Base_Montant
  Public MtCapitalRestDu_01_01 As Base_Montant
  Public MtICNE As Base_Montant
  Public MtCapitalRestDu_31_12 As Base_Montant
  Public NomBenefEmprGaranti As Base_Texte100
  Public CodTypEmprGaranti As ATCodTypEmprGaranti
  Public CodNatEmpr As ATCodNatEmpr
  Public DureeAnn As Base_Montant
  Public TotGarEchoirExer As Base_Montant
  Public AnnuitNetDette As Base_Montant
  Public ProvGarantiEmpr As Base_Montant
  Public RReelFon As Base_Montant
  Public NumContrat As Base_Texte60
  Public PartGarantie As Base_Pourcentage
  Public Tot1Annuite As Base_Montant
  Public IndSousJacent As ATIndSousJacent
  Public IndSousJacentDtVote As ATIndSousJacent
  ''' <summary>
  ''' Structure is a Visual Basic keyword, so the field name is bracketed. The XML element is still
  ''' named Structure.
  ''' </summary>
  Public [Structure] As ATStructEmprunt
  Public StructureDtVote As ATStructEmprunt
  Public DtSignInit As Base_Date
  Public DtEmission As Base_Texte100
  Public Dt1RembInit As Base_Date
  Public Txinit As Base_Pourcentage_3deci
  Public RtAnticipe As Base_Booleen
  Public CoutSortie As Base_Texte30
  Public TypeSortie As ATCodTypeSortie
  Public MtSortie As Base_Montant
  Public Couverture As Base_Booleen
  Public MtCouvert As Base_Montant
  Public MtCRDCouvert As Base_Montant
  Public Renegocie As Base_Booleen
  Public DureeContratInit As Base_Montant
  Public DtPeriodeBonif As Base_Texte100
  Public TxMini As Base_Texte100
  Public TxMaxi As Base_Texte100
  Public TxApresCouv As Base_Texte100
  Public MtInt778 As Base_Montant
  Public DtFinContr As Base_Date
  Public LibOrgCoContr As Base_Texte100
  Public TypCouv As Base_Texte30
  Public NatCouv As Base_Texte100
  Public MtCouv As Base_Montant
  Public DtDebCouv As Base_Date
  Public DtFinCouv As Base_Date
  Public CodTypTxCouv As ATCodTypTxCouv
  Public IndiceCouv As Base_Texte100
  Public DtRegltCouv As Base_Texte100
  Public MtCommCouv As Base_Montant
  Public MtPrimePayeeCouv As Base_Montant
  Public MPrimeRecueCouv As Base_Montant
  Public TxPaye As Base_Pourcentage_3deci
  Public TxRecu As Base_Pourcentage_3deci
  Public MtCharges As Base_Montant
  Public MtProduits As Base_Montant
  Public IndSousJacentAvantCouv As ATIndSousJacent
  ''' <summary>
  ''' StuctureAvantCouv and StuctureApresCouv keep this spelling as element names. Changing the
  ''' spelling would change the elements they read and write.
  ''' </summary>
  Public StuctureAvantCouv As ATStructEmprunt
  Public IndSousJacentApresCouv As ATIndSousJacent
  Public StuctureApresCouv As ATStructEmprunt
  Public DtReneg As Base_Date
  ''' <summary>
  ''' This is an Integer attribute. A missing V reads as 0, and text outside the Integer range makes
  ''' deserialization fail.
  ''' </summary>
  Public DureeContratReneg As Base_Num3
  Public CodTypTxReneg As ATCodTyptx
  Public IndexTxVariReneg As Base_Texte100
  Public TxActuaReneg As Base_Pourcentage_3deci
  Public CodProfilAmortReneg As ATCodProfilAmort
  Public MtEmprReneg As Base_Montant
  Public MtCRDRefin As Base_Montant
  Public MtCapitalReamenage As Base_Montant

  ''' <summary>
  ''' These two fields are declared last, so their elements follow all the renegotiation fields in
  ''' the output.
  ''' </summary>
  Public Champ_Editeur As Base_Texte100
  Public NumContratCouv As Base_Texte30

End Class

'=============================================================================================
' ATCodTypEmprunt
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypEmprunt
  ''' <summary>
  ''' Like every enum-valued holder in this file, V has no Specified flag and is written whenever
  ''' the element exists. The accepted text is whatever the enum type maps.
  ''' </summary>
  <XmlAttribute()> Public V As ATCodTypEmpruntV
End Class

'=============================================================================================
' ATCodTypPreteur
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypPreteur
  <XmlAttribute()> Public V As ATCodTypPreteurV
End Class

'=============================================================================================
' ATCodTyptx
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTyptx
  <XmlAttribute()> Public V As ATCodTyptxV
End Class

'=============================================================================================
' Base_Pourcentage_3deci
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_Pourcentage_3deci
  ''' <summary>
  ''' V is a Decimal, so decimal fractions such as 3.125 are held exactly, without binary rounding.
  ''' The class itself does not cap the number of decimals.
  ''' </summary>
  <XmlAttribute()> Public V As Decimal
End Class

'=============================================================================================
' ATCodTypEmprGaranti
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypEmprGaranti
  <XmlAttribute()> Public V As ATCodTypEmprGarantiV
End Class

'=============================================================================================
' ATCodNatEmpr
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodNatEmpr
  <XmlAttribute()> Public V As ATCodNatEmprV
End Class

'=============================================================================================
' Base_Texte60
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_Texte60
  ''' <summary>
  ''' Text is kept as given, and nothing in this class enforces a length limit. A V left Nothing
  ''' writes no attribute.
  ''' </summary>
  <XmlAttribute()> Public V As String
End Class

'=============================================================================================
' ATIndSousJacent
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATIndSousJacent
  <XmlAttribute()> Public V As ATIndSousJacentV
End Class

'=============================================================================================
' ATStructEmprunt
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATStructEmprunt
  <XmlAttribute()> Public V As ATStructEmpruntV
End Class

'=============================================================================================
' ATCodTypeSortie
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypeSortie
  <XmlAttribute()> Public V As ATCodTypeSortieV
End Class

'=============================================================================================
' ATCodTypTxCouv
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypTxCouv
  <XmlAttribute()> Public V As ATCodTypTxCouvV
End Class

'=============================================================================================
' Base_Num3
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_Num3
  ''' <summary>
  ''' V is a plain Integer. The class places no bound on it narrower than the Integer range, and a
  ''' missing attribute reads as 0.
  ''' </summary>
  <XmlAttribute()> Public V As Integer
End Class


'=============================================================================================
' TtypOpDep
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TTypOpDep
  <XmlAttribute()> Public V As TTypOpDepV
End Class

'=============================================================================================
' ATCodOperR
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodOperR
  <XmlAttribute()> Public V As ATCodOperRV
End Class

'=============================================================================================
' TTiers
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TTiers

  ''' <summary>
  ''' Holding this code as text keeps leading zeros that an Integer would drop.
  ''' </summary>
  Public CodOper As Base_ChaineNum10
  Public LibOper As Base_Texte100
  Public DtDelib As Base_Date
  Public CodRD As ATCodRD
  Public CodChapitre As Base_Texte30
  ''' <summary>
  ''' This field and TypOpDep use the enum holders declared just above TTiers, so their values are
  ''' limited to those enum types.
  ''' </summary>
  Public CodOperR As ATCodOperR
  Public NatTrav As Base_Texte100
  Public TypOpDep As TTypOpDep
  Public MtRealCumulPrec As Base_Montant
  Public MtCredOuv As Base_Montant
  Public MtRealExer As Base_Montant
  Public RAR As Base_Montant
  Public MtCumulReal As Base_Montant
  Public Champ_Editeur As Base_Texte100

End Class

'=============================================================================================
' Base_ChaineNum10
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_ChaineNum10
  ''' <summary>
  ''' V is a string, so a number-like value keeps its exact digits. Left Nothing, the attribute is
  ''' omitted.
  ''' </summary>
  <XmlAttribute()> Public V As String
End Class

'=============================================================================================
' ATCodTypeCharge
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypeCharge
  <XmlAttribute()> Public V As ATCodTypeChargeV
End Class

'=============================================================================================
' TCharge
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TCharge

  ''' <summary>
  ''' This holder wraps an enum, so only that enum's values can be read. Unknown text in V makes
  ''' deserialization fail.
  ''' </summary>
  Public CodTypeCharge As ATCodTypeCharge
  ''' <summary>
  ''' Exer is a year held as text through Base_Annee, while DureeEtal is read through Base_Num4.
  ''' </summary>
  Public Exer As Base_Annee
  Public NatDepTransf As Base_Texte100
  Public DureeEtal As Base_Num4
  Public DtDelib As Base_Date
  Public MtDepTransf As Base_Montant
  Public MtAmort As Base_Montant
  Public MtDotAmort As Base_Montant

  Public Champ_Editeur As Base_Texte100

End Class

'=============================================================================================
' ATCodArticleTresorerie
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodArticleTresorerie
  <XmlAttribute()> Public V As ATCodArticleTresorerieV
End Class

'=============================================================================================
'  TTresorerie
'=============================================================================================
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TTresorerie

  ''' <summary>
  ''' Here CodArticle is typed by the enum holder ATCodArticleTresorerie, whereas TEmprunt's
  ''' CodArticle is free text in Base_Texte30. The same element name accepts different value sets in
  ''' the two records.
  ''' </summary>
  Public CodArticle As ATCodArticleTresorerie
  Public LibOrgaPret As Base_Texte100
  Public DtDec As Base_Date
  Public MtMaxAutori As Base_Montant
  Public MtTirage As Base_Montant
  Public MtRemb As Base_Montant
  Public MtRestDu As Base_Montant
  Public IntManda As Base_Montant
  Public NumContrat As Base_Texte30
  Public MtRembInt As Base_Montant

  Public Champ_Editeur As Base_Texte100

End Class
