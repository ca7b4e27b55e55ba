''' <summary>
''' The three exports, each run once through Budget.exe as a child process, unattended.
''' </summary>
Public Class GeneratedExports
    ''' <summary>
    ''' xUnit builds this fixture once for GenerationTests, so each export is generated by one child
    ''' process and every test reads the same three documents; Generate fails the run when
    ''' Budget.exe does not end within 60 seconds.
    ''' </summary>
    Public ReadOnly Type1 As TDocumentBudgetaire = Generate(Data("type1"))
    Public ReadOnly Type3 As TDocumentBudgetaire = Generate(Data("type3"))
    Public ReadOnly Type6 As TDocumentBudgetaire = Generate(Data("type6"))
End Class

''' <summary>
''' The document that an unattended run writes, section by section, against
''' the values of the exports in data/.
''' </summary>
Public Class GenerationTests
    Implements IClassFixture(Of GeneratedExports)

    ''' <summary>
    ''' T holds the document of each export type and A its annexes, both taken once in the
    ''' constructor so that each test reads them directly.
    ''' </summary>
    Private ReadOnly T1, T3, T6 As TDocumentBudgetaire
    Private ReadOnly A1, A3, A6 As TAnnexes

    Public Sub New(exports As GeneratedExports)
        T1 = exports.Type1 : T3 = exports.Type3 : T6 = exports.Type6
        A1 = T1.Budget.Annexes : A3 = T3.Budget.Annexes : A6 = T6.Budget.Annexes
    End Sub

    <Fact>
    Public Sub AnUnattendedRunWritesTheWholeDocumentWithoutAMessage()
        ' Generate fails when Budget.exe waits on a message box instead of ending by itself.
        Assert.Equal("78", T1.VersionSchema.V)
        ' Reflection counts the public fields of TAnnexes that the type 1 document fills; 27 of
        ' them must be set.
        Assert.Equal(27, GetType(TAnnexes).GetFields().Count(Function(f) f.GetValue(A1) IsNot Nothing))
    End Sub

    <Fact>
    Public Sub HeaderDecisionAndGeneralInformationComeFromTheCollectivityAndExerciseLines()
        Assert.Equal("Commune de Verif", T1.EnTeteDocBudgetaire.LibelleColl.V)
        Assert.Equal("Tresorerie Verif", T1.EnTeteDocBudgetaire.LibellePoste.V)
        Assert.Equal("0750079", T1.EnTeteDocBudgetaire.IdPost.V)
        Assert.Equal("217500081", T1.EnTeteDocBudgetaire.IdColl.V)
        ' EnTeteBudget carries the establishment label, the INSEE code and the nomenclature, which
        ' RuleTests shows 14S, 14N and 14F of the exercise line all turning into
        ' M14-M14_COM_SUP3500.
        Dim head As TEnTeteBudget = T1.Budget.EnTeteBudget
        Assert.Equal("Budget principal Verif", head.LibelleEtab.V)
        Assert.Equal("75056", head.CodInseeColl.V)
        Assert.Equal("M14-M14_COM_SUP3500", head.Nomenclature.V)
        Dim bloc As TBlocBudget = T1.Budget.BlocBudget
        ' NatDec follows the decision type: type 1 gives Item01 with no NumDec, the DM of type 6
        ' gives Item02 with its number, and type 3 gives Item09.
        Assert.Equal(TNatDecV.Item01, bloc.NatDec.V)
        Assert.Null(bloc.NumDec)
        Assert.Equal(TNatDecV.Item02, T6.Budget.BlocBudget.NatDec.V)
        Assert.Equal("DM2026-01", T6.Budget.BlocBudget.NumDec.V)
        Assert.Equal(TNatDecV.Item09, T3.Budget.BlocBudget.NatDec.V)
        Assert.Equal("2026", bloc.Exer.V)
        ' FcIa is the nature that RuleTests gets from an operating vote C and an investment vote
        ' A.
        Assert.Equal(TNatVoteV.FcIa, bloc.NatVote.V)
        ' Both decision dates and the header's DteStr are the day of the run, not values of the
        ' export.
        Assert.Equal(Date.Today, bloc.DteDec.V)
        Assert.Equal(Date.Today, bloc.DteDecEx.V)
        Assert.Equal(Date.Today, T1.EnTeteDocBudgetaire.DteStr.V)
        Assert.Equal(ATCodTypBudV.P, bloc.CodTypBud.V)
        ' ToDictionary throws on a repeated code, so this also requires each general information
        ' code to appear once; the values are text with a point as the decimal separator.
        Dim info = T1.Budget.InformationsGenerales.ToDictionary(Function(i) i.Code, Function(i) i.V)
        Assert.Equal("1818", info("PopTot"))
        Assert.Equal("57.5", info("MoyNatFisc"))
        Assert.Equal("71.5", info("MoyNatEncDetteRecFonc"))
    End Sub

    <Fact>
    Public Sub EachBudgetLineWithAnAmountForTheTypeGivesALigneBudget()
        Dim lines As TLigneBudget() = T1.Budget.LigneBudget
        ' The natures come out in the order of the BUD lines in the export.
        Assert.Equal({"6061", "7311", "2313", "2315", "66112", "4581", "2041", "2804"}, lines.Select(Function(l) l.Nature.V))
        Assert.Equal(TCodRDV.R, lines(1).CodRD.V)
        ' As RuleTests traces, type 1 takes MtBudgPrec, MtPropNouv with MtPrev, MtRARPrec and
        ' CredOuv from different columns of one line; type 3 takes MtReal and MtRAR3112 instead,
        ' and type 6 takes MtBudgPrec and MtPropNouv from other columns.
        Assert.Equal(12201.51D, lines(0).MtBudgPrec.V)
        Assert.Equal(11001.51D, lines(0).MtPropNouv.V)
        Assert.Equal(11001.51D, lines(0).MtPrev.V)
        Assert.Equal(11301.51D, lines(0).MtRARPrec.V)
        Assert.Equal(12301.51D, lines(0).CredOuv.V)
        Assert.Equal(12001.51D, T3.Budget.LigneBudget(0).MtReal.V)
        Assert.Equal(12401.51D, T3.Budget.LigneBudget(0).MtRAR3112.V)
        Assert.Equal(12701.51D, T6.Budget.LigneBudget(0).MtBudgPrec.V)
        Assert.Equal(11201.51D, T6.Budget.LigneBudget(0).MtPropNouv.V)
    End Sub

    <Fact>
    Public Sub TheSommaireMarksTheCodesOfTheSomLine()
        ' present keeps the codes whose Present flag is set, in sommaire order rather than sorted,
        ' as the type 6 list ending in I-A, II-A2 and III-B3 shows.
        Dim present = Function(d As TDocumentBudgetaire) d.Budget.Annexes.DATA_SOMMAIRE.Where(Function(s) s.Present.V).Select(Function(s) s.CodeAnnexe.V)
        ' The sommaire holds 39 entries for the type 1 export and 51 for types 3 and 6, whichever
        ' of them are present.
        Assert.Equal(39, A1.DATA_SOMMAIRE.Length)
        Assert.Equal({"IV-A1", "IV-A2.1", "IV-A2.3", "IV-A3", "IV-B1.1", "IV-C1", "IV-D2"}, present(T1))
        Assert.Equal(51, A3.DATA_SOMMAIRE.Length)
        Assert.Equal({"IV-A1", "IV-A2.2", "IV-A7.3.1", "IV-A10.1", "IV-B3", "IV-C3.6", "IV-D2"}, present(T3))
        Assert.Equal(51, A6.DATA_SOMMAIRE.Length)
        Assert.Equal({"IV-A1", "IV-A2.1", "IV-A3", "IV-D2", "I-A", "II-A2", "III-B3"}, present(T6))
    End Sub

    <Fact>
    Public Sub LoansDebtAndTreasuryComeFromTheA2AndB1Records()
        ' Two A2_1, two A2_3, two A2_4, two A2_5, two A2_6, two A2_8 of three, two A2_9, two B1_1, two B1_2.
        Dim loans As TEmprunt() = A1.DATA_EMPRUNT
        ' In order, indexes 0-1 are A2_1, 2-3 A2_3, 4-5 A2_4, 6-7 A2_5, 8-9 A2_6, 10-11 A2_8,
        ' 12-13 A2_9, 14-15 B1_1 and 16-17 B1_2, which gives 18 loans.
        Assert.Equal(18, loans.Length)
        Assert.Equal("A2_1.1.2", loans(0).LibOrgaPreteur.V)
        Assert.Equal(ATCodTypPreteurV.Item01, loans(0).CodTypPreteur.V)
        Assert.Equal(30401.51D, loans(0).MtCapitalRestDu_01_01.V)
        ' The same amount lands in MtCapitalRestDu_01_01 for type 1 but in MtCapitalRestDu_31_12
        ' for type 3.
        Assert.Equal(30401.51D, A3.DATA_EMPRUNT(0).MtCapitalRestDu_31_12.V)
        Assert.Equal("A2_3.1.1", loans(2).NumContrat.V)
        Assert.Equal("A2_4.1.1", loans(4).NumContrat.V)
        Assert.Equal("A2_5.1.1", loans(6).NumContrat.V)
        Assert.Equal("A2_6.1.1", loans(8).NumContrat.V)
        Assert.Equal(ATStructEmpruntV.A, loans(10).StructureDtVote.V)
        Assert.Equal("A2_9.2.1", loans(13).NumContrat.V)
        Assert.Equal("B1_1.1.3", loans(14).NomBenefEmprGaranti.V)
        Assert.Equal(ATCodTypEmpruntV.Item10, loans(17).CodTypEmpr.V)
        Assert.Equal(300102.52D, loans(17).TotGarEchoirExer.V)
        Assert.Equal({"A2_20.1.1", "A2_20.2.1"}, A1.DATA_DETTE.Select(Function(d) d.LibTypDette.V))
        Assert.Equal(40201.51D, A1.DATA_DETTE(0).MtInitDette.V)
        ' CodArticle is an enum, so ToString gives its member names.
        Assert.Equal({"Item5191", "Item51921"}, A1.DATA_TRESORERIE.Select(Function(t) t.CodArticle.V.ToString()))
        Assert.Equal(90301.51D, A1.DATA_TRESORERIE(0).MtMaxAutori.V)
    End Sub

    <Fact>
    Public Sub AmortisationMethodsAndProvisionsComeFromA3A4AndA5()
        Assert.Equal({"A3.1.1", "A3.2.1"}, A1.DATA_AMORTISSEMENT_METHODE.Select(Function(a) a.LibBienAmort.V))
        ' DureeBienAmort is a number, read from the second A3 record.
        Assert.Equal(10, A1.DATA_AMORTISSEMENT_METHODE(1).DureeBienAmort.V)
        Dim info = T1.Budget.InformationsGenerales.ToDictionary(Function(i) i.Code, Function(i) i.V)
        Assert.Equal("120509.59", info("MtAmort1An"))
        ' The deliberation date of the one-year amortisation is kept as text among the general
        ' informations, not as a Date.
        Assert.Equal("03/09/1962", info("DtDelibAmort1An"))
        ' Two A4 records come before two A5 records in DATA_PROVISION; CodTypTabProv tells them
        ' apart, E for the first A4 and L for the first A5.
        Assert.Equal({"A4.1.1", "A4.2.1", "A5.1.1", "A5.2.1"}, A1.DATA_PROVISION.Select(Function(p) p.LibNatProv.V))
        Assert.Equal(ATCodTypTabProvV.E, A1.DATA_PROVISION(0).CodTypTabProv.V)
        Assert.Equal(ATCodTypProvV.S, A1.DATA_PROVISION(1).CodTypProv.V)
        Assert.Equal(ATCodTypTabProvV.L, A1.DATA_PROVISION(2).CodTypTabProv.V)
        Assert.Equal(140201.51D, A1.DATA_PROVISION(2).MtProvExer.V)
        ' A5's field 6 is the opening balance up to type 2 and for DMs, the total to constitute
        ' for types 3 and 4; field 4 is the reversal.
        Assert.Equal(140601.51D, A1.DATA_PROVISION(2).MtProvConstit_01_01_N.V)
        ' The one A5 field goes to exactly one of the two members: type 1 leaves
        ' MtTotalProvAConstit Nothing, and type 3 leaves MtProvConstit_01_01_N Nothing.
        Assert.Null(A1.DATA_PROVISION(2).MtTotalProvAConstit)
        Assert.Equal(140601.51D, A3.DATA_PROVISION(2).MtTotalProvAConstit.V)
        Assert.Null(A3.DATA_PROVISION(2).MtProvConstit_01_01_N)
        Assert.Equal(140401.51D, A3.DATA_PROVISION(2).MtProvRepr.V)
    End Sub

    <Fact>
    Public Sub BreakdownsComeFromTheA7AndA11RecordsAndA73OnlyAboveType2()
        ' The A7 breakdowns come in the order A711, A712, A721, A722, two records each, followed
        ' by the two A11 records.
        Assert.Equal({"A711.1.6", "A711.2.6", "A712.1.6", "A712.2.6", "A721.1.6", "A721.2.6", "A722.1.6", "A722.2.6", "A11.1.2", "A11.2.2"},
                     A1.DATA_VENTILATION.Select(Function(v) v.CodArticle.V))
        Assert.Equal("Service eau et assainissement", A1.DATA_VENTILATION(0).NomService.V)
        Assert.Equal(ATCodRegroupV.Item01, A1.DATA_VENTILATION(4).CodRegroup.V)
        Assert.Equal(150801.51D, A1.DATA_VENTILATION(0).MtVentil.V)
        ' Types 3 and 6 have 14 entries; the four extra ones are A73 records, which begin at index
        ' 8 right after the A72 ones.
        Assert.Equal(14, A3.DATA_VENTILATION.Length)
        Assert.Equal("A731.1.6", A3.DATA_VENTILATION(8).CodArticle.V)
        Assert.Equal(ATCodRegroupV.Item03, A3.DATA_VENTILATION(8).CodRegroup.V)
        Assert.Equal(ATCodRegroupV.Item20, A3.DATA_VENTILATION(10).CodRegroup.V)
        Assert.Equal(14, A6.DATA_VENTILATION.Length)
    End Sub

    <Fact>
    Public Sub ChargesThirdPartiesAndAssetsComeFromA8A9AndA10()
        Assert.Equal({"A8.1.2", "A8.2.2"}, A1.DATA_CHARGE.Select(Function(c) c.NatDepTransf.V))
        Assert.Equal(ATCodTypeChargeV.Item02, A1.DATA_CHARGE(1).CodTypeCharge.V)
        Assert.Equal(210401.51D, A1.DATA_CHARGE(0).MtDepTransf.V)
        Assert.Equal("A9.1.9", A1.DATA_TIERS(0).CodChapitre.V)
        ' For type 1, MtRealExer is 0 and the amount sits in MtCredOuv; type 3 puts that same
        ' amount in MtRealExer, adds MtCumulReal and reads the chapter code from another field.
        Assert.Equal(0D, A1.DATA_TIERS(0).MtRealExer.V)
        Assert.Equal(220701.51D, A1.DATA_TIERS(0).MtCredOuv.V)
        Assert.Equal("A9.1.12", A3.DATA_TIERS(0).CodChapitre.V)
        Assert.Equal(220701.51D, A3.DATA_TIERS(0).MtRealExer.V)
        Assert.Equal(221001.51D, A3.DATA_TIERS(0).MtCumulReal.V)
        ' A10 records of kinds 1, 2, 4 and 5 feed DATA_PATRIMOINE in that order, two each; the
        ' A10_2 entries are marked S and carry MtPrixCessBienSorti.
        Assert.Equal({"A10_1.1.2", "A10_1.2.2", "A10_2.1.2", "A10_2.2.2", "A10_4.1.2", "A10_4.2.2", "A10_5.1.2", "A10_5.2.2"},
                     A1.DATA_PATRIMOINE.Select(Function(p) p.LibBien.V))
        Assert.Equal(ATCodEntreeSortiV.S, A1.DATA_PATRIMOINE(2).CodEntreeSorti.V)
        Assert.Equal(ATCodVariPatrimV.Item02, A1.DATA_PATRIMOINE(4).CodVariPatrim.V)
        Assert.Equal(240701.51D, A1.DATA_PATRIMOINE(2).MtPrixCessBienSorti.V)
    End Sub

    <Fact>
    Public Sub EuropeanFundsComeFromA12()
        Dim funds As TFondEuropeen() = A1.DATA_FOND_EUROPEEN
        ' Each of the five A12 records gives one fund, in export order, and DtAcquit is parsed
        ' into a Date.
        Assert.Equal({"A12.1.7", "A12.2.7", "A12.3.7", "A12.4.7", "A12.5.7"}, funds.Select(Function(f) f.LibFondsEuropeen.V))
        Assert.Equal("A12.1.2", funds(0).CodArticle.V)
        Assert.Equal("A12.2.4", funds(1).CodArticle.V)
        Assert.Equal("A12.3.4", funds(2).LibEmetteurs.V)
        Assert.Equal(New Date(1978, 3, 5), funds(2).DtAcquit.V)
        Assert.Equal(ATCodDestFondsV.Item02, funds(3).CodDestFonds.V)
        Assert.Equal(280605.55D, funds(4).MtFond.V)
    End Sub

    <Fact>
    Public Sub CommitmentsComeFromTheB1B2AndB3Records()
        ' B1_3 records fill DATA_CREDIT_BAIL, B1_4 DATA_PPP, B1_5 DATA_AUTRE_ENGAGEMENT, B1_7
        ' DATA_CONCOURS, B2_1 DATA_APCP and B3 DATA_RECETTE_AFFECTEE, with two records each and
        ' three for B3.
        Assert.Equal({"B1_3.1.3", "B1_3.2.3"}, A1.DATA_CREDIT_BAIL.Select(Function(c) c.NatBienContr.V))
        Assert.Equal(ATTypContrCredBailV.I, A1.DATA_CREDIT_BAIL(1).CodTypContr.V)
        Assert.Equal({"B1_4.1.1", "B1_4.2.1"}, A1.DATA_PPP.Select(Function(p) p.LibContr.V))
        Assert.Equal(320501.51D, A1.DATA_PPP(0).MtTotContr.V)
        Assert.Equal({"B1_5.1.3", "B1_5.2.3"}, A1.DATA_AUTRE_ENGAGEMENT.Select(Function(e) e.NatEng.V))
        Assert.Equal(ATCodArticleAutresEngV.Item8028, A1.DATA_AUTRE_ENGAGEMENT(1).CodArticle.V)
        Assert.Equal({"B1_7.1.3", "B1_7.2.3"}, A1.DATA_CONCOURS.Select(Function(c) c.LibOrgaBenef.V))
        Assert.Equal(340501.51D, A1.DATA_CONCOURS(0).MtSubv.V)
        ' For type 3, the beneficiary label comes from another field of B1_7 than for type 1.
        Assert.Equal({"B1_7.1.1", "B1_7.2.1"}, A3.DATA_CONCOURS.Select(Function(c) c.LibOrgaBenef.V))
        Assert.Equal(ATCodNatJurBenefV.U3, A3.DATA_CONCOURS(1).CodNatJurBenefCA.V)
        Assert.Equal({"B2_1.1.1", "B2_1.2.1"}, A1.DATA_APCP.Select(Function(a) a.LibAutori.V))
        Assert.Equal(350701.51D, A1.DATA_APCP(0).MtCredAFinanc_NPlus1.V)
        ' The amount that type 1 puts in MtCredAFinanc_NPlus1 goes to MtCPReal for type 3.
        Assert.Equal(350701.51D, A3.DATA_APCP(0).MtCPReal.V)
        Dim receipts As TRecetteAffectee() = A1.DATA_RECETTE_AFFECTEE
        Assert.Equal({"B3.1.6", "B3.2.6", "B3.3.6"}, receipts.Select(Function(r) r.LibRAffect.V))
        ' Each of the three receipts is checked on a different amount member.
        Assert.Equal({360401.51D, 360402.52D, 360403.53D}, {receipts(0).MtRAE0101.V, receipts(1).MtR.V, receipts(2).MtD.V})
    End Sub

    <Fact>
    Public Sub StaffComesFromThePerAndPersRecords()
        Dim staff As TPersonnel() = A1.DATA_PERSONNEL
        ' The first and third PER records give four entries each and the second gives three, which
        ' RuleTests ties to the sector; each PERS record gives one.
        Assert.Equal({"PER.1.1", "PER.1.1", "PER.1.1", "PER.1.1", "PER.2.1", "PER.2.1", "PER.2.1",
                      "PER.3.1", "PER.3.1", "PER.3.1", "PER.3.1", "PERS.1.2", "PERS.2.2"}, staff.Select(Function(p) p.EmploiGradeAgent.V))
        ' The four entries of the first PER record carry different figures of it: EffectifBud on
        ' the first two and EffectifPourvu on the next two.
        Assert.Equal({31D, 41D}, {staff(0).EffectifBud.V, staff(1).EffectifBud.V})
        Assert.Equal({61D, 71D}, {staff(2).EffectifPourvu.V, staff(3).EffectifPourvu.V})
        Assert.Equal(ATCodSectAgentTitulaireV.X, staff(7).CodSectAgentTitulaire.V)
        Assert.Equal(380601.51D, staff(11).RemunAgent.V)
        Assert.Equal(ATCodMotifContrAgentV.Item3a, staff(11).CodMotifContrAgent.V)
        Assert.Equal("Contrat de projet", staff(12).LibelleNatureContrat.V)
    End Sub

    <Fact>
    Public Sub TrainingBodiesAndConsolidationComeFromTheCRecords()
        ' C1_2 fills DATA_FORMATION, C2 DATA_ORGANISME_ENG, C3_1 DATA_ORGANISME_GROUP and C3_2
        ' DATA_ETAB_SERVICE, two records each.
        Assert.Equal({"C1_2.1.1", "C1_2.2.1"}, A1.DATA_FORMATION.Select(Function(f) f.NomElu.V))
        Assert.Equal({"C2.1.1", "C2.2.1"}, A1.DATA_ORGANISME_ENG.Select(Function(o) o.NatEng.V))
        Assert.Equal(ATCodNatEngOrganismeEngV.Item99, A1.DATA_ORGANISME_ENG(1).CodNatEng.V)
        Assert.Equal({"C3_1.1.1", "C3_1.2.1"}, A1.DATA_ORGANISME_GROUP.Select(Function(o) o.NomOrgGroup.V))
        Assert.Equal(ATCodNatOrgGroupV.Item09, A1.DATA_ORGANISME_GROUP(0).CodNatOrgGroup.V)
        Assert.Equal({"C3_2.1.2", "C3_2.2.2"}, A1.DATA_ETAB_SERVICE.Select(Function(e) e.LibEtab.V))
        Assert.True(A1.DATA_ETAB_SERVICE(0).IndicTVAEtab.V)
        Dim consolidation As TConsolidation() = A1.DATA_CONSOLIDATION
        ' DATA_CONSOLIDATION has three entries and FLUX_CROISES two, built by the M14BP.C3_5 and
        ' C3_6 functions that RuleTests calls directly.
        Assert.Equal({430101.51D, 430102.52D, 430103.53D}, consolidation.Select(Function(c) c.MtCredOuv.V))
        Assert.Equal("21750080000123", consolidation(0).SiretBudAnnexe.V)
        Assert.Equal(ATCodTypBudAgregV.Item04, consolidation(1).CodTypBudAgreg.V)
        Assert.Equal({440101.51D, 440102.52D}, A1.FLUX_CROISES.Select(Function(f) f.MtCredOuv.V))
        Assert.Equal(ATCodTypFluxV.Item02, A1.FLUX_CROISES(1).CodTypFlux.V)
    End Sub

    <Fact>
    Public Sub TaxationComesFromD1()
        Dim taxes As TFiscalite() = A1.DATA_FISCALITE
        ' The three D1 records give one tax each; RuleTests maps sub-type codes 3, 4 and 99 to
        ' Item03, Item08 and Item99.
        Assert.Equal({"D1.1.2", "D1.2.2", "D1.3.2"}, taxes.Select(Function(t) t.LibTaxe.V))
        Assert.Equal({"Item02", "Item08", "Item99"}, taxes.Select(Function(t) t.CodSousTypContrib.V.ToString()))
        Assert.Equal(450301.51D, taxes(0).MtBaseNotif.V)
        Assert.Equal(8.15D, taxes(0).TxVariProd.V)
    End Sub

    <Fact>
    Public Sub TheVoteAndTheSignatoriesComeFromSignAndSitr()
        Dim vote As TSignature = A1.DATA_SIGNATURE.SIGNATURE
        Assert.Equal({29, 25, 24, 20, 3, 1}, {vote.NbrMembExer.V, vote.NbrMembPresent.V, vote.NbrSuffExprime.V, vote.NbrVotePour.V, vote.NbrVoteContre.V, vote.NbrVoteAbstention.V})
        Assert.Equal(New Date(1996, 1, 7), vote.DtConvoc.V)
        Assert.Equal("Salle du conseil", vote.LibPresentLieu.V)
        Assert.Equal("SIGN.1.16", vote.LibDelibPar.V)
        ' The signatories keep the order of their fields in the SITR record.
        Assert.Equal({"Maire Dupont", "Adjoint Martin", "Adjoint Durand"}, A1.DATA_SIGNATAIRE.Select(Function(s) s.Signataire.V))
    End Sub
End Class
