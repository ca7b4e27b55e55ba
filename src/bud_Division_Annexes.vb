' Defines the XML shape of a budget document's annex section and a few single-value holders used
' across it. TAnnexes holds one array per annex kind. XmlSerializer writes each array as a wrapper
' element named after the field, with one child per item named by XmlArrayItem, so the field name
' and the item name together fix the XML shape. Each value class carries one XML attribute V, so a
' value appears as an element whose content is that attribute. All types share one XML namespace,
' and their child elements are written in it.
Option Strict

Imports System.Xml.Serialization

<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TAnnexes

  ''' <summary>
  ''' Element order follows field declaration order, so moving a field moves its annex block in the
  ''' output. A field left Nothing writes no wrapper element. An empty array writes an empty
  ''' wrapper. On reading, a block that is absent leaves the field Nothing.
  ''' </summary>
  <XmlArrayItem("EMPRUNT", IsNullable:=False)>
  Public DATA_EMPRUNT() As TEmprunt
  <XmlArrayItem("TRESORERIE", IsNullable:=False)>
  Public DATA_TRESORERIE() As TTresorerie
  <XmlArrayItem("CHARGE", IsNullable:=False)>
  Public DATA_CHARGE() As TCharge
  <XmlArrayItem("TIERS", IsNullable:=False)>
  Public DATA_TIERS() As TTiers
  <XmlArrayItem("CREDIT_BAIL", IsNullable:=False)>
  Public DATA_CREDIT_BAIL() As TCreditBail
  <XmlArrayItem("PPP", IsNullable:=False)>
  Public DATA_PPP() As TPPP
  <XmlArrayItem("AUTRE_ENGAGEMENT", IsNullable:=False)>
  Public DATA_AUTRE_ENGAGEMENT() As TAutreEngagement
  <XmlArrayItem("CONCOURS", IsNullable:=False)>
  Public DATA_CONCOURS() As TUnConcours
  <XmlArrayItem("RECETTE_AFFECTEE", IsNullable:=False)>
  Public DATA_RECETTE_AFFECTEE() As TRecetteAffectee
  <XmlArrayItem("FORMATION", IsNullable:=False)>
  Public DATA_FORMATION() As TFormation
  <XmlArrayItem("FISCALITE", IsNullable:=False)>
  Public DATA_FISCALITE() As TFiscalite
  <XmlArrayItem("CONSOLIDATION", IsNullable:=False)>
  Public DATA_CONSOLIDATION() As TConsolidation
  <XmlArrayItem("ORGANISME_ENG", IsNullable:=False)>
  Public DATA_ORGANISME_ENG() As TOrganismeEng
  <XmlArrayItem("ORGANISME_GROUP", IsNullable:=False)>
  Public DATA_ORGANISME_GROUP() As TOrganismeGroup
  <XmlArrayItem("PATRIMOINE", IsNullable:=False)>
  Public DATA_PATRIMOINE() As TPatrimoine
  <XmlArrayItem("PERSONNEL", IsNullable:=False)>
  Public DATA_PERSONNEL() As TPersonnel
  <XmlArrayItem("PERSONNEL_SOLDE", IsNullable:=False)>
  Public DATA_PERSONNEL_SOLDE() As TPersonnelSolde
  <XmlArrayItem("DETTE", IsNullable:=False)>
  Public DATA_DETTE() As TDette
  <XmlArrayItem("VENTILATION", IsNullable:=False)>
  Public DATA_VENTILATION() As TVentilation
  <XmlArrayItem("CONTRAT_COUV", IsNullable:=False)>
  Public DATA_CONTRAT_COUV() As TContrat_Couv
  <XmlArrayItem("AMORTISSEMENT_METHODE", IsNullable:=False)>
  Public DATA_AMORTISSEMENT_METHODE() As TAmortissement_Methode
  <XmlArrayItem("PROVISION", IsNullable:=False)>
  Public DATA_PROVISION() As TProvision
  <XmlArrayItem("APCP", IsNullable:=False)>
  Public DATA_APCP() As TAPCP

  ''' <summary>
  ''' DATA_SIGNATURE is a single object, not an array, so it becomes one DATA_SIGNATURE element
  ''' holding its own members, with no item wrapper.
  ''' </summary>
  Public DATA_SIGNATURE As TSignatures
  <XmlArrayItem("SIGNATAIRE", IsNullable:=False)>
  Public DATA_SIGNATAIRE() As TSignataire

  <XmlArrayItem("ETAB_SERVICE", IsNullable:=False)>
  Public DATA_ETAB_SERVICE() As TEtab_Service

  <XmlArrayItem("PRET", IsNullable:=False)>
  Public DATA_PRET() As TPret

  <XmlArrayItem("CONTRAT_COUV_REFERENCE", IsNullable:=False)>
  Public DATA_CONTRAT_COUV_REFERENCE() As TContratCouvReference

  <XmlArrayItem("SERVICE_FERROVIAIRE_BUD", IsNullable:=False)>
  Public DATA_SERVICE_FERROVIAIRE_BUD() As TServiceFerroviaireBud
  <XmlArrayItem("SERVICE_FERROVIAIRE_PATRIM", IsNullable:=False)>
  Public DATA_SERVICE_FERROVIAIRE_PATRIM() As TServiceFerroviairePatrim
  <XmlArrayItem("SERVICE_FERROVIAIRE_TER", IsNullable:=False)>
  Public DATA_SERVICE_FERROVIAIRE_TER() As TServiceFerroviaireTer

  <XmlArrayItem("FOND_COMM_HEBERGEMENT", IsNullable:=False)>
  Public DATA_FOND_COMM_HEBERGEMENT() As TFondCommHebergement

  <XmlArrayItem("FOND_EUROPEEN", IsNullable:=False)>
  Public DATA_FOND_EUROPEEN() As TFondEuropeen
  <XmlArrayItem("FOND_EUROPEEN_PROGRAMMATION", IsNullable:=False)>
  Public DATA_FOND_EUROPEEN_PROGRAMMATION() As TFondEuropeenProgrammation

  <XmlArrayItem("FOND_AIDES_ECO", IsNullable:=False)>
  Public DATA_FOND_AIDES_ECO() As TFondAideEco

  <XmlArrayItem("FORMATION_PRO_JEUNES", IsNullable:=False)>
  Public DATA_FORMATION_PRO_JEUNES() As TFormationProJeunes

  ''' <summary>
  ''' The wrapper takes the field name DATA_MEMBRESASA while each item is MEMBREASA. Both spellings
  ''' are part of the XML shape, so renaming the field changes the wrapper element that is read and
  ''' written.
  ''' </summary>
  <XmlArrayItem("MEMBREASA", IsNullable:=False)>
  Public DATA_MEMBRESASA() As TMembreASA

  ''' <summary>
  ''' This field has no DATA_ prefix, so the wrapper and each item element are both named
  ''' FLUX_CROISES.
  ''' </summary>
  <XmlArrayItem("FLUX_CROISES", IsNullable:=False)>
  Public FLUX_CROISES() As TFluxCroise

  <XmlArrayItem("SOMMAIRE", IsNullable:=False)>
  Public DATA_SOMMAIRE() As TLigneSommaire

End Class


<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TCarac_Sup
  ''' <summary>
  ''' Both attributes are strings, so one left Nothing is simply not written.
  ''' </summary>
  <XmlAttribute()> Public Code As String
  <XmlAttribute()> Public V As String
End Class

<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TMontant_Sup
  <XmlAttribute()> Public Code As String
  ''' <summary>
  ''' With no Specified flag of its own, this attribute would always be written. VSpecified below
  ''' controls it instead.
  ''' </summary>
  <XmlAttribute()> Public V As Decimal
  ''' <summary>
  ''' This follows the XmlSerializer Specified convention. V is written only when this flag is True,
  ''' and reading sets it True when V is present. For example, V = 12.5 with the flag left False
  ''' writes only Code. XmlIgnore keeps the flag itself out of the XML.
  ''' </summary>
  <XmlIgnore()> Public VSpecified As Boolean
End Class

<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TTypOpBudg
  ''' <summary>
  ''' V is an enum value type with no Specified flag, so it is always written. A new instance writes
  ''' the enum's zero value unless V is set.
  ''' </summary>
  <XmlAttribute()> Public V As TTypOpBudgV
End Class

<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TOpBudg
  <XmlAttribute()> Public V As TOpBudgV
End Class

<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TCodRD
  <XmlAttribute()> Public V As TCodRDV
End Class

<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_ChaineNum12
  ''' <summary>
  ''' V is text, not a number, so digits are kept exactly as read; for example, the leading zeros of
  ''' 0012 survive.
  ''' </summary>
  <XmlAttribute()> Public V As String
End Class

<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_ChaineNum30
  <XmlAttribute()> Public V As String
End Class
