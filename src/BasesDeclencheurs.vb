' Declares the classes that XmlSerializer maps to and from a budget document in one shared XML
' namespace. Small wrapper classes each carry a single value in an attribute named V, typed as a
' string, a number or a coded enumeration. Record classes such as loans, signatures, provisions,
' hedging contracts, staff and assets hold those wrappers as public fields, and each field becomes
' a child element. The classes have no methods and no shared state. Code fills the fields and the
' serializer writes or reads the whole graph.
Imports System.Xml.Serialization

'50
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TPret
    ''' <summary>
    ''' Each public field without an attribute is written by XmlSerializer as a child element named
    ''' exactly as the field, in declaration order. Renaming or reordering these fields therefore
    ''' changes the XML produced. A field left Nothing produces no element at all.
    ''' </summary>
    Public CodTypPret As ATCodTypPret
    Public NomBenefPret As Base_Texte100
    Public DtDelib As Base_Date
    Public MtCapitalRestDu_01_01 As Base_Montant
    Public MtCapitalRestDu_31_12 As Base_Montant
    Public MtCapitalExer As Base_Montant
    Public MtIntExer As Base_Montant
    Public MtICNE As Base_Montant
    Public Champ_Editeur As Base_Texte100
End Class
'51
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodNatEtab
    ''' <summary>
    ''' The code travels as an attribute named V on the element that holds this wrapper, not as
    ''' element text. XmlSerializer writes the ATCodNatEtabV member name and fails when V holds a
    ''' number that matches no member. Reading text that names no member also fails.
    ''' </summary>
    <XmlAttribute> Public V As ATCodNatEtabV
End Class   'ATCodNatEtab
'52
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TEtab_Service
    ''' <summary>
    ''' Apart from CodNatEtab, every field reuses a shared text, SIRET, date or boolean wrapper. A
    ''' change to one of those wrappers therefore alters every record in this file that uses it.
    ''' </summary>
    Public CodNatEtab As ATCodNatEtab
    Public LibCatEtab As Base_Texte100
    Public LibEtab As Base_Texte100
    Public SiretEtab As Base_Siret
    Public DtCreatEtab As Base_Date
    Public NumDelibEtab As Base_Texte30
    Public DtDelibEtab As Base_Date
    Public LibNatActivEtab As Base_Texte100
    Public IndicTVAEtab As Base_Booleen
    Public Champ_Editeur As Base_Texte100
End Class
'53
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_Siret
    ''' <summary>
    ''' Typed as a plain String, so this class checks neither length nor digits. When V is Nothing
    ''' the serializer omits the attribute, leaving only the bare element.
    ''' </summary>
    <XmlAttribute> Public V As String
End Class   'Base_Siret
'54
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TSignataire
    ''' <summary>
    ''' Holds one name per TSignataire, so several signatories need several TSignataire instances in
    ''' whatever collection holds them.
    ''' </summary>
    Public Signataire As Base_Texte100
End Class
'55
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TSignature
    ''' <summary>
    ''' The six vote counts are independent Base_Num4 values. Nothing here ties NbrVotePour,
    ''' NbrVoteContre and NbrVoteAbstention to NbrSuffExprime or NbrMembPresent, so any consistency
    ''' between them depends on whoever fills these fields.
    ''' </summary>
    Public NbrMembExer As Base_Num4
    Public NbrMembPresent As Base_Num4
    Public NbrSuffExprime As Base_Num4
    Public NbrVotePour As Base_Num4
    Public NbrVoteContre As Base_Num4
    Public NbrVoteAbstention As Base_Num4
    Public DtConvoc As Base_Date
    Public LibPresentPar As Base_Texte100
    Public LibPresentLieu As Base_Texte100
    Public DtPresent As Base_Date
    Public LibDelibPar As Base_Texte100
    Public LibReuniSession As Base_Texte100
    Public LibDelibLieu As Base_Texte100
    Public DtDelib As Base_Date
    Public DtTransmPrefect As Base_Date
    Public DtPub As Base_Date
    Public LibFin As Base_Texte100
    Public DtfFin As Base_Date
    Public Champ_Editeur As Base_Texte100
End Class
'56
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TSignatures
    ''' <summary>
    ''' The element name comes from the field, so it is written in capitals as SIGNATURE and matched
    ''' case-sensitively on reading. With a single field, a TSignatures holds exactly one signature
    ''' block.
    ''' </summary>
    Public SIGNATURE As TSignature
End Class
'58
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypeChapitreAPCP
    ''' <summary>
    ''' This wrapper, ATCodSTypAutori and ATCodTypAutori each bind V to its own enumeration. The
    ''' three codes used by TAPCP therefore cannot be swapped for one another without a type error.
    ''' </summary>
    <XmlAttribute> Public V As ATCodTypeChapitreAPCPV
End Class
'59
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodSTypAutori
    <XmlAttribute> Public V As ATCodSTypAutoriV
End Class
'60
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypAutori
    <XmlAttribute> Public V As ATCodTypAutoriV
End Class
'57
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TAPCP
    ''' <summary>
    ''' No rule in this class links CodSTypAutori to CodTypAutori. Any subtype value is accepted
    ''' whatever the type holds.
    ''' </summary>
    Public CodTypAutori As ATCodTypAutori
    Public CodSTypAutori As ATCodSTypAutori
    Public NumAutori As Base_Texte30
    Public LibAutori As Base_Texte100
    Public Chapitre As Base_Texte30
    Public MtAutoriPrec As Base_Montant
    Public MtAutori_NMoins1 As Base_Montant
    Public MtAutoriPropose As Base_Montant
    Public MtAutoriVote As Base_Montant
    Public MtAutoriDispoAffectation As Base_Montant
    Public MtAutoriNonCouvParCP_01_01_N As Base_Montant
    Public MtAutoriAffectee As Base_Montant
    Public MtAutoriAffecteeAnnulee As Base_Montant
    Public MtCPAnt As Base_Montant
    Public MtCPOuv As Base_Montant
    Public MtCPReal As Base_Montant
    Public MtCredAFinanc_NPlus1 As Base_Montant
    Public MtCredAFinanc_Sup_N As Base_Montant
    Public MtCredAFinanc_Sup_NPlus1 As Base_Montant
    ''' <summary>
    ''' The four coverage ratios use the same Base_Montant wrapper as the amounts. They are stored
    ''' values only, and nothing here computes them from the CP or authorisation amounts.
    ''' </summary>
    Public RatioCouvAutoriAffect_N As Base_Montant
    Public RatioCouvAutoriAffect_NMoins1 As Base_Montant
    Public RatioCouvAutoriAffect_NMoins2 As Base_Montant
    Public RatioCouvAutoriAffect_NMoins3 As Base_Montant
    Public Champ_Editeur As Base_Texte100
    ''' <summary>
    ''' Unlike most record classes here, TypeChapitre follows Champ_Editeur. Because elements are
    ''' written in field order, moving it would change where the element appears.
    ''' </summary>
    Public TypeChapitre As ATCodTypeChapitreAPCP
End Class
'62
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TNatProv
    ''' <summary>
    ''' Follows the same single-attribute pattern as the AT-prefixed wrappers. The name lacks the
    ''' prefix, but CodNatProv in TProvision uses it the same way.
    ''' </summary>
    <XmlAttribute> Public V As TNatProvV
End Class
'63
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodSTypProv
    <XmlAttribute> Public V As ATCodSTypProvV
End Class
'64
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypProv
    <XmlAttribute> Public V As ATCodTypProvV
End Class
'65
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypTabProv
    <XmlAttribute> Public V As ATCodTypTabProvV
End Class
'61
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TProvision
    ''' <summary>
    ''' The table, type and subtype codes are separate wrappers, and no check here ties the subtype
    ''' to the type. Fields that do not apply to a given provision table can stay Nothing so that no
    ''' element is written.
    ''' </summary>
    Public CodTypTabProv As ATCodTypTabProv
    Public CodTypProv As ATCodTypProv
    Public CodSTypProv As ATCodSTypProv
    Public LibNatProv As Base_Texte100
    Public MtProvExer As Base_Montant
    Public DtConstitProv As Base_Date
    Public MtProvConstit_01_01_N As Base_Montant
    Public MtProvRepr As Base_Montant
    Public LibObjProv As Base_Texte100
    Public MtTotalProvAConstit As Base_Montant
    ''' <summary>
    ''' DureeEtal uses Base_Num4, so a duration is a count and not a date range.
    ''' </summary>
    Public DureeEtal As Base_Num4
    Public CodNatProv As TNatProv
    Public Champ_Editeur As Base_Texte100
End Class  'TProvision
'66
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TProcAmort
    ''' <summary>
    ''' V is bound to TProcAmortV, the only coded value in TAmortissement_Methode, which is read
    ''' back from the ProcAmort element's V attribute.
    ''' </summary>
    <XmlAttribute> Public V As TProcAmortV
End Class
'67
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TAmortissement_Methode
    Public LibBienAmort As Base_Texte100
    Public DureeBienAmort As Base_Num4
    Public DtDelib As Base_Date
    Public ProcAmort As TProcAmort
    Public Champ_Editeur As Base_Texte100
End Class  'TAmortissement_Methode
'68
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATContratCouvIndSousJacentApresCouv
    ''' <summary>
    ''' The before-hedge and after-hedge structure and index codes each use their own enumeration
    ''' type. The two sides of a contract can therefore draw on different sets of codes.
    ''' </summary>
    <XmlAttribute> Public V As ATContratCouvIndSousJacentApresCouvV
End Class   'ATContratCouvIndSousJacentApresCouv
'69
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATContratCouvIndSousJacentAvantCouv
    <XmlAttribute> Public V As ATContratCouvIndSousJacentAvantCouvV
End Class   'ATContratCouvIndSousJacentAvantCouv
'70
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATContratCouvStuctureApresCouv
    <XmlAttribute> Public V As ATContratCouvStuctureApresCouvV
End Class   'ATContratCouvStuctureApresCouv
'71
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATContratCouvStuctureAvantCouv
    <XmlAttribute> Public V As ATContratCouvStuctureAvantCouvV
End Class   'ATContratCouvStuctureAvantCouv
'72
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_Taux_3deci
    ''' <summary>
    ''' V is a plain Decimal with no rounding in this class. Setting V = 1.2345D writes V="1.2345"
    ''' with a dot in every culture, because XmlSerializer formats decimals invariantly. Being a
    ''' value type, V is always written, as V="0" when never set.
    ''' </summary>
    <XmlAttribute> Public V As Decimal
End Class    'Base_Taux_3deci
'73
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATContratCouvCodPeriodRemb
    <XmlAttribute> Public V As ATContratCouvCodPeriodRembV
End Class   'ATContratCouvCodPeriodRemb
'74
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_Num5
    ''' <summary>
    ''' An Integer value type, so the attribute is always emitted. A new Base_Num5 writes V="0", and
    ''' reading an element with no V attribute leaves 0. Nothing here limits the value to five
    ''' digits.
    ''' </summary>
    <XmlAttribute> Public V As Integer
End Class    'Base_Num5
'75
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypRisqFinanc
    <XmlAttribute> Public V As ATCodTypRisqFinancV
End Class
'76
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATContratConvCodTypTx
    <XmlAttribute> Public V As ATContratConvCodTypTxV
End Class
'77
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TContrat_Couv
    ''' <summary>
    ''' CodTypTx, CodTypRisqFinanc and CodPeriodRemb are enumeration-backed wrappers. The remaining
    ''' fields are shared text, date, amount and rate wrappers that each stay Nothing when unused.
    ''' </summary>
    Public CodTypTx As ATContratConvCodTypTx
    Public NumContratCouv As Base_Texte30
    Public CodTypRisqFinanc As ATCodTypRisqFinanc
    Public NbEmpruntCouv As Base_Num5
    Public LibEmprCouv As Base_Texte100
    Public MtEmprCouv As Base_Montant
    Public CapitalRestDu As Base_Montant
    Public DtFinContrEmpr As Base_Date
    Public TypCouv As Base_Texte30
    Public NatContrCouv As Base_Texte100
    Public LibOrgCoContr As Base_Texte100
    Public DtDebContr As Base_Date
    Public DtFinCouv As Base_Date
    Public CodPeriodRemb As ATContratCouvCodPeriodRemb
    Public MtCommDiv As Base_Montant
    Public MtPrimePayee As Base_Montant
    Public MtPrimeRecue As Base_Montant
    Public IndexTxPaye As Base_Texte100
    ''' <summary>
    ''' Both rates, the one paid (TxTxPaye) and the one received (TxTxRecu), use Base_Taux_3deci, so
    ''' each is one Decimal attribute. For instance, 3.25D is written as V="3.25".
    ''' </summary>
    Public TxTxPaye As Base_Taux_3deci
    Public IndexTxRecu As Base_Texte100
    Public TxTxRecu As Base_Taux_3deci
    Public StuctureAvantCouv As ATContratCouvStuctureAvantCouv
    Public StuctureApresCouv As ATContratCouvStuctureApresCouv
    Public IndSousJacentAvantCouv As ATContratCouvIndSousJacentAvantCouv
    Public IndSousJacentApresCouv As ATContratCouvIndSousJacentApresCouv
    Public MtChaOrig As Base_Montant
    Public MtProdOrig As Base_Montant
    Public DureeContr As Base_Num4
    Public DtReglt As Base_Date
    Public MtMaxAutori_N As Base_Montant
    Public MtMaxAutoriEmprEnc_N As Base_Montant
    Public MtChaOrigPrimeAss As Base_Montant
    Public MtChaOrigPrimeCommi As Base_Montant
    Public MtPert As Base_Montant
    Public MtProf As Base_Montant
    Public MtPertProf As Base_Montant
    Public Champ_Editeur As Base_Texte100
End Class  'TContrat_Couv
'81
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodRegroup
    ''' <summary>
    ''' ATCodRegroup, ATTypOpBudgAnnexe and ATCodTypVentil serve only TVentilation within this file.
    ''' </summary>
    <XmlAttribute> Public V As ATCodRegroupV
End Class
'82
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATTypOpBudgAnnexe
    <XmlAttribute> Public V As ATTypOpBudgAnnexeV
End Class
'83
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypVentil
    <XmlAttribute> Public V As ATCodTypVentilV
End Class
'80
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TVentilation
    ''' <summary>
    ''' CodInvFonc and CodRD use the same wrapper types that TConsolidation uses. Changing those
    ''' wrappers affects both kinds of record.
    ''' </summary>
    Public CodTypVentil As ATCodTypVentil
    Public NomService As Base_Texte100
    Public CodInvFonc As ATCodInvFonc
    Public CodRD As ATCodRD
    ''' <summary>
    ''' The element is named after the field, TypOpBudg, not after its type ATTypOpBudgAnnexe.
    ''' </summary>
    Public TypOpBudg As ATTypOpBudgAnnexe
    Public CodRegroup As ATCodRegroup
    Public CodChapitre As Base_Texte30
    Public CodArticle As Base_Texte30
    Public LibCpte As Base_Texte100
    Public MtVentil As Base_Montant
    Public Champ_Editeur As Base_Texte100
End Class
'84
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TDette
    Public LibTypDette As Base_Texte100
    Public MtInitDette As Base_Montant
    Public MtDExerDette As Base_Montant
    Public MtRestDette As Base_Montant
    Public Champ_Editeur As Base_Texte100
End Class
'85
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TPersonnelSolde
    ''' <summary>
    ''' Job creations and removals are carried in the amount wrapper rather than an integer wrapper.
    ''' </summary>
    Public NbrCreatEmploi As Base_Montant
    Public NbrSupprEmploi As Base_Montant
    Public Champ_Editeur As Base_Texte100
End Class
'86
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_Num8
    ''' <summary>
    ''' Same Integer storage as Base_Num5. Both differ only in their XML type name, and neither
    ''' limits the number of digits.
    ''' </summary>
    <XmlAttribute> Public V As Integer
End Class
'87
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodMotifContrAgent
    <XmlAttribute> Public V As ATCodMotifContrAgentV
End Class
'88
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodSectAgentNonTitulaire
    <XmlAttribute> Public V As ATCodSectAgentNonTitulaireV
End Class
'89
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodSectAgentTitulaire
    <XmlAttribute> Public V As ATCodSectAgentTitulaireV
End Class
'90
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATNatureContrat
    <XmlAttribute> Public V As ATNatureContratV
End Class
'91
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodCatAgent
    <XmlAttribute> Public V As ATCodCatAgentV
End Class
'92
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypAgent
    <XmlAttribute> Public V As ATCodTypAgentV
End Class
'93
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TPersonnel
    ''' <summary>
    ''' Both the CodSectAgentTitulaire and CodSectAgentNonTitulaire fields are present, and nothing
    ''' here picks one from CodTypAgent. Leaving the one that does not apply as Nothing keeps its
    ''' element out of the output.
    ''' </summary>
    Public CodTypAgent As ATCodTypAgent
    Public EmploiGradeAgent As Base_Texte100
    Public CodCatAgent As ATCodCatAgent
    Public TempsComplet As Base_Booleen
    Public Permanent As Base_Booleen
    Public NatureContrat As ATNatureContrat
    Public LibelleNatureContrat As Base_Texte100
    Public CodSectAgentTitulaire As ATCodSectAgentTitulaire
    Public CodSectAgentNonTitulaire As ATCodSectAgentNonTitulaire
    Public RemunAgent As Base_Montant
    Public MtPrev6215 As Base_Montant
    Public IndiceAgent As Base_Texte50
    Public CodMotifContrAgent As ATCodMotifContrAgent
    Public LibMotifContrAgent As Base_Texte100
    Public EffectifBud As Base_Montant
    Public EffectifPourvu As Base_Montant
    ''' <summary>
    ''' EffectifTNC uses the Integer-backed Base_Num8, whereas EffectifBud and EffectifPourvu use
    ''' Base_Montant, so only this count is restricted to whole numbers.
    ''' </summary>
    Public EffectifTNC As Base_Num8
    Public Champ_Editeur As Base_Texte100
End Class
'94
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_Texte50
    ''' <summary>
    ''' V is a plain string, so this class checks no length. When V is Nothing the attribute is
    ''' omitted.
    ''' </summary>
    <XmlAttribute> Public V As String
End Class
'95
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypTitre
    <XmlAttribute> Public V As ATCodTypTitreV
End Class
'96
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypImmo
    <XmlAttribute> Public V As ATCodTypImmoV
End Class
'97
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodModalSorti
    <XmlAttribute> Public V As ATCodModalSortiV
End Class
'98
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodModalAcqui
    <XmlAttribute> Public V As ATCodModalAcquiV
End Class
'99
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodEntreeSorti
    <XmlAttribute> Public V As ATCodEntreeSortiV
End Class
'100
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodVariPatrim
    <XmlAttribute> Public V As ATCodVariPatrimV
End Class
'101
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TPatrimoine
    ''' <summary>
    ''' Acquisition fields and disposal fields share one class. A record fills the ones matching its
    ''' CodEntreeSorti and leaves the rest Nothing so they are not written.
    ''' </summary>
    Public CodVariPatrim As ATCodVariPatrim
    Public CodEntreeSorti As ATCodEntreeSorti
    Public CodModalAcqui As ATCodModalAcqui
    Public CodModalSorti As ATCodModalSorti
    Public CodTypImmo As ATCodTypImmo
    Public LibBien As Base_Texte100
    Public MtValAcquiBien As Base_Montant
    Public MtCumulAmortBien As Base_Montant
    Public MtAmortExer As Base_Montant
    Public DureeAmortBien As Base_Num4
    Public NumInventaire As Base_Texte30
    Public DtAcquiBien As Base_Date
    Public MtVNCBien0101 As Base_Montant
    Public MtVNCBien3112 As Base_Montant
    Public MtVNCBienSorti As Base_Montant
    Public MtPrixCessBienSorti As Base_Montant
    Public DtCessBienSorti As Base_Date
    Public CodTypTitre As ATCodTypTitre
    Public LibOrgPrisePartic As Base_Texte100
    Public DtDelib As Base_Date
    Public LibObserv As Base_Texte100
    Public Champ_Editeur As Base_Texte100
End Class
'102
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodNatOrgGroup
    <XmlAttribute> Public V As ATCodNatOrgGroupV
End Class
'103
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TOrganismeGroup
    ''' <summary>
    ''' CodModFinanc is free text in Base_Texte100, not an enumeration wrapper like CodNatOrgGroup.
    ''' </summary>
    Public CodNatOrgGroup As ATCodNatOrgGroup
    Public NomOrgGroup As Base_Texte100
    Public DtAdhGroup As Base_Date
    Public CodModFinanc As Base_Texte100
    Public MtFinancOrgGroup As Base_Montant
    Public Champ_Editeur As Base_Texte100
End Class
'104
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodNatEngOrganismeEng
    <XmlAttribute> Public V As ATCodNatEngOrganismeEngV
End Class
'105
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TOrganismeEng
    ''' <summary>
    ''' The element for CodNatEng is read and written through ATCodNatEngOrganismeEng. The other
    ''' fields are shared text, date and amount wrappers.
    ''' </summary>
    Public CodNatEng As ATCodNatEngOrganismeEng
    Public DtEng As Base_Date
    Public NatEng As Base_Texte100
    Public NomOrgEng As Base_Texte100
    Public RSOrgEng As Base_Texte100
    Public NatJurOrgEng As Base_Texte100
    Public MtOrgEng As Base_Montant
    Public Champ_Editeur As Base_Texte100
End Class
'106
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypBudAgreg
    <XmlAttribute> Public V As ATCodTypBudAgregV
End Class
'107
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class TConsolidation
    ''' <summary>
    ''' CodBudAnnex uses the string-backed Base_Alphanum2. SiretBudAnnexe uses the Base_Siret-Siren
    ''' type rather than Base_Siret.
    ''' </summary>
    Public CodTypBudAgreg As ATCodTypBudAgreg
    Public CodBudAnnex As Base_Alphanum2
    Public LibBudAnnex As Base_Texte100
    Public CodInvFonc As ATCodInvFonc
    Public CodRD As ATCodRD
    Public MtCredOuv As Base_Montant
    Public MtRealMandatTitre As Base_Montant
    Public RAR As Base_Montant
    Public SiretBudAnnexe As Base_SiretSiren
    Public Champ_Editeur As Base_Texte100
End Class
'108
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_Alphanum2
    ''' <summary>
    ''' String-backed with no length check in this class. When V is Nothing the attribute is
    ''' dropped.
    ''' </summary>
    <XmlAttribute> Public V As String
End Class
'108
<XmlType(TypeName:="Base_Siret-Siren", Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_SiretSiren
    ''' <summary>
    ''' A hyphen cannot appear in a Visual Basic class name, so TypeName supplies the XML type name
    ''' Base_Siret-Siren. It is used in generated schemas and xsi:type values, while the element
    ''' name still comes from the referencing field, such as SiretBudAnnexe.
    ''' </summary>
    <XmlAttribute> Public V As String
End Class
'109
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_Texte1
    ''' <summary>
    ''' Another string wrapper whose V attribute is omitted when Nothing.
    ''' </summary>
    <XmlAttribute> Public V As String
End Class
'110
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATOrigineRecette
    <XmlAttribute> Public V As ATOrigineRecetteV
End Class
'92
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_Taux
    ''' <summary>
    ''' Same Decimal storage as Base_Taux_3deci. Neither class rounds, so the two differ only in XML
    ''' type name.
    ''' </summary>
    <XmlAttribute> Public V As Decimal
End Class
'111
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_Montant_3deci
    ''' <summary>
    ''' Decimal-backed like the rate wrappers, with no rounding to three decimals applied here.
    ''' </summary>
    <XmlAttribute> Public V As Decimal
End Class
'112
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class Base_Gros_Pourcentage_3deci
    ''' <summary>
    ''' Also a plain Decimal. A value above 100, such as 250.5D, is stored and written unchanged as
    ''' V="250.5".
    ''' </summary>
    <XmlAttribute> Public V As Decimal
End Class
'113
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodTypeCarburant
    ''' <summary>
    ''' V is bound to ATCodTypeCarburantV, so only that enumeration's members serialize.
    ''' </summary>
    <XmlAttribute> Public V As ATCodTypeCarburantV
End Class
'114
<XmlType(Namespace:="http://www.minefi.gouv.fr/cp/demat/docbudgetaire")>
Public Class ATCodSousTypContrib
    ''' <summary>
    ''' V is bound to ATCodSousTypContribV and follows the same enumeration rules as the other coded
    ''' wrappers.
    ''' </summary>
    <XmlAttribute> Public V As ATCodSousTypContribV
End Class
