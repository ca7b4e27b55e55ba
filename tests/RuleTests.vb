''' <summary>
''' The rules that the generation rests on: those of TrfBudget through the form, and those of the
''' M14BP functions called in process as TrfBudget calls them.
''' </summary>
Public Class RuleTests

    ''' <summary>
    ''' The parameter, collectivity and exercise lines of the type 1 export, for the decision type
    ''' and with the unattended flag off, then body.
    ''' </summary>
    Private Shared Function Export(type As Integer, ParamArray body As String()) As String()
        ' Only the first three lines of the type 1 export are kept, so body alone supplies the BUD
        ' and annex records; the parameter line gets the decision type in field 3 and 0 in field
        ' 5.
        Dim lines As String() = Data("type1")
        Return {WithField(WithField(lines(0), 3, CStr(type)), 5, "0"), lines(1), lines(2)}.Concat(body).ToArray()
    End Function

    ''' <summary>
    ''' Valider on the form over the export, with a DM number typed in where the box is empty.
    ''' </summary>
    Private Shared Function Validate(lines As String()) As TDocumentBudgetaire
        ' Validate requires exactly the success message, so an export that any rule refuses fails
        ' here instead of returning a document.
        Dim run = ShowForm(lines,
            Sub(form)
                ' Types 5 and 6 are refused without a DM number, so one is typed only when the box
                ' is empty, and the check on NumDec then expects DM-7.
                If form.NoDM.Text = "" Then form.NoDM.Text = "DM-7"
                form.Valider.PerformClick()
            End Sub)
        Assert.Equal({"Fichier généré . Mémorisé dans C:\tmp\Budget.xml"}, run.Messages)
        Return run.Document()
    End Function

    ''' <summary>
    ''' Calls an M14BP function on the first record of the tag in the type 1 export, with field n
    ''' set to value, as TrfBudget calls it.
    ''' </summary>
    Private Shared Function Annex(Of T)(annexFunction As Func(Of Object), tag As String, n As Integer, value As String) As T
        Dim lines As String() = Data("type1")
        ' The M14BP functions read the parsed parameter, exercise and current record from startBud
        ' fields, so all three are set before each call; the tests run one at a time, as Harness
        ' makes them.
        startBud.elementPar = Split(lines(0), "|")
        startBud.elementExe = Split(lines(2), "|")
        ' The trailing bar stops a tag from matching the records of a longer tag that begins with
        ' it.
        startBud.element = Split(WithField(lines.First(Function(l) l.StartsWith(tag & "|")), n, value), "|")
        Return CType(annexFunction(), T)
    End Function

    ''' <summary>
    ''' A BUD line of 36 fields, with the nature and the given fields set, the other amounts at
    ''' zero and no operation.
    ''' </summary>
    Private Shared Function Bud(nature As String, ParamArray fields As String()) As String
        ' Every field starts as a zero amount with a comma decimal separator; fields 26, 28 and 29
        ' are emptied, so the line has no operation or label unless given, and the 011 of field 3
        ' is what ContNat takes for an ordinary account.
        Dim line As String() = Enumerable.Repeat("0,00", 36).ToArray()
        line(0) = "BUD" : line(1) = "D" : line(2) = nature : line(3) = "011" : line(4) = "0"
        line(25) = "020" : line(26) = "" : line(28) = "" : line(29) = ""
        ' fields alternates column number and value, so Bud("6061", "10", "1,00") puts 1,00 in
        ' column 10.
        For i As Integer = 0 To fields.Length - 1 Step 2
            line(CInt(fields(i))) = fields(i + 1)
        Next
        Return Join(line, "|")
    End Function

    Private Shared Function LigneBudget(par As String, line As String) As TLigneBudget
        ' In the par strings, field 1 is the budget kind, field 3 the decision type, field 5 the
        ' flag and field 6 the family that the M04 test switches.
        startBud.elementPar = Split(par, "|")
        startBud.elementExe = Split(Data("type1")(2), "|")
        startBud.element = Split(line, "|")
        Return M14BP.LignePlanComptable()
    End Function

    <Fact>
    Public Sub NatDecIs01For1And03For2And09For3And4And02WithTheDmNumberFor5And6()
        ' natures(type - 1) is the expected NatDec: type 2 gives Item03, and types 3 and 4 give
        ' Item09.
        Dim natures = {TNatDecV.Item01, TNatDecV.Item03, TNatDecV.Item09, TNatDecV.Item09, TNatDecV.Item02, TNatDecV.Item02}
        For type As Integer = 1 To 6
            Dim bloc As TBlocBudget = Validate(Export(type)).Budget.BlocBudget
            Assert.Equal(natures(type - 1), bloc.NatDec.V)
            ' NumDec?.V is Nothing when NumDec is unset, which the test requires for types 1 to 4.
            Assert.Equal(If(type >= 5, "DM-7", Nothing), bloc.NumDec?.V)
        Next
    End Sub

    <Fact>
    Public Sub NomenclatureAndNatFoncFollowTheExerciseCode()
        ' Field 2 of the exercise line carries the code; 14S, 14N and 14F share one nomenclature,
        ' and 49P and 49M both give M4-M4.
        Dim expected As New Dictionary(Of String, String) From {
            {"14I", "M14-M14_COM_INF500"}, {"14M", "M14-M14_COM_500_3500"}, {"14S", "M14-M14_COM_SUP3500"},
            {"14N", "M14-M14_COM_SUP3500"}, {"14F", "M14-M14_COM_SUP3500"}, {"14C", "M14-M14_CCAS_INF3500"},
            {"14D", "M14-M14_CCAS_SUP3500"}, {"49P", "M4-M4"}, {"49M", "M4-M4"}, {"14X", "M14-M14_CE"}}
        For Each code In expected
            Dim lines As String() = Export(1)
            lines(2) = WithField(lines(2), 2, code.Key)
            Dim budget As TBudget = Validate(lines).Budget
            Assert.Equal(code.Value, budget.EnTeteBudget.Nomenclature.V)
            ' String.Contains on "14S 14N 14F 14D" picks the four codes whose NatFonc is Item3,
            ' and every other code gives Item1.
            Assert.Equal(If("14S 14N 14F 14D".Contains(code.Key), TNatFoncV.Item3, TNatFoncV.Item1), budget.BlocBudget.NatFonc.V)
        Next
    End Sub

    <Fact>
    Public Sub NatVoteFollowsTheOperatingAndInvestmentVotes()
        For Each vote In {({"C", "C"}, TNatVoteV.FcIc), ({"A", "C"}, TNatVoteV.FaIc), ({"C", "A"}, TNatVoteV.FcIa), ({"A", "A"}, TNatVoteV.FaIa)}
            Dim lines As String() = Export(1)
            lines(2) = WithField(WithField(lines(2), 8, vote.Item1(0)), 7, vote.Item1(1))
            Assert.Equal(vote.Item2, Validate(lines).Budget.BlocBudget.NatVote.V)
        Next
    End Sub

    <Fact>
    Public Sub ABudLineIsKeptWhenOneAmountOfItsDecisionTypeIsNotZero()
        ' Columns 5 to 24, 27, 30 and 31 each get a line of their own, with 1,00 only in that
        ' column and a nature of 6000 plus the column, so column 10 gives 6010.
        Dim columns As Integer() = Enumerable.Range(5, 20).Concat({27, 30, 31}).ToArray()
        Dim body As String() = columns.Select(Function(c) Bud(CStr(6000 + c), CStr(c), "1,00")).ToArray()
        ' kept(type - 1) lists the columns whose line survives: for type 1 only columns 10, 13, 22
        ' and 23 count, and types 5 and 6 share one set of nine.
        Dim kept = {({10, 13, 22, 23}), ({10, 11, 13, 21, 22}), ({5, 13, 20, 23, 24}), ({5, 13, 20, 23, 24}),
                    ({5, 10, 11, 12, 13, 20, 23, 27, 30}), ({5, 10, 11, 12, 13, 20, 23, 27, 30})}
        For type As Integer = 1 To 6
            Dim lines As TLigneBudget() = Validate(Export(type, {"SOM|"}.Concat(body).ToArray())).Budget.LigneBudget
            Assert.Equal(kept(type - 1).Select(Function(c) CStr(6000 + c)), lines.Select(Function(l) l.Nature.V))
        Next
    End Sub

    <Fact>
    Public Sub LignePlanComptableTakesTheAmountsOfTheDecisionType()
        ' Each selected column holds its own number as amount, column 22 holding 22,00, so each
        ' expected amount names the column it was read from.
        Dim line As String = Bud("6061", Enumerable.Range(5, 27).Where(Function(c) c < 25 Or c = 27 Or c > 29).SelectMany(Function(c) {CStr(c), c & ",00"}).ToArray())
        ' MtBudgPrec, MtPropNouv, MtPrev, MtReal and MtRAR3112, by decision type.
        Dim expected As Object()() = {
            New Object() {22D, 10D, 10D, Nothing, Nothing}, New Object() {21D, 11D, 11D, Nothing, Nothing},
            New Object() {Nothing, Nothing, Nothing, 20D, 24D}, New Object() {Nothing, Nothing, Nothing, 20D, 5D},
            New Object() {27D, 12D, 12D, 27D, 5D}, New Object() {27D, 12D, 12D, Nothing, Nothing}}
        ' Trace for type 1: MtBudgPrec comes from column 22, and MtPropNouv and MtPrev from column
        ' 10; type 4 differs from type 3 only by reading MtRAR3112 from column 5 instead of 24,
        ' and type 6 drops the MtReal and MtRAR3112 of type 5.
        For type As Integer = 1 To 6
            Dim ligne As TLigneBudget = LigneBudget("PAR|2|X|" & type & "||0|M14", line)
            Assert.Equal(expected(type - 1), New Object() {ligne.MtBudgPrec?.V, ligne.MtPropNouv?.V, ligne.MtPrev?.V, ligne.MtReal?.V, ligne.MtRAR3112?.V})
            ' MtRARPrec and CredOuv come from columns 13 and 23 whatever the type.
            Assert.Equal({13D, 23D}, {ligne.MtRARPrec.V, ligne.CredOuv.V})
            ' MtPrev repeats the proposed amount only for budget kind 2 of field 1, but always for type 6.
            Assert.Equal(type = 6, LigneBudget("PAR|1|X|" & type & "||0|M14", line).MtPrev IsNot Nothing)
        Next
    End Sub

    <Fact>
    Public Sub ThirdPartyAccountsKeepTheirRootAsNatureAndTheRestAsOpeCpteTiers()
        ' For these six roots, an account made of the root plus a suffix keeps the root as Nature,
        ' the full account as ContNat and the suffix as OpeCpteTiers, which is "0" when there is
        ' no suffix.
        For Each root In {"4541", "4542", "4561", "4562", "4581", "4582"}
            Dim ligne As TLigneBudget = LigneBudget("PAR|2|X|1||0|M14", Bud(root & "012"))
            Assert.Equal({root, root & "012", "012"}, {ligne.Nature.V, ligne.ContNat.V, ligne.OpeCpteTiers.V})
            Assert.Equal("0", LigneBudget("PAR|2|X|1||0|M14", Bud(root)).OpeCpteTiers.V)
        Next
        ' 4543 is not among the roots, so the full account stays the Nature, ContNat takes the 011
        ' of field 3 and no OpeCpteTiers is set.
        Dim other As TLigneBudget = LigneBudget("PAR|2|X|1||0|M14", Bud("4543012"))
        Assert.Equal({"4543012", "011"}, {other.Nature.V, other.ContNat.V})
        Assert.Null(other.OpeCpteTiers)
    End Sub

    <Fact>
    Public Sub OperationAmountsAndTheIcneOf66112GoInMtSup()
        ' Each MtSup entry is formatted with the invariant culture, so the assertions compare
        ' point decimals; a line without MtSup gives Nothing.
        Dim supplements = Function(line As String) LigneBudget("PAR|2|X|1||0|M14", line).MtSup?.Select(Function(s) String.Format(Globalization.CultureInfo.InvariantCulture, "{0}={1}", s.Code, s.V))
        ' For 66112, ICNE and ICNEPrec appear although the BUD line holds none of those values;
        ' operation type 1 in field 28 adds MtOpeCumul from column 31 only when that column is not
        ' zero.
        Assert.Equal({"MtOpeCumul=31.00", "ICNE=1313.13", "ICNEPrec=1414.14"}, supplements(Bud("66112", "26", "OP1", "28", "1", "31", "31,00")))
        Assert.Equal({"ICNE=1313.13", "ICNEPrec=1414.14"}, supplements(Bud("66112", "26", "OP1", "28", "1")))
        ' Operation type 2 reports column 10 as MtOpeInfo, and with every amount at zero the 2315
        ' line has no MtSup at all.
        Assert.Equal({"MtOpeInfo=10.00"}, supplements(Bud("2315", "26", "OP1", "28", "2", "10", "10,00")))
        Assert.Null(supplements(Bud("2315", "26", "OP1", "28", "2")))
        ' With fields 26 and 28 empty, the line still gets TypOpe=2 in CaracSup, and the label in
        ' field 29 does not become LibCpte.
        Dim without As TLigneBudget = LigneBudget("PAR|2|X|1||0|M14", Bud("2315", "10", "10,00", "29", "Label"))
        Assert.Equal("TypOpe=2", without.CaracSup.Single().Code & "=" & without.CaracSup.Single().V)
        Assert.Null(without.LibCpte)
        Assert.Null(without.MtSup)
    End Sub

    <Fact>
    Public Sub TheSommaireOfAnM04ExportUsesTheM04Tables()
        ' Setting field 6 of the parameter line to M04 switches the sommaire to its M04 tables.
        Dim m04 = Function(type As Integer, som As String)
                      Dim lines As String() = Export(type, som)
                      lines(0) = WithField(lines(0), 6, "M04")
                      Return Validate(lines).Budget.Annexes.DATA_SOMMAIRE
                  End Function
        Dim budget As TLigneSommaire() = m04(1, "SOM|IV-A1.2|IV-A2|")
        ' A type 1 export gives 30 entries, from IV-A1.1 to IV-D, and type 3 gives 40.
        Assert.Equal(30, budget.Length)
        Assert.Equal({"IV-A1.2", "IV-A2"}, budget.Where(Function(s) s.Present.V).Select(Function(s) s.CodeAnnexe.V))
        Assert.Equal({"IV-A1.1", "IV-D"}, {budget(0).CodeAnnexe.V, budget(29).CodeAnnexe.V})
        Dim account As TLigneSommaire() = m04(3, "SOM|IV-A1.8|IV-C4|")
        Assert.Equal(40, account.Length)
        Assert.Equal({"IV-A1.8", "IV-C4"}, account.Where(Function(s) s.Present.V).Select(Function(s) s.CodeAnnexe.V))
    End Sub

    <Fact>
    Public Sub APerLineGivesFourEntriesOrThreeForDir1Dir2Dir4AndDir5AndAPersLineOne()
        Dim sectors = {"DIR1", "DIR2", "DIR3", "DIR4", "DIR5", "ADM"}
        ' Six PER lines, one per sector with the sector in fields 1 and 9, are followed by one
        ' PERS line.
        Dim body = sectors.Select(Function(s) "PER|" & s & "|A|31|41|51|61|71|81|" & s).Concat({"PERS|V|Agent|C|FIN|IB|1200,50|3a|CDD"})
        Dim staff As TPersonnel() = Validate(Export(1, {"SOM|"}.Concat(body).ToArray())).Budget.Annexes.DATA_PERSONNEL
        ' 3+3+4+3+3+4 = 20 entries come from the PER lines, so staff(20) is the one PERS entry,
        ' whose RemunAgent 1200,50 is read as 1200.5.
        Assert.Equal({3, 3, 4, 3, 3, 4}, sectors.Select(Function(s) staff.Count(Function(p) p.EmploiGradeAgent.V = s)))
        Assert.Equal(ATCodTypAgentV.N, staff(20).CodTypAgent.V)
        Assert.Equal(1200.5D, staff(20).RemunAgent.V)
    End Sub

    <Fact>
    Public Sub SitrGivesOneSignatoryPerFilledFieldFrom1To50()
        ' With 53 fields, index 51 lies past field 50, so "Beyond" must be ignored, as must the
        ' empty fields in between.
        Dim sitr As String() = Enumerable.Repeat("", 53).ToArray()
        sitr(0) = "SITR" : sitr(1) = "First" : sitr(3) = "Third" : sitr(50) = "Fiftieth" : sitr(51) = "Beyond"
        Dim signatories As TSignataire() = Validate(Export(1, "SOM|", Join(sitr, "|"))).Budget.Annexes.DATA_SIGNATAIRE
        Assert.Equal({"First", "Third", "Fiftieth"}, signatories.Select(Function(s) s.Signataire.V))
    End Sub

    <Fact>
    Public Sub OneBasedCodesAreShiftedDownByOneAnd99StaysItem99()
        ' Each call edits one field of the first record of its tag: code 3 of A2_1 gives Item03,
        ' codes 6 of A10_1 and 7 of A10_2 give Item99, and D1 maps code 4 to Item08.
        Assert.Equal(ATCodTypPreteurV.Item03, Annex(Of TEmprunt)(AddressOf M14BP.A2_1, "A2_1", 1, "3").CodTypPreteur.V)
        Assert.Equal(ATIndSousJacentV.Item2, Annex(Of TEmprunt)(AddressOf M14BP.A2_6, "A2_6", 23, "2").IndSousJacentAvantCouv.V)
        Assert.Equal(ATIndSousJacentV.Item1, Annex(Of TEmprunt)(AddressOf M14BP.A2_8, "A2_8", 2, "1").IndSousJacentDtVote.V)
        Assert.Equal(ATCodTypeChargeV.Item02, Annex(Of TCharge)(AddressOf M14BP.A8, "A8", 8, "2").CodTypeCharge.V)
        Assert.Equal(ATCodOperRV.Item02, Annex(Of TTiers)(AddressOf M14BP.A9, "A9", 11, "2").CodOperR.V)
        Assert.Equal(ATCodModalAcquiV.Item05, Annex(Of TPatrimoine)(AddressOf M14BP.A10_1, "A10_1", 6, "5").CodModalAcqui.V)
        Assert.Equal(ATCodModalAcquiV.Item99, Annex(Of TPatrimoine)(AddressOf M14BP.A10_1, "A10_1", 6, "6").CodModalAcqui.V)
        Assert.Equal(ATCodModalSortiV.Item06, Annex(Of TPatrimoine)(AddressOf M14BP.A10_2, "A10_2", 9, "6").CodModalSorti.V)
        Assert.Equal(ATCodModalSortiV.Item99, Annex(Of TPatrimoine)(AddressOf M14BP.A10_2, "A10_2", 9, "7").CodModalSorti.V)
        Assert.Equal(ATCodDestFondsV.Item02, Annex(Of TFondEuropeen)(AddressOf M14BP.A12, "A12", 8, "02").CodDestFonds.V)
        Assert.Equal(ATCodTypEmprGarantiV.Item03, Annex(Of TEmprunt)(AddressOf M14BP.B1_1, "B1_1", 20, "3").CodTypEmprGaranti.V)
        Assert.Equal(ATCodTypEmprGarantiV.Item99, Annex(Of TEmprunt)(AddressOf M14BP.B1_1, "B1_1", 20, "99").CodTypEmprGaranti.V)
        Assert.Equal(ATCodNatEngOrganismeEngV.Item03, Annex(Of TOrganismeEng)(AddressOf M14BP.C2, "C2", 6, "3").CodNatEng.V)
        Assert.Equal(ATCodNatEngOrganismeEngV.Item99, Annex(Of TOrganismeEng)(AddressOf M14BP.C2, "C2", 6, "99").CodNatEng.V)
        Assert.Equal(ATCodNatEtabV.Item02, Annex(Of TEtab_Service)(AddressOf M14BP.C3_2_3_4, "C3_2", 8, "2").CodNatEtab.V)
        Assert.Equal(ATCodTypBudAgregV.Item02, Annex(Of TConsolidation)(AddressOf M14BP.C3_5, "C3_5", 4, "02").CodTypBudAgreg.V)
        Assert.Equal(ATCodTypBudAgregV.Item04, Annex(Of TConsolidation)(AddressOf M14BP.C3_5, "C3_5", 4, "04").CodTypBudAgreg.V)
        Assert.Equal(ATCodTypFluxV.Item02, Annex(Of TFluxCroise)(AddressOf M14BP.C3_6, "C3_6", 4, "2").CodTypFlux.V)
        Assert.Equal(ATCodSousTypContribV.Item03, Annex(Of TFiscalite)(AddressOf M14BP.D1, "D1", 1, "3").CodSousTypContrib.V)
        Assert.Equal(ATCodSousTypContribV.Item08, Annex(Of TFiscalite)(AddressOf M14BP.D1, "D1", 1, "4").CodSousTypContrib.V)
        Assert.Equal(ATCodSousTypContribV.Item99, Annex(Of TFiscalite)(AddressOf M14BP.D1, "D1", 1, "99").CodSousTypContrib.V)
    End Sub

    <Fact>
    Public Sub A2_5GivesEachLoanTypeCodeItsOwnMember()
        ' For field 19 of A2_5, each code gives the member named by its digits except 4, which
        ' gives Item02 like 2.
        Dim codes As New Dictionary(Of String, ATCodTypEmpruntV) From {
            {"1", ATCodTypEmpruntV.Item01}, {"2", ATCodTypEmpruntV.Item02}, {"4", ATCodTypEmpruntV.Item02},
            {"5", ATCodTypEmpruntV.Item05}, {"9", ATCodTypEmpruntV.Item09}, {"10", ATCodTypEmpruntV.Item10}}
        For Each code In codes
            Assert.Equal(code.Value, Annex(Of TEmprunt)(AddressOf M14BP.A2_5, "A2_5", 19, code.Key).CodTypEmpr.V)
        Next
    End Sub
End Class
