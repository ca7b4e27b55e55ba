''' <summary>
''' Converts rows of already split input into the typed record objects of a budget document, one
''' function per table kind: budget lines, summary entries, loans, debts, provisions, breakdowns,
''' assets, commitments, staff, bodies, tax lines and signatures. Every function reads its fields
''' from the shared arrays element, elementPar, elementExe, elementCol and Somm rather than from
''' parameters, so the caller must load the current row into them before each call. Each one creates
''' a fresh record, wraps each value in its own typed holder with the text in V, and returns the
''' record as Object. The code in elementPar(3) picks between column layouts, and between
''' opening-balance and closing-balance fields, throughout. Enum fields are filled either by exact
''' member name or from a one-based number shifted down by one.
''' </summary>
Module M14BP

    ''' <summary>
    ''' Builds one summary entry from row Compt of the Somm table: column 0 feeds CodeAnnexe and
    ''' column 1 feeds Present, so Compt must point at the wanted row before the call.
    ''' </summary>
    Public Function Sommaire()


        Dim LigneSomm As New TLigneSommaire

        LigneSomm.CodeAnnexe = New Base_Texte12
        LigneSomm.CodeAnnexe.V = Somm(Compt, 0)

        LigneSomm.Present = New Base_Booleen
        LigneSomm.Present.V = Somm(Compt, 1)

        Return LigneSomm
    End Function

    ''' <summary>
    ''' Builds one budget line from the row in element. It uses elementPar(1) and elementPar(3) to
    ''' decide which amount columns apply, and elementExe for the two extra amounts on 66112
    ''' accounts. A field stays Nothing when its source column is blank or its condition does not
    ''' hold.
    ''' </summary>
    Public Function LignePlanComptable()

        Dim LignePlanC As New TLigneBudget

        Dim x As Integer

        ' x counts the entries already placed in MtSup; it starts at 0 so the first ReDim Preserve
        ' makes a one-slot array.
        x = 0

        '=== Code de nature
        LignePlanC.Nature = New Base_ChaineNum30
        ' Only the first four characters of the trimmed account are tested, against six fixed
        ' prefixes. For these accounts Nature keeps just the prefix, so 4541012 becomes 4541,
        ' while any other account is copied whole and untrimmed. The same six-prefix test recurs
        ' for ContNat and OpeCpteTiers below, so all three must be changed together.
        If (Mid(Trim(element(2)), 1, 4) = "4541" Or Mid(Trim(element(2)), 1, 4) = "4542" Or Mid(Trim(element(2)), 1, 4) = "4561" Or Mid(Trim(element(2)), 1, 4) = "4562" Or Mid(Trim(element(2)), 1, 4) = "4581" Or Mid(Trim(element(2)), 1, 4) = "4582") Then
            LignePlanC.Nature.V = Mid(Trim(element(2)), 1, 4)
        Else
            LignePlanC.Nature.V = element(2)
        End If


        '=== Code de fonction
        If Trim(element(25)) <> "" Then
            ' The function and operation codes are created only when their column has non-blank
            ' text, so a blank column leaves the field Nothing.
            LignePlanC.Fonction = New Base_ChaineNum10
            LignePlanC.Fonction.V = element(25)
        End If


        '=== Code opération
        If Trim(element(26)) <> "" Then
            LignePlanC.Operation = New Base_Texte10
            LignePlanC.Operation.V = element(26)
        End If
        '=== Code Nature de contrepartie
        If Trim(element(3)) <> "" Then
            LignePlanC.ContNat = New Base_ChaineNum12
            ' ContNat exists only when element(3) is non-blank, but for the six prefixed accounts
            ' it receives the full account from element(2) instead of element(3).
            If (Mid(Trim(element(2)), 1, 4) = "4541" Or Mid(Trim(element(2)), 1, 4) = "4542" Or Mid(Trim(element(2)), 1, 4) = "4561" Or Mid(Trim(element(2)), 1, 4) = "4562" Or Mid(Trim(element(2)), 1, 4) = "4581" Or Mid(Trim(element(2)), 1, 4) = "4582") Then
                LignePlanC.ContNat.V = element(2)
            Else
                LignePlanC.ContNat.V = element(3)
            End If
        End If
        '=== Article spécialisé d'opération
        LignePlanC.ArtSpe = New Base_Booleen
        LignePlanC.ArtSpe.V = False

        '=== Sens
        LignePlanC.CodRD = New TCodRD
        ' Direction defaults to D and becomes R only for the exact text R in element(1); any other
        ' value, including lowercase or blank, stays D.
        LignePlanC.CodRD.V = TCodRDV.D
        If element(1) = "R" Then
            LignePlanC.CodRD.V = TCodRDV.R
        End If

        '=== Montant RAR N-1
        LignePlanC.MtRARPrec = New Base_Montant
        ' The prior-year remainder from element(13) is always set. The blocks that follow are
        ' keyed on elementPar(3), and more than one of them may run, with later ones overwriting
        ' earlier fields.
        LignePlanC.MtRARPrec.V = Trim(element(13))
        ' Phase 1 takes the previous budget from element(22) and the proposal from element(10);
        ' when elementPar(1) is 2, MtPrev repeats the proposal.
        If elementPar(3) = "1" Then
            '=== Montant proposé pour le budget de l'exercice N
            LignePlanC.MtBudgPrec = New Base_Montant
            LignePlanC.MtBudgPrec.V = Trim(element(22))
            LignePlanC.MtPropNouv = New Base_Montant
            LignePlanC.MtPropNouv.V = Trim(element(10))
            If elementPar(1) = "2" Then
                LignePlanC.MtPrev = New Base_Montant
                LignePlanC.MtPrev.V = Trim(element(10))
            End If

        End If
        ' Phase 2 fills the same fields, but from element(21) and element(11).
        If elementPar(3) = "2" Then


            '=== Montant proposé pour le budget de l'exercice N
            LignePlanC.MtBudgPrec = New Base_Montant
            LignePlanC.MtBudgPrec.V = Trim(element(21))
            LignePlanC.MtPropNouv = New Base_Montant
            LignePlanC.MtPropNouv.V = Trim(element(11))
            If elementPar(1) = "2" Then
                LignePlanC.MtPrev = New Base_Montant
                LignePlanC.MtPrev.V = Trim(element(11))
            End If

        End If
        ' Phases 3, 4 and 5 add realized amounts. Phase 5 reads MtReal from element(27) and the
        ' others read it from element(20); phase 3 reads MtRAR3112 from element(24), and phases 4
        ' and 5 read it from element(5).
        If elementPar(3) = "3" Or elementPar(3) = "4" Or elementPar(3) = "5" Then
            '=== Montant réalisé de l'exercice N-1
            LignePlanC.MtReal = New Base_Montant
            If elementPar(3) = "5" Then
                LignePlanC.MtReal.V = Trim(element(27))
            Else
                LignePlanC.MtReal.V = Trim(element(20))
            End If
            '=== Montant réalisé de l'exercice en cours
            If elementPar(3) = "3" Then
                LignePlanC.MtRAR3112 = New Base_Montant
                LignePlanC.MtRAR3112.V = Trim(element(24))
            Else
                LignePlanC.MtRAR3112 = New Base_Montant
                LignePlanC.MtRAR3112.V = Trim(element(5))

            End If

        End If
        ' A phase 5 line also went through the previous block, so it gets both the realized
        ' amounts and these budget fields, with element(27) feeding both MtReal and MtBudgPrec.
        If elementPar(3) = "5" Then

            '=== Budget de l'Exercice N-1 voté et modifié par l'ass. delib.
            LignePlanC.MtBudgPrec = New Base_Montant
            LignePlanC.MtBudgPrec.V = Trim(element(27))
            LignePlanC.MtPropNouv = New Base_Montant
            LignePlanC.MtPropNouv.V = Trim(element(12))
            If elementPar(1) = "2" Then
                LignePlanC.MtPrev = New Base_Montant
                LignePlanC.MtPrev.V = Trim(element(12))
            End If

        End If
        ' Phase 6 always sets MtPrev, unlike phases 1, 2 and 5 where it depends on elementPar(1);
        ' MtPropNouv and MtPrev both take element(12).
        If elementPar(3) = "6" Then
            '=== Budget de l'Exercice N-1 voté et modifié par l'ass. delib.
            LignePlanC.MtBudgPrec = New Base_Montant
            LignePlanC.MtBudgPrec.V = Trim(element(27))
            '=== Budget Total
            LignePlanC.MtPropNouv = New Base_Montant
            LignePlanC.MtPropNouv.V = Trim(element(12))

            LignePlanC.MtPrev = New Base_Montant
            LignePlanC.MtPrev.V = Trim(element(12))

        End If

        '=== Montant des crédits ouverts (en plus des crédits de la DM1)
        LignePlanC.CredOuv = New Base_Montant
        ' CredOuv comes from element(23) in every phase; an elementPar(3) outside 1 to 6 leaves
        ' this and MtRARPrec as the only amounts set.
        LignePlanC.CredOuv.V = Trim(element(23))

        '=== Code opération budgétaire
        LignePlanC.OpBudg = New TOpBudg
        ' OpBudg starts at Item0 and switches to Item1 only when the trimmed element(4) is exactly
        ' 1; only then is TypOpBudg created.
        LignePlanC.OpBudg.V = TOpBudgV.Item0
        If Trim(element(4)) = "1" Then
            LignePlanC.OpBudg.V = TOpBudgV.Item1
            '=== Type d'opération (budgétaire)
            LignePlanC.TypOpBudg = New TTypOpBudg
            LignePlanC.TypOpBudg.V = TTypOpBudgV.Item2
            ' Within those lines TypOpBudg defaults to Item2 and becomes Item1 when the trimmed
            ' counterpart nature is 041 or 043.
            If Trim(element(3)) = "041" Or Trim(element(3)) = "043" Then
                LignePlanC.TypOpBudg.V = TTypOpBudgV.Item1
            End If

        End If

        '=== code operation
        If (Mid(Trim(element(2)), 1, 4) = "4541" Or Mid(Trim(element(2)), 1, 4) = "4542" Or Mid(Trim(element(2)), 1, 4) = "4561" Or Mid(Trim(element(2)), 1, 4) = "4562" Or Mid(Trim(element(2)), 1, 4) = "4581" Or Mid(Trim(element(2)), 1, 4) = "4582") Then

            LignePlanC.OpeCpteTiers = New Base_ChaineNum10
            ' ZonTra first holds the four-character prefix. Replace then strips every occurrence
            ' of it from the untrimmed account and the rest is trimmed, so 4541012 leaves 012. An
            ' account that is just the prefix leaves blank text, which becomes 0.
            ZonTra = Microsoft.VisualBasic.Left(Trim(element(2)), 4)
            ZonTra = Trim(Replace(element(2), ZonTra, ""))
            If Trim(ZonTra) = "" Then
                ZonTra = "0"
            End If
            LignePlanC.OpeCpteTiers.V = ZonTra
        End If


        ' A non-blank operation code in element(26) sets TypOpe from element(28) and the account
        ' label from element(29); a blank one sets TypOpe to 2 and no label. ReDim without
        ' Preserve gives CaracSup a single fresh slot in both branches.
        If Trim(element(26)) <> "" Then

            Dim CaracSup1 As New TCarac_Sup
            CaracSup1.Code = "TypOpe"
            CaracSup1.V = element(28)
            ReDim LignePlanC.CaracSup(0)
            LignePlanC.CaracSup(0) = CaracSup1

            LignePlanC.LibCpte = New Base_Texte100
            LignePlanC.LibCpte.V = element(29)

            If element(28) = "1" Then

                ' The cumulative amount is added only for type 1, and only when its trimmed text
                ' is not exactly 0,00, so a zero written as 0 or left blank is still added.
                If Trim(element(31)) <> "0,00" Then
                    ' x is the next free slot, and each ReDim Preserve grows MtSup by that one
                    ' slot and keeps the earlier entries. For example, a cumulative operation
                    ' amount followed by the two ICNE amounts fills slots 0, 1 and 2.
                    ReDim Preserve LignePlanC.MtSup(x)
                    LignePlanC.MtSup(x) = New TMontant_Sup
                    LignePlanC.MtSup(x).Code = "MtOpeCumul"
                    LignePlanC.MtSup(x).V = Trim(element(31))
                    LignePlanC.MtSup(x).VSpecified = True
                    x = x + 1
                End If

            End If


            ' Type 2 adds the informational amount from element(10) under the same 0,00 rule.
            ' Since element(28) cannot be both 1 and 2, at most one of these two entries is added.
            If element(28) = "2" Then
                If Trim(element(10)) <> "0,00" Then
                    ReDim Preserve LignePlanC.MtSup(x)
                    LignePlanC.MtSup(x) = New TMontant_Sup
                    LignePlanC.MtSup(x).Code = "MtOpeInfo"
                    LignePlanC.MtSup(x).V = Trim(element(10))
                    LignePlanC.MtSup(x).VSpecified = True
                    x = x + 1
                End If
            End If


        Else

            Dim CaracSup1 As New TCarac_Sup
            CaracSup1.Code = "TypOpe"
            CaracSup1.V = "2"
            ReDim LignePlanC.CaracSup(0)
            LignePlanC.CaracSup(0) = CaracSup1


        End If

        ' Accounts whose trimmed text starts with 66112 get two more MtSup entries, whatever
        ' happened above, read untrimmed from elementExe(13) and elementExe(14). With no earlier
        ' entry they fill slots 0 and 1; after a type 1 or type 2 entry they fill slots 1 and 2.
        If (Mid(Trim(element(2)), 1, 5) = "66112") Then

            ReDim Preserve LignePlanC.MtSup(x)
            LignePlanC.MtSup(x) = New TMontant_Sup
            LignePlanC.MtSup(x).Code = "ICNE"
            LignePlanC.MtSup(x).V = elementExe(13)
            LignePlanC.MtSup(x).VSpecified = True
            x = x + 1

            ReDim Preserve LignePlanC.MtSup(x)
            LignePlanC.MtSup(x) = New TMontant_Sup
            LignePlanC.MtSup(x).Code = "ICNEPrec"
            LignePlanC.MtSup(x).V = elementExe(14)
            LignePlanC.MtSup(x).VSpecified = True
            x = x + 1

        End If


        ' MtSup stays Nothing when no entry was added, while CaracSup always holds exactly one
        ' element.
        Return LignePlanC

    End Function

    ''' <summary>
    ''' Builds a cross-flow record from element(1) to element(6). Each code is a two-way choice in
    ''' which one exact value gives the first option and anything else gives the second.
    ''' </summary>
    Public Function Flux_Croise()

        Dim Flux_C As New TFluxCroise

        Flux_C.CodTypFlux = New ATCodTypFlux
        Flux_C.CodTypFlux.V = ATCodTypFluxV.Item01
        ' Only the text 01 yields Item01; 1, blank or any other value yields Item02. The
        ' investment side and the direction follow the same pattern with F and D.
        If element(1) <> "01" Then
            Flux_C.CodTypFlux.V = ATCodTypFluxV.Item02
        End If
        Flux_C.CodInvFonc = New ATCodInvFonc
        Flux_C.CodInvFonc.V = ATCodInvFoncV.F
        If element(2) <> "F" Then
            Flux_C.CodInvFonc.V = ATCodInvFoncV.I
        End If
        Flux_C.CodRD = New ATCodRD
        Flux_C.CodRD.V = ATCodRDV.D
        If element(3) <> "D" Then
            Flux_C.CodRD.V = ATCodRDV.R
        End If

        ' The three amounts are copied as given, untrimmed.
        Flux_C.MtCredOuv = New Base_Montant
        Flux_C.MtCredOuv.V = element(4)
        Flux_C.MtReal = New Base_Montant
        Flux_C.MtReal.V = element(5)
        Flux_C.MtRAR = New Base_Montant
        Flux_C.MtRAR.V = element(6)

        Return Flux_C
    End Function

    ''' <summary>
    ''' Loan row with the fixed loan type Item02. The lender type in element(1) is one-based: "4"
    ''' maps to value 3.
    ''' </summary>
    Public Function A2_1()

        Dim Emprunt As New TEmprunt

        Emprunt.CodTypEmpr = New ATCodTypEmprunt
        Emprunt.CodTypEmpr.V = ATCodTypEmpruntV.Item02
        Emprunt.CodTypPreteur = New ATCodTypPreteur
        ' CInt of element(1) minus one is turned into text by Str, which puts a leading space
        ' before a non-negative number. Enum.Parse ignores that space and maps the number to the
        ' underlying value. Blank or non-numeric text makes the subtraction throw.
        Emprunt.CodTypPreteur.V = [Enum].Parse(GetType(ATCodTypPreteurV), Str(CInt(element(1) - 1)))

        Emprunt.LibOrgaPreteur = New Base_Texte100
        Emprunt.LibOrgaPreteur.V = element(2)

        Emprunt.MtIntExer = New Base_Montant
        Emprunt.MtIntExer.V = element(6)

        Emprunt.MtCapitalExer = New Base_Montant
        Emprunt.MtCapitalExer.V = element(7)
        ' An elementPar(3) below 3, or equal to 5 or 6, puts element(4) into the capital due on 1
        ' January; 3, 4 and values above 6 put it into the 31 December field, so exactly one of
        ' the two is set. Most functions here repeat this test, and CInt throws if elementPar(3)
        ' is not numeric.
        If CInt(elementPar(3)) < 3 Or CInt(elementPar(3)) = 5 Or CInt(elementPar(3)) = 6 Then

            Emprunt.MtCapitalRestDu_01_01 = New Base_Montant
            Emprunt.MtCapitalRestDu_01_01.V = element(4)
        Else

            Emprunt.MtCapitalRestDu_31_12 = New Base_Montant
            Emprunt.MtCapitalRestDu_31_12.V = element(4)

        End If

        Emprunt.MtEmprOrig = New Base_Montant
        Emprunt.MtEmprOrig.V = element(3)

        Return Emprunt
    End Function

    ''' <summary>
    ''' Copies element(1) to element(4), in order, into the label, initial, in-year and remaining
    ''' amounts; no column is checked or converted.
    ''' </summary>
    Public Function A2_2()

        Dim Dette As New TDette

        Dette.LibTypDette = New Base_Texte100
        Dette.LibTypDette.V = element(1)
        Dette.MtInitDette = New Base_Montant
        Dette.MtInitDette.V = element(2)
        Dette.MtDExerDette = New Base_Montant
        Dette.MtDExerDette.V = element(3)
        Dette.MtRestDette = New Base_Montant
        Dette.MtRestDette.V = element(4)

        Return Dette
    End Function
    ''' <summary>
    ''' Loan row with the fixed loan type Item01. Interest comes from element(13) and the structure
    ''' from element(16), parsed by member name.
    ''' </summary>
    Public Function A2_3()

        Dim Emprunt As New TEmprunt
        Emprunt.CodTypEmpr = New ATCodTypEmprunt
        Emprunt.CodTypEmpr.V = ATCodTypEmpruntV.Item01

        Emprunt.MtEmprOrig = New Base_Montant
        Emprunt.MtEmprOrig.V = element(3)

        Emprunt.LibOrgaPreteur = New Base_Texte100
        Emprunt.LibOrgaPreteur.V = element(2)

        Emprunt.MtIntExer = New Base_Montant
        Emprunt.MtIntExer.V = element(13)



        ' This is the same phase test as in A2_1: element(4) goes to either the 1 January field or
        ' the 31 December field.
        If CInt(elementPar(3)) < 3 Or CInt(elementPar(3)) = 5 Or CInt(elementPar(3)) = 6 Then

            Emprunt.MtCapitalRestDu_01_01 = New Base_Montant
            Emprunt.MtCapitalRestDu_01_01.V = element(4)
        Else

            Emprunt.MtCapitalRestDu_31_12 = New Base_Montant
            Emprunt.MtCapitalRestDu_31_12.V = element(4)
        End If
        Emprunt.DureeAnn = New Base_Montant
        Emprunt.DureeAnn.V = element(7)

        Emprunt.NumContrat = New Base_Texte60
        Emprunt.NumContrat.V = element(1)

        ' This is a text comparison, so blank, 0 and any text sorting before 1 are replaced by 1,
        ' and the change is written back into the shared row. The index is then the number minus
        ' one, so 1 gives underlying value 0 and 3 gives 2.
        If element(6) < "1" Then
            element(6) = "1"
        End If
        Emprunt.IndSousJacentDtVote = New ATIndSousJacent
        If CInt(element(6)) = 0 Then element(6) = "1"
        Emprunt.IndSousJacentDtVote.V = [Enum].Parse(GetType(ATIndSousJacentV), Str(CInt(element(6)) - 1))

        Emprunt.StructureDtVote = New ATStructEmprunt
        ' element(16) must match a member name exactly, including case; blank or unknown text
        ' makes Enum.Parse throw.
        Emprunt.StructureDtVote.V = [Enum].Parse(GetType(ATStructEmpruntV), element(16))

        Emprunt.CoutSortie = New Base_Texte30
        ' The exit cost and the rates are kept as text with every comma replaced by a dot, so 1,25
        ' becomes 1.25.
        Emprunt.CoutSortie.V = Replace(element(11), ",", ".")

        Emprunt.DtPeriodeBonif = New Base_Texte100
        Emprunt.DtPeriodeBonif.V = element(8)

        Emprunt.TxMini = New Base_Texte100
        Emprunt.TxMini.V = Replace(element(9), ",", ".")

        Emprunt.TxMaxi = New Base_Texte100
        Emprunt.TxMaxi.V = Replace(element(10), ",", ".")

        Emprunt.TxApresCouv = New Base_Texte100
        Emprunt.TxApresCouv.V = Replace(element(12), ",", ".")

        Emprunt.MtInt778 = New Base_Montant
        Emprunt.MtInt778.V = element(14)

        Return Emprunt
    End Function

    ''' <summary>
    ''' Builds a detailed loan record with loan type Item01 from columns 1 to 35 of element. It
    ''' mixes codes parsed by name, one-based index codes, optional dates and yes/no flags.
    ''' </summary>
    Public Function A2_4()

        Dim Emprunt As New TEmprunt
        Emprunt.CodTypEmpr = New ATCodTypEmprunt
        Emprunt.CodTypEmpr.V = ATCodTypEmpruntV.Item01
        Emprunt.CodArticle = New Base_Texte30
        Emprunt.CodArticle.V = element(28)

        Emprunt.CodProfilAmort = New ATCodProfilAmort
        ' The profile, period and rate-type codes are parsed by member name from element(13),
        ' element(12), element(7) and element(21); each must match a member exactly or the call
        ' throws.
        Emprunt.CodProfilAmort.V = [Enum].Parse(GetType(ATCodProfilAmortV), element(13))

        Emprunt.MtEmprOrig = New Base_Montant
        Emprunt.MtEmprOrig.V = element(6)

        Emprunt.DureeRest = New Base_Montant
        Emprunt.DureeRest.V = element(20)

        Emprunt.LibOrgaPreteur = New Base_Texte100
        Emprunt.LibOrgaPreteur.V = element(2)

        Emprunt.CodPeriodRemb = New ATCodPeriod
        Emprunt.CodPeriodRemb.V = [Enum].Parse(GetType(ATCodPeriodV), element(12))

        Emprunt.CodTyptxInit = New ATCodTyptx
        Emprunt.CodTyptxInit.V = [Enum].Parse(GetType(ATCodTyptxV), element(7))

        Emprunt.CodTyptxDtVote = New ATCodTyptx
        Emprunt.CodTyptxDtVote.V = [Enum].Parse(GetType(ATCodTyptxV), element(21))

        Emprunt.IndexTxVariInit = New Base_Texte100
        Emprunt.IndexTxVariInit.V = element(8)

        Emprunt.TxActuaInit = New Base_Pourcentage_3deci
        Emprunt.TxActuaInit.V = element(9)

        Emprunt.IndexTxVariDtVote = New Base_Texte100
        Emprunt.IndexTxVariDtVote.V = element(22)

        Emprunt.TxActua = New Base_Pourcentage_3deci
        Emprunt.TxActua.V = element(10)

        Emprunt.IndiceEmpr = New Base_Texte100
        Emprunt.IndiceEmpr.V = element(11)

        Emprunt.MtIntExer = New Base_Montant
        Emprunt.MtIntExer.V = element(26)

        Emprunt.MtCapitalExer = New Base_Montant
        Emprunt.MtCapitalExer.V = element(25)

        If CInt(elementPar(3)) < 3 Or CInt(elementPar(3)) = 5 Or CInt(elementPar(3)) = 6 Then

            Emprunt.MtCapitalRestDu_01_01 = New Base_Montant
            Emprunt.MtCapitalRestDu_01_01.V = element(19)

        Else

            Emprunt.MtCapitalRestDu_31_12 = New Base_Montant
            Emprunt.MtCapitalRestDu_31_12.V = element(19)

        End If

        Emprunt.MtICNE = New Base_Montant
        Emprunt.MtICNE.V = element(27)

        Emprunt.DureeAnn = New Base_Montant
        Emprunt.DureeAnn.V = element(29)

        Emprunt.NumContrat = New Base_Texte60
        Emprunt.NumContrat.V = element(1)

        ' This is the same text-comparison clamp as in A2_3, applied to element(30) and written
        ' back to the shared row, and the result is then the number minus one.
        If element(30) < "1" Then
            element(30) = "1"
        End If

        Emprunt.IndSousJacentDtVote = New ATIndSousJacent
        If CInt(element(30)) = 0 Then element(30) = "1"
        Emprunt.IndSousJacentDtVote.V = [Enum].Parse(GetType(ATIndSousJacentV), Str(CInt(element(30)) - 1))

        ' StructureDtVote and Structure are both filled from element(31) and only when it is
        ' non-blank, so they are either both set to the same member or both Nothing.
        If Trim(element(31)) <> "" Then
            Emprunt.StructureDtVote = New ATStructEmprunt
            Emprunt.StructureDtVote.V = [Enum].Parse(GetType(ATStructEmpruntV), element(31))
        End If

        Emprunt.IndSousJacent = New ATIndSousJacent
        ' IndSousJacent copies the value just computed for the vote date, so both hold the same
        ' member.
        Emprunt.IndSousJacent.V = Emprunt.IndSousJacentDtVote.V


        If Trim(element(31)) <> "" Then
            Emprunt.Structure = New ATStructEmprunt
            Emprunt.Structure.V = [Enum].Parse(GetType(ATStructEmpruntV), element(31))
        End If

        ' Val reads only the leading number. Any text whose leading number is non-zero is kept,
        ' while blank, 0 or text starting with a letter gives 0 and leaves DtSignInit Nothing.
        ' DtEmission is plain text and is always set.
        If Val(element(3)) <> 0 Then
            Emprunt.DtSignInit = New Base_Date
            Emprunt.DtSignInit.V = element(3)
        End If
        Emprunt.DtEmission = New Base_Texte100
        Emprunt.DtEmission.V = element(4)

        If Val(element(5)) <> 0 Then
            Emprunt.Dt1RembInit = New Base_Date
            Emprunt.Dt1RembInit.V = element(5)
        End If

        ' Txinit repeats element(9), the same column that fed TxActuaInit.
        Emprunt.Txinit = New Base_Pourcentage_3deci
        Emprunt.Txinit.V = element(9)


        Emprunt.RtAnticipe = New Base_Booleen
        ' Only the exact capital letter O counts as yes, and lowercase o, blank or anything else
        ' gives False. Couverture below follows the same rule on element(16).
        If element(14) = "O" Then
            Emprunt.RtAnticipe.V = True
        Else
            Emprunt.RtAnticipe.V = False
        End If

        Emprunt.CoutSortie = New Base_Texte30
        ' The exit cost and the three rates use the comma-to-dot swap, from element(24),
        ' element(33), element(34) and element(23).
        Emprunt.CoutSortie.V = Replace(element(24), ",", ".")


        Emprunt.Couverture = New Base_Booleen
        If element(16) = "O" Then
            Emprunt.Couverture.V = True
        Else
            Emprunt.Couverture.V = False
        End If

        Emprunt.MtCouvert = New Base_Montant
        Emprunt.MtCouvert.V = element(17)

        Emprunt.DtPeriodeBonif = New Base_Texte100
        Emprunt.DtPeriodeBonif.V = element(32)

        Emprunt.TxMini = New Base_Texte100
        Emprunt.TxMini.V = Replace(element(33), ",", ".")

        Emprunt.TxMaxi = New Base_Texte100
        Emprunt.TxMaxi.V = Replace(element(34), ",", ".")

        Emprunt.TxApresCouv = New Base_Texte100
        Emprunt.TxApresCouv.V = Replace(element(23), ",", ".")

        Emprunt.MtInt778 = New Base_Montant
        ' MtInt778 depends on element(5), the first-repayment column: exactly 0 selects
        ' element(35) and any other value selects element(34). In both cases an empty column falls
        ' back to element(25), the value also given to MtCapitalExer. A non-empty element(34)
        ' therefore lands in both TxMaxi and MtInt778.
        If element(5) = "0" Then
            If element(35) = "" Then
                Emprunt.MtInt778.V = element(25)
            Else
                Emprunt.MtInt778.V = element(35)
            End If
        Else
            If element(34) = "" Then
                Emprunt.MtInt778.V = element(25)
            Else
                Emprunt.MtInt778.V = element(34)
            End If
        End If

        Return Emprunt
    End Function

    ''' <summary>
    ''' Builds a loan record whose loan type comes from element(19) and whose profile, period and
    ''' rate codes are parsed by name, using a column layout different from A2_4.
    ''' </summary>
    Public Function A2_5()

        Dim Emprunt As New TEmprunt
        Emprunt.CodTypEmpr = New ATCodTypEmprunt
        ' Type codes below 3 are shifted down by one, and codes of 3 and above are shifted down by
        ' three, so that each code gets its own member: "1" gives Item01, "2" gives Item02, "5"
        ' gives Item05 and "10" gives Item10. Code "4" also gives Item02.
        If CInt(element(19)) < 3 Then
            Emprunt.CodTypEmpr.V = [Enum].Parse(GetType(ATCodTypEmpruntV), Str(CInt(element(19) - 1)))
        Else
            Emprunt.CodTypEmpr.V = [Enum].Parse(GetType(ATCodTypEmpruntV), Str(CInt(element(19) - 3)))
        End If


        Emprunt.CodProfilAmortDtVote = New ATCodProfilAmort
        ' element(3), element(8), element(9) and element(12) must each be an exact member name, or
        ' Enum.Parse throws.
        Emprunt.CodProfilAmortDtVote.V = [Enum].Parse(GetType(ATCodProfilAmortV), element(3))

        Emprunt.AnEncaisse = New Base_Annee
        Emprunt.AnEncaisse.V = element(2)

        Emprunt.MtEmprOrig = New Base_Montant
        Emprunt.MtEmprOrig.V = element(5)

        Emprunt.DureeRest = New Base_Montant
        Emprunt.DureeRest.V = element(7)

        Emprunt.LibOrgaPreteur = New Base_Texte100
        Emprunt.LibOrgaPreteur.V = element(4)

        Emprunt.CodPeriodRembDtVote = New ATCodPeriod
        Emprunt.CodPeriodRembDtVote.V = [Enum].Parse(GetType(ATCodPeriodV), element(8))

        Emprunt.CodTyptxInit = New ATCodTyptx
        Emprunt.CodTyptxInit.V = [Enum].Parse(GetType(ATCodTyptxV), element(9))

        Emprunt.CodTyptxDtVote = New ATCodTyptx
        Emprunt.CodTyptxDtVote.V = [Enum].Parse(GetType(ATCodTyptxV), element(12))

        Emprunt.IndexTxVariInit = New Base_Texte100
        Emprunt.IndexTxVariInit.V = element(10)

        Emprunt.TxActuaInit = New Base_Pourcentage_3deci
        Emprunt.TxActuaInit.V = element(11)

        Emprunt.IndexTxVariDtVote = New Base_Texte100
        Emprunt.IndexTxVariDtVote.V = element(13)

        Emprunt.TxActua = New Base_Pourcentage_3deci
        Emprunt.TxActua.V = element(14)

        Emprunt.IndiceEmprDtVote = New Base_Texte100
        Emprunt.IndiceEmprDtVote.V = element(15)

        Emprunt.MtIntExer = New Base_Montant
        Emprunt.MtIntExer.V = element(16)

        Emprunt.MtCapitalExer = New Base_Montant
        Emprunt.MtCapitalExer.V = element(17)

        ' The same phase test routes element(6) into exactly one of the two capital-due fields.
        If CInt(elementPar(3)) < 3 Or CInt(elementPar(3)) = 5 Or CInt(elementPar(3)) = 6 Then

            Emprunt.MtCapitalRestDu_01_01 = New Base_Montant
            Emprunt.MtCapitalRestDu_01_01.V = element(6)

        Else

            Emprunt.MtCapitalRestDu_31_12 = New Base_Montant
            Emprunt.MtCapitalRestDu_31_12.V = element(6)

        End If

        Emprunt.MtICNE = New Base_Montant
        Emprunt.MtICNE.V = element(18)

        Emprunt.NumContrat = New Base_Texte60
        Emprunt.NumContrat.V = element(1)

        Return Emprunt
    End Function

    ''' <summary>
    ''' Builds the hedging details of a loan: loan type Item01, Couverture always True, and the
    ''' hedge contract fields from element(1) to element(25).
    ''' </summary>
    Public Function A2_6()

        Dim Emprunt As New TEmprunt
        Emprunt.CodTypEmpr = New ATCodTypEmprunt
        Emprunt.CodTypEmpr.V = ATCodTypEmpruntV.Item01

        Emprunt.CodTyptxDtVote = New ATCodTyptx
        ' The rate type at the vote date is parsed by name from element(25).
        Emprunt.CodTyptxDtVote.V = [Enum].Parse(GetType(ATCodTyptxV), element(25))

        Emprunt.Couverture = New Base_Booleen
        Emprunt.Couverture.V = True

        Emprunt.MtEmprOrig = New Base_Montant
        Emprunt.MtEmprOrig.V = element(2)

        If CInt(elementPar(3)) < 3 Or CInt(elementPar(3)) = 5 Or CInt(elementPar(3)) = 6 Then

            Emprunt.MtCapitalRestDu_01_01 = New Base_Montant
            Emprunt.MtCapitalRestDu_01_01.V = element(3)

        Else

            Emprunt.MtCapitalRestDu_31_12 = New Base_Montant
            Emprunt.MtCapitalRestDu_31_12.V = element(3)

        End If

        Emprunt.NumContrat = New Base_Texte60
        Emprunt.NumContrat.V = element(1)


        ' Each of the three hedge dates is created only when Val of its column is non-zero, so
        ' blank or 0 leaves that date Nothing.
        If Val(element(4)) <> 0 Then
            Emprunt.DtFinContr = New Base_Date
            Emprunt.DtFinContr.V = element(4)
        End If

        Emprunt.LibOrgCoContr = New Base_Texte100
        Emprunt.LibOrgCoContr.V = element(6)

        Emprunt.TypCouv = New Base_Texte30
        Emprunt.TypCouv.V = element(8)

        Emprunt.NatCouv = New Base_Texte100
        Emprunt.NatCouv.V = element(9)

        Emprunt.MtCouv = New Base_Montant
        Emprunt.MtCouv.V = element(10)

        If Val(element(11)) <> 0 Then
            Emprunt.DtDebCouv = New Base_Date
            Emprunt.DtDebCouv.V = element(11)
        End If

        If Val(element(12)) <> 0 Then
            Emprunt.DtFinCouv = New Base_Date
            Emprunt.DtFinCouv.V = element(12)
        End If

        Emprunt.CodTypTxCouv = New ATCodTypTxCouv
        Emprunt.CodTypTxCouv.V = [Enum].Parse(GetType(ATCodTypTxCouvV), element(13))

        Emprunt.IndiceCouv = New Base_Texte100
        Emprunt.IndiceCouv.V = element(14)

        Emprunt.DtRegltCouv = New Base_Texte100
        Emprunt.DtRegltCouv.V = element(15)

        Emprunt.MtCommCouv = New Base_Montant
        Emprunt.MtCommCouv.V = element(16)

        Emprunt.MtPrimePayeeCouv = New Base_Montant
        Emprunt.MtPrimePayeeCouv.V = element(17)

        Emprunt.MPrimeRecueCouv = New Base_Montant
        Emprunt.MPrimeRecueCouv.V = element(18)

        Emprunt.TxPaye = New Base_Pourcentage_3deci
        Emprunt.TxPaye.V = element(19)

        Emprunt.TxRecu = New Base_Pourcentage_3deci
        Emprunt.TxRecu.V = element(20)

        Emprunt.MtCharges = New Base_Montant
        Emprunt.MtCharges.V = element(21)

        Emprunt.MtProduits = New Base_Montant
        Emprunt.MtProduits.V = element(22)

        Emprunt.IndSousJacentAvantCouv = New ATIndSousJacent
        ' Both index fields read element(23) and element(24) as one-based numbers, so 1 gives
        ' underlying value 0 and 4 gives 3.
        Emprunt.IndSousJacentAvantCouv.V = [Enum].Parse(GetType(ATIndSousJacentV), Str(CInt(element(23)) - 1))

        Emprunt.IndSousJacentApresCouv = New ATIndSousJacent
        Emprunt.IndSousJacentApresCouv.V = [Enum].Parse(GetType(ATIndSousJacentV), Str(CInt(element(24)) - 1))

        Emprunt.NumContratCouv = New Base_Texte30
        Emprunt.NumContratCouv.V = element(7)


        Return Emprunt
    End Function


    ''' <summary>
    ''' Builds a cash-line record. The article code is matched against eight exact trimmed values,
    ''' and any other value leaves CodArticle.V at the value it held on creation.
    ''' </summary>
    Public Function A2_7()

        Dim Tresor As New TTresorerie

        Tresor.CodArticle = New ATCodArticleTresorerie
        If Trim(element(1)) = "5191" Then
            Tresor.CodArticle.V = ATCodArticleTresorerieV.Item5191
        End If
        If Trim(element(1)) = "5192" Then
            Tresor.CodArticle.V = ATCodArticleTresorerieV.Item5192
        End If
        If Trim(element(1)) = "51921" Then
            Tresor.CodArticle.V = ATCodArticleTresorerieV.Item51921
        End If
        If Trim(element(1)) = "51928" Then
            Tresor.CodArticle.V = ATCodArticleTresorerieV.Item51928
        End If
        If Trim(element(1)) = "51931" Then
            Tresor.CodArticle.V = ATCodArticleTresorerieV.Item51931
        End If
        If Trim(element(1)) = "51932" Then
            Tresor.CodArticle.V = ATCodArticleTresorerieV.Item51932
        End If
        If Trim(element(1)) = "5194" Then
            Tresor.CodArticle.V = ATCodArticleTresorerieV.Item5194
        End If
        If Trim(element(1)) = "5198" Then
            Tresor.CodArticle.V = ATCodArticleTresorerieV.Item5198
        End If

        Tresor.LibOrgaPret = New Base_Texte100
        Tresor.LibOrgaPret.V = element(9)

        ' The decision date is kept only when Val of element(2) is non-zero.
        If Val(element(2)) <> 0 Then
            Tresor.DtDec = New Base_Date
            Tresor.DtDec.V = element(2)
        End If

        Tresor.MtMaxAutori = New Base_Montant
        Tresor.MtMaxAutori.V = element(3)

        Tresor.MtTirage = New Base_Montant
        Tresor.MtTirage.V = element(4)

        Tresor.MtRemb = New Base_Montant
        Tresor.MtRemb.V = element(5)

        Tresor.MtRestDu = New Base_Montant
        Tresor.MtRestDu.V = element(6)

        Tresor.NumContrat = New Base_Texte30
        Tresor.NumContrat.V = element(8)

        Tresor.MtRembInt = New Base_Montant
        Tresor.MtRembInt.V = element(7)

        Return Tresor

    End Function

    ''' <summary>
    ''' Fills only the structure, the index and, for some rows, the 1 January capital due; the loan
    ''' type is fixed at Item01.
    ''' </summary>
    Public Function A2_8()

        Dim Emprunt As New TEmprunt
        Emprunt.CodTypEmpr = New ATCodTypEmprunt
        Emprunt.CodTypEmpr.V = ATCodTypEmpruntV.Item01

        Emprunt.StructureDtVote = New ATStructEmprunt
        ' element(1) is parsed by member name and element(2) as a one-based number, so 2 gives
        ' underlying value 1.
        Emprunt.StructureDtVote.V = [Enum].Parse(GetType(ATStructEmpruntV), element(1))

        Emprunt.IndSousJacentDtVote = New ATIndSousJacent
        Emprunt.IndSousJacentDtVote.V = [Enum].Parse(GetType(ATIndSousJacentV), Str(CInt(element(2)) - 1))

        ' The capital due is recorded only when element(4) is exactly the text 3, 6, 9, 12, 15 or
        ' 18; 03 or any other value leaves the field Nothing. This function does not read
        ' elementPar(3).
        Select Case element(4)
            Case "3", "6", "9", "12", "15", "18"

                Emprunt.MtCapitalRestDu_01_01 = New Base_Montant
                Emprunt.MtCapitalRestDu_01_01.V = element(3)

        End Select

        Return Emprunt
    End Function


    ''' <summary>
    ''' Builds a renegotiated loan: Renegocie is always True, and each of profile, period and rate
    ''' type exists in an initial and a renegotiated version.
    ''' </summary>
    Public Function A2_9()
        Dim Emprunt As New TEmprunt
        Emprunt.CodTypEmpr = New ATCodTypEmprunt
        Emprunt.CodTypEmpr.V = ATCodTypEmpruntV.Item01

        Emprunt.CodProfilAmort = New ATCodProfilAmort
        ' element(15) and element(16) each pack two codes: the first character is parsed by name
        ' as the profile and the last character as the period. So for a value XY, X goes to the
        ' profile and Y to the period, and a one-character value feeds the same character to both.
        Emprunt.CodProfilAmort.V = [Enum].Parse(GetType(ATCodProfilAmortV), Left(element(15), 1))
        Emprunt.CodProfilAmortReneg = New ATCodProfilAmort
        Emprunt.CodProfilAmortReneg.V = [Enum].Parse(GetType(ATCodProfilAmortV), Left(element(16), 1))


        Emprunt.MtEmprOrig = New Base_Montant
        Emprunt.MtEmprOrig.V = element(13)
        Emprunt.DureeRestInit = New Base_Montant
        Emprunt.DureeRestInit.V = element(5)

        Emprunt.DureeRestReneg = New Base_Montant
        Emprunt.DureeRestReneg.V = element(6)

        Emprunt.LibOrgaPreteur = New Base_Texte100
        Emprunt.LibOrgaPreteur.V = element(4)

        Emprunt.CodPeriodRemb = New ATCodPeriod
        Emprunt.CodPeriodRemb.V = [Enum].Parse(GetType(ATCodPeriodV), Right(element(15), 1))
        Emprunt.CodPeriodRembReneg = New ATCodPeriod
        Emprunt.CodPeriodRembReneg.V = [Enum].Parse(GetType(ATCodPeriodV), Right(element(16), 1))

        Emprunt.CodTyptxInit = New ATCodTyptx
        Emprunt.CodTyptxInit.V = [Enum].Parse(GetType(ATCodTyptxV), element(7))

        Emprunt.IndexTxVariInit = New Base_Texte100
        Emprunt.IndexTxVariInit.V = element(8)

        Emprunt.TxActuaInit = New Base_Pourcentage_3deci
        Emprunt.TxActuaInit.V = element(9)

        Emprunt.MtIntExer = New Base_Montant
        Emprunt.MtIntExer.V = element(19)

        Emprunt.MtCapitalExer = New Base_Montant
        Emprunt.MtCapitalExer.V = element(20)

        If CInt(elementPar(3)) < 3 Or CInt(elementPar(3)) = 5 Or CInt(elementPar(3)) = 6 Then
            Emprunt.MtCapitalRestDu_01_01 = New Base_Montant
            Emprunt.MtCapitalRestDu_01_01.V = element(17)

        Else

            Emprunt.MtCapitalRestDu_31_12 = New Base_Montant
            Emprunt.MtCapitalRestDu_31_12.V = element(17)


        End If

        Emprunt.MtICNE = New Base_Montant
        Emprunt.MtICNE.V = element(18)

        Emprunt.NumContrat = New Base_Texte60
        Emprunt.NumContrat.V = element(1)

        ' Unlike most builders here, the signing and renegotiation dates are set without a Val
        ' check, so blank text is passed through.
        Emprunt.DtSignInit = New Base_Date
        Emprunt.DtSignInit.V = element(2)

        Emprunt.Renegocie = New Base_Booleen
        Emprunt.Renegocie.V = True

        Emprunt.DtReneg = New Base_Date
        Emprunt.DtReneg.V = element(3)

        Emprunt.CodTypTxReneg = New ATCodTyptx
        Emprunt.CodTypTxReneg.V = [Enum].Parse(GetType(ATCodTyptxV), element(10))

        Emprunt.IndexTxVariReneg = New Base_Texte100
        Emprunt.IndexTxVariReneg.V = element(11)

        Emprunt.TxActuaReneg = New Base_Pourcentage_3deci
        Emprunt.TxActuaReneg.V = element(12)

        Emprunt.MtEmprReneg = New Base_Montant
        Emprunt.MtEmprReneg.V = element(14)


        Return Emprunt
    End Function

    ''' <summary>
    ''' Builds an amortization-method entry from the asset label, the duration, an optional
    ''' deliberation date and the procedure from element(5); element(4) is not read.
    ''' </summary>
    Public Function A3()

        Dim Amort As New TAmortissement_Methode

        Amort.LibBienAmort = New Base_Texte100
        Amort.LibBienAmort.V = element(1)

        Amort.DureeBienAmort = New Base_Num4
        Amort.DureeBienAmort.V = element(2)

        If Val(element(3)) <> 0 Then
            Amort.DtDelib = New Base_Date
            Amort.DtDelib.V = element(3)
        End If
        Amort.ProcAmort = New TProcAmort
        Amort.ProcAmort.V = element(5)

        Return Amort
    End Function

    ''' <summary>
    ''' Builds a provision record with table type E. The type is B for exact B in element(9) and S
    ''' otherwise, and the subtype is R for exact R in element(10) and D otherwise.
    ''' </summary>
    Public Function A4()

        Dim Provision As New TProvision

        Provision.CodTypTabProv = New ATCodTypTabProv
        Provision.CodTypTabProv.V = ATCodTypTabProvV.E

        Provision.CodTypProv = New ATCodTypProv
        Provision.CodTypProv.V = ATCodTypProvV.B
        If element(9) <> "B" Then
            Provision.CodTypProv.V = ATCodTypProvV.S
        End If

        Provision.CodSTypProv = New ATCodSTypProv
        Provision.CodSTypProv.V = ATCodSTypProvV.R
        If element(10) <> "R" Then
            Provision.CodSTypProv.V = ATCodSTypProvV.D
        End If

        Provision.LibNatProv = New Base_Texte100
        ' element(1) feeds both LibNatProv and LibObjProv, so the two labels are always equal.
        Provision.LibNatProv.V = element(1)
        Provision.MtProvExer = New Base_Montant
        Provision.MtProvExer.V = element(2)
        If Val(element(3)) <> 0 Then
            Provision.DtConstitProv = New Base_Date
            Provision.DtConstitProv.V = element(3)
        End If

        Provision.MtProvConstit_01_01_N = New Base_Montant
        Provision.MtProvConstit_01_01_N.V = element(7)

        ' The amounts come from element(2), element(7) and element(5); element(4), element(6) and
        ' element(8) are not read.
        Provision.MtProvRepr = New Base_Montant
        Provision.MtProvRepr.V = element(5)

        Provision.LibObjProv = New Base_Texte100
        Provision.LibObjProv.V = element(1)

        Return Provision
    End Function

    ''' <summary>
    ''' Builds a provision record with table type L and subtype G, using a column layout different
    ''' from A4.
    ''' </summary>
    Public Function A5()
        Dim Provision As New TProvision
        Provision.CodTypTabProv = New ATCodTypTabProv
        Provision.CodTypTabProv.V = ATCodTypTabProvV.L
        Provision.CodSTypProv = New ATCodSTypProv
        Provision.CodSTypProv.V = ATCodSTypProvV.G

        Provision.LibNatProv = New Base_Texte100
        Provision.LibNatProv.V = element(1)
        Provision.MtProvExer = New Base_Montant
        Provision.MtProvExer.V = element(2)


        ' The phase test routes element(6) either to the amount constituted at 1 January or to the
        ' total still to constitute; exactly one of the two is set.
        If CInt(elementPar(3)) < 3 Or CInt(elementPar(3)) = 5 Or CInt(elementPar(3)) = 6 Then
            Provision.MtProvConstit_01_01_N = New Base_Montant
            Provision.MtProvConstit_01_01_N.V = element(6)

        Else

            Provision.MtTotalProvAConstit = New Base_Montant
            Provision.MtTotalProvAConstit.V = element(6)

        End If

        Provision.MtProvRepr = New Base_Montant
        Provision.MtProvRepr.V = element(4)

        Provision.LibObjProv = New Base_Texte100
        Provision.LibObjProv.V = element(7)

        Provision.DureeEtal = New Base_Num4
        Provision.DureeEtal.V = element(3)

        Return Provision
    End Function


    ''' <summary>
    ''' Builds a breakdown row shared by several annex tables; element(0) names the table, and
    ''' element(1) to element(4) are parsed by member name.
    ''' </summary>
    Public Function A7_11_12_21_22_23()

        Dim Ventil As New TVentilation

        Ventil.CodTypVentil = New ATCodTypVentil
        Ventil.CodTypVentil.V = [Enum].Parse(GetType(ATCodTypVentilV), element(1))
        ' Only E and V give a fixed service name; any other breakdown type leaves NomService
        ' Nothing.
        If element(1) = "E" Then

            Ventil.NomService = New Base_Texte100
            Ventil.NomService.V = "Service eau et assainissement"

        End If

        If element(1) = "V" Then
            Ventil.NomService = New Base_Texte100
            Ventil.NomService.V = "Services soumis à la TVA"
        End If
        Ventil.CodInvFonc = New ATCodInvFonc
        Ventil.CodInvFonc.V = [Enum].Parse(GetType(ATCodInvFoncV), element(2))

        Ventil.CodRD = New ATCodRD
        Ventil.CodRD.V = [Enum].Parse(GetType(ATCodRDV), element(3))

        Ventil.TypOpBudg = New ATTypOpBudgAnnexe
        Ventil.TypOpBudg.V = [Enum].Parse(GetType(ATTypOpBudgAnnexeV), element(4))

        Ventil.CodChapitre = New Base_Texte30
        Ventil.CodChapitre.V = element(5)

        ' The first grouping set applies to receipts only: table A721 in phases below 3 or equal
        ' to 5 or 6, or table A731 in any phase. TEO, DOT and AUT map to Item01, Item02 and
        ' Item03, and any other chapter leaves CodRegroup Nothing.
        If (element(0) = "A721" And (CInt(elementPar(3)) < 3 Or CInt(elementPar(3)) = 5 Or CInt(elementPar(3)) = 6) _
           Or element(0) = "A731") AndAlso element(3) = "R" Then


            If element(5) = "TEO" Then
                Ventil.CodRegroup = New ATCodRegroup
                Ventil.CodRegroup.V = ATCodRegroupV.Item01
            End If
            If element(5) = "DOT" Then
                Ventil.CodRegroup = New ATCodRegroup
                Ventil.CodRegroup.V = ATCodRegroupV.Item02
            End If
            If element(5) = "AUT" Then
                Ventil.CodRegroup = New ATCodRegroup
                Ventil.CodRegroup.V = ATCodRegroupV.Item03
            End If

        End If

        ' The second set covers A722 under the same phase test, or A732 in any phase, for both
        ' directions. The same chapter text can map differently by direction: AUT gives Item07 for
        ' D but Item10 for R.
        If (element(0) = "A722" And (CInt(elementPar(3)) < 3 Or CInt(elementPar(3)) = 5 Or CInt(elementPar(3)) = 6) _
             Or element(0) = "A732") Then


            ' The direction is compared as raw text, so a value other than D or R leaves
            ' CodRegroup Nothing.
            Select Case element(3)
                Case "D"

                    If element(5) = "REM" Then
                        Ventil.CodRegroup = New ATCodRegroup
                        Ventil.CodRegroup.V = ATCodRegroupV.Item05
                    End If

                    If element(5) = "ACQ" Then
                        Ventil.CodRegroup = New ATCodRegroup
                        Ventil.CodRegroup.V = ATCodRegroupV.Item06
                    End If

                    If element(5) = "OPE" Then
                        Ventil.CodRegroup = New ATCodRegroup
                        Ventil.CodRegroup.V = ATCodRegroupV.Item20
                    End If
                    If element(5) = "AUT" Then
                        Ventil.CodRegroup = New ATCodRegroup
                        Ventil.CodRegroup.V = ATCodRegroupV.Item07
                    End If

                Case "R"

                    If element(5) = "SOU" Then
                        Ventil.CodRegroup = New ATCodRegroup
                        Ventil.CodRegroup.V = ATCodRegroupV.Item08
                    End If

                    If element(5) = "DOT" Then
                        Ventil.CodRegroup = New ATCodRegroup
                        Ventil.CodRegroup.V = ATCodRegroupV.Item09
                    End If

                    If element(5) = "AUT" Then
                        Ventil.CodRegroup = New ATCodRegroup
                        Ventil.CodRegroup.V = ATCodRegroupV.Item10
                    End If
            End Select

        End If


        Ventil.CodArticle = New Base_Texte30
        Ventil.CodArticle.V = element(6)

        Ventil.LibCpte = New Base_Texte100
        Ventil.LibCpte.V = element(7)

        Ventil.MtVentil = New Base_Montant
        Ventil.MtVentil.V = element(8)

        Return Ventil
    End Function

    ''' <summary>
    ''' Builds a charge record; the charge type comes from element(8) as a one-based number, so 1
    ''' gives underlying value 0.
    ''' </summary>
    Public Function A8()

        Dim Charge As New TCharge

        Charge.CodTypeCharge = New ATCodTypeCharge
        Charge.CodTypeCharge.V = [Enum].Parse(GetType(ATCodTypeChargeV), Str(CInt(element(8)) - 1))

        Charge.Exer = New Base_Annee
        Charge.Exer.V = element(1)

        Charge.NatDepTransf = New Base_Texte100
        Charge.NatDepTransf.V = element(2)

        Charge.DureeEtal = New Base_Num4
        Charge.DureeEtal.V = element(3)

        ' The deliberation date is optional: a Val of 0, including blank, leaves DtDelib Nothing.
        If Val(element(7)) <> 0 Then
            Charge.DtDelib = New Base_Date
            Charge.DtDelib.V = element(7)
        End If

        Charge.MtDepTransf = New Base_Montant
        Charge.MtDepTransf.V = element(4)

        Charge.MtAmort = New Base_Montant
        Charge.MtAmort.V = element(5)

        Charge.MtDotAmort = New Base_Montant
        Charge.MtDotAmort.V = element(6)




        Return Charge
    End Function


    ''' <summary>
    ''' Builds a third-party operation record whose columns after element(4) depend on the phase in
    ''' elementPar(3).
    ''' </summary>
    Public Function A9()

        Dim Tiers As New TTiers

        Tiers.CodOper = New Base_ChaineNum10
        Tiers.CodOper.V = element(1)

        Tiers.LibOper = New Base_Texte100
        Tiers.LibOper.V = element(2)

        ' The deliberation date is set without a Val check, unlike most builders here.
        Tiers.DtDelib = New Base_Date
        Tiers.DtDelib.V = element(3)

        Tiers.NatTrav = New Base_Texte100
        Tiers.NatTrav.V = element(4)

        ' In phases below 3, 5 and 6, direction and chapter come from element(8) and element(9),
        ' and the in-year and cumulative realized amounts are fixed at 0,00. In other phases
        ' direction and chapter come from element(11) and element(12), and the realized amounts
        ' are read from columns.
        If CInt(elementPar(3)) < 3 Or CInt(elementPar(3)) = 5 Or CInt(elementPar(3)) = 6 Then
            Tiers.CodRD = New ATCodRD
            Tiers.CodRD.V = [Enum].Parse(GetType(ATCodRDV), element(8))
            Tiers.CodChapitre = New Base_Texte30
            Tiers.CodChapitre.V = element(9)
            ' CodOperR is one-based and TypOpDep is parsed by name; each is created only when its
            ' column has non-blank text.
            If Trim(element(11)) <> "" Then
                Tiers.CodOperR = New ATCodOperR
                Tiers.CodOperR.V = [Enum].Parse(GetType(ATCodOperRV), Str(CInt(element(11) - 1)))
            End If
            If Trim(element(10)) <> "" Then
                Tiers.TypOpDep = New TTypOpDep
                Tiers.TypOpDep.V = [Enum].Parse(GetType(TTypOpDepV), element(10))
            End If


            Tiers.MtRealCumulPrec = New Base_Montant
            Tiers.MtRealCumulPrec.V = element(5)

            Tiers.RAR = New Base_Montant
            Tiers.RAR.V = element(6)


            Tiers.MtCredOuv = New Base_Montant
            Tiers.MtCredOuv.V = element(7)

            Tiers.MtRealExer = New Base_Montant
            Tiers.MtRealExer.V = "0,00"

            Tiers.MtCumulReal = New Base_Montant
            Tiers.MtCumulReal.V = "0,00"

        Else

            Tiers.CodRD = New ATCodRD
            Tiers.CodRD.V = [Enum].Parse(GetType(ATCodRDV), element(11))

            Tiers.CodChapitre = New Base_Texte30
            Tiers.CodChapitre.V = element(12)

            If Trim(element(14)) <> "" Then
                Tiers.CodOperR = New ATCodOperR
                Tiers.CodOperR.V = [Enum].Parse(GetType(ATCodOperRV), Str(CInt(element(14) - 1)))
            End If
            If Trim(element(13)) <> "" Then
                Tiers.TypOpDep = New TTypOpDep
                Tiers.TypOpDep.V = [Enum].Parse(GetType(TTypOpDepV), element(13))
            End If
            Tiers.MtRealCumulPrec = New Base_Montant
            Tiers.MtRealCumulPrec.V = element(5)

            Tiers.MtCredOuv = New Base_Montant
            Tiers.MtCredOuv.V = element(6)


            Tiers.MtRealExer = New Base_Montant
            Tiers.MtRealExer.V = element(7)

            Tiers.RAR = New Base_Montant
            Tiers.RAR.V = element(8)

            Tiers.MtCumulReal = New Base_Montant
            Tiers.MtCumulReal.V = element(10)

        End If


        Return Tiers
    End Function

    ''' <summary>
    ''' Builds an incoming asset record with variation Item01 and direction E.
    ''' </summary>
    Public Function A10_1()

        Dim Patrim As New TPatrimoine

        Patrim.CodVariPatrim = New ATCodVariPatrim
        Patrim.CodVariPatrim.V = ATCodVariPatrimV.Item01

        Patrim.CodEntreeSorti = New ATCodEntreeSorti
        Patrim.CodEntreeSorti.V = ATCodEntreeSortiV.E

        Patrim.CodModalAcqui = New ATCodModalAcqui
        Patrim.CodModalAcqui.V = ATCodModalAcquiV.Item99
        ' The acquisition mode defaults to Item99. A Val of element(6) below 6 switches to a
        ' one-based parse, so 1 gives underlying value 0 and 5 gives 4, while 6 or more keeps
        ' Item99.
        If Val(element(6)) < 6 Then
            Patrim.CodModalAcqui.V = [Enum].Parse(GetType(ATCodModalAcquiV), Str(CInt(element(6) - 1)))
        End If

        Patrim.DtAcquiBien = New Base_Date
        Patrim.DtAcquiBien.V = element(1)

        Patrim.LibBien = New Base_Texte100
        Patrim.LibBien.V = element(2)

        Patrim.MtValAcquiBien = New Base_Montant
        Patrim.MtValAcquiBien.V = element(3)

        Patrim.MtCumulAmortBien = New Base_Montant
        Patrim.MtCumulAmortBien.V = element(4)

        Patrim.DureeAmortBien = New Base_Num4
        Patrim.DureeAmortBien.V = element(5)


        Return Patrim
    End Function

    ''' <summary>
    ''' Builds an outgoing asset record with variation Item01. The disposal mode follows the same
    ''' one-based rule with a limit of 7: 1 to 6 are parsed and 7 or more gives Item99.
    ''' </summary>
    Public Function A10_2()

        Dim Patrim As New TPatrimoine

        Patrim.CodVariPatrim = New ATCodVariPatrim
        Patrim.CodVariPatrim.V = ATCodVariPatrimV.Item01

        Patrim.CodEntreeSorti = New ATCodEntreeSorti
        Patrim.CodEntreeSorti.V = ATCodEntreeSortiV.S

        Patrim.CodModalSorti = New ATCodModalSorti
        Patrim.CodModalSorti.V = ATCodModalSortiV.Item99
        If Val(element(9)) < 7 Then
            Patrim.CodModalSorti.V = [Enum].Parse(GetType(ATCodModalSortiV), Str(CInt(element(9) - 1)))
        End If

        Patrim.DtCessBienSorti = New Base_Date
        Patrim.DtCessBienSorti.V = element(1)

        Patrim.LibBien = New Base_Texte100
        Patrim.LibBien.V = element(2)

        Patrim.MtValAcquiBien = New Base_Montant
        Patrim.MtValAcquiBien.V = element(3)

        Patrim.DureeAmortBien = New Base_Num4
        Patrim.DureeAmortBien.V = element(4)

        Patrim.MtCumulAmortBien = New Base_Montant
        Patrim.MtCumulAmortBien.V = element(5)

        Patrim.MtVNCBienSorti = New Base_Montant
        Patrim.MtVNCBienSorti.V = element(6)

        Patrim.MtPrixCessBienSorti = New Base_Montant
        Patrim.MtPrixCessBienSorti.V = element(7)

        Return Patrim
    End Function

    ''' <summary>
    ''' Builds the same record as A10_1, but with variation Item02.
    ''' </summary>
    Public Function A10_4()

        Dim Patrim As New TPatrimoine

        Patrim.CodVariPatrim = New ATCodVariPatrim
        Patrim.CodVariPatrim.V = ATCodVariPatrimV.Item02

        Patrim.CodEntreeSorti = New ATCodEntreeSorti
        Patrim.CodEntreeSorti.V = ATCodEntreeSortiV.E

        Patrim.CodModalAcqui = New ATCodModalAcqui
        Patrim.CodModalAcqui.V = ATCodModalAcquiV.Item99
        If Val(element(6)) < 6 Then
            Patrim.CodModalAcqui.V = [Enum].Parse(GetType(ATCodModalAcquiV), Str(CInt(element(6) - 1)))
        End If

        Patrim.DtAcquiBien = New Base_Date
        Patrim.DtAcquiBien.V = element(1)

        Patrim.LibBien = New Base_Texte100
        Patrim.LibBien.V = element(2)

        Patrim.MtValAcquiBien = New Base_Montant
        Patrim.MtValAcquiBien.V = element(3)

        Patrim.MtCumulAmortBien = New Base_Montant
        Patrim.MtCumulAmortBien.V = element(4)

        Patrim.DureeAmortBien = New Base_Num4
        Patrim.DureeAmortBien.V = element(5)


        Return Patrim
    End Function

    ''' <summary>
    ''' Builds the same record as A10_2, but with variation Item02.
    ''' </summary>
    Public Function A10_5()

        Dim Patrim As New TPatrimoine

        Patrim.CodVariPatrim = New ATCodVariPatrim
        Patrim.CodVariPatrim.V = ATCodVariPatrimV.Item02

        Patrim.CodEntreeSorti = New ATCodEntreeSorti
        Patrim.CodEntreeSorti.V = ATCodEntreeSortiV.S

        Patrim.CodModalSorti = New ATCodModalSorti
        Patrim.CodModalSorti.V = ATCodModalSortiV.Item99
        If Val(element(9)) < 7 Then
            Patrim.CodModalSorti.V = [Enum].Parse(GetType(ATCodModalSortiV), Str(CInt(element(9) - 1)))
        End If

        Patrim.DtCessBienSorti = New Base_Date
        Patrim.DtCessBienSorti.V = element(1)

        Patrim.LibBien = New Base_Texte100
        Patrim.LibBien.V = element(2)

        Patrim.MtValAcquiBien = New Base_Montant
        Patrim.MtValAcquiBien.V = element(3)

        Patrim.DureeAmortBien = New Base_Num4
        Patrim.DureeAmortBien.V = element(4)

        Patrim.MtCumulAmortBien = New Base_Montant
        Patrim.MtCumulAmortBien.V = element(5)

        Patrim.MtVNCBienSorti = New Base_Montant
        Patrim.MtVNCBienSorti.V = element(6)

        Patrim.MtPrixCessBienSorti = New Base_Montant
        Patrim.MtPrixCessBienSorti.V = element(7)


        Return Patrim
    End Function
    ''' <summary>
    ''' Builds a breakdown row in a different column order from A7_11_12_21_22_23. Chapter, article,
    ''' label and amount come first, and the four codes, parsed by name, sit in element(5) to
    ''' element(8). No service name or grouping is set.
    ''' </summary>
    Public Function A11()

        Dim Ventil As New TVentilation

        Ventil.CodTypVentil = New ATCodTypVentil
        Ventil.CodTypVentil.V = [Enum].Parse(GetType(ATCodTypVentilV), element(5))

        Ventil.CodInvFonc = New ATCodInvFonc
        Ventil.CodInvFonc.V = [Enum].Parse(GetType(ATCodInvFoncV), element(6))

        Ventil.TypOpBudg = New ATTypOpBudgAnnexe
        Ventil.TypOpBudg.V = [Enum].Parse(GetType(ATTypOpBudgAnnexeV), element(7))

        Ventil.CodRD = New ATCodRD
        Ventil.CodRD.V = [Enum].Parse(GetType(ATCodRDV), element(8))

        Ventil.CodChapitre = New Base_Texte30
        Ventil.CodChapitre.V = element(1)

        Ventil.CodArticle = New Base_Texte30
        Ventil.CodArticle.V = element(2)

        Ventil.LibCpte = New Base_Texte100
        Ventil.LibCpte.V = element(3)

        Ventil.MtVentil = New Base_Montant
        Ventil.MtVentil.V = element(4)

        Return Ventil
    End Function


    ''' <summary>
    ''' Builds a European fund entry. Which text fields are filled depends on the pair formed by the
    ''' destination text in element(8) and the direction in element(9).
    ''' </summary>
    Public Function A12()
        Dim FondEuropeen As New TFondEuropeen

        FondEuropeen.LibFondsEuropeen = New Base_Texte100
        FondEuropeen.LibFondsEuropeen.V = element(7)

        FondEuropeen.CodDestFonds = New ATCodDestFonds
        ' CodDestFonds reads element(8) as a one-based number, so 01 and 1 both give underlying
        ' value 0. The text tests below compare with 01 and 02 exactly, so 1 fills no text fields.
        FondEuropeen.CodDestFonds.V = [Enum].Parse(GetType(ATCodDestFondsV), Str(CInt(element(8) - 1)))
        FondEuropeen.CodRDDJust = New ATCodRDDJust
        FondEuropeen.CodRDDJust.V = [Enum].Parse(GetType(ATCodRDDJustV), element(9))

        ' Five pairs are handled: 01 R, 01 D, 01 DJ, 02 R and 02 DJ. Any other pair, such as 02 D,
        ' sets only the codes and MtFond. The column holding each label shifts between pairs.
        If element(8) = "01" And element(9) = "R" Then

            FondEuropeen.LibOper = New Base_Texte100
            FondEuropeen.LibOper.V = element(1)

            FondEuropeen.CodArticle = New Base_Texte30
            FondEuropeen.CodArticle.V = element(2)

        End If

        If element(8) = "01" And element(9) = "D" Then
            FondEuropeen.LibMesure = New Base_Texte100
            FondEuropeen.LibMesure.V = element(1)

            FondEuropeen.LibBenef = New Base_Texte100
            FondEuropeen.LibBenef.V = element(2)
            FondEuropeen.LibOper = New Base_Texte100
            FondEuropeen.LibOper.V = element(3)
            FondEuropeen.CodArticle = New Base_Texte30
            FondEuropeen.CodArticle.V = element(4)


        End If

        If element(8) = "01" And element(9) = "DJ" Then
            FondEuropeen.LibMesure = New Base_Texte100
            FondEuropeen.LibMesure.V = element(1)
            FondEuropeen.LibBenef = New Base_Texte100
            FondEuropeen.LibBenef.V = element(2)
            FondEuropeen.LibOper = New Base_Texte100
            FondEuropeen.LibOper.V = element(3)
            FondEuropeen.LibEmetteurs = New Base_Texte100
            FondEuropeen.LibEmetteurs.V = element(4)
            FondEuropeen.DtAcquit = New Base_Date
            FondEuropeen.DtAcquit.V = element(5)
            FondEuropeen.CodArticle = New Base_Texte30
            ' Both DJ cases give CodArticle empty text rather than leaving it Nothing.
            FondEuropeen.CodArticle.V = ""

        End If

        If element(8) = "02" And element(9) = "R" Then
            FondEuropeen.CodArticle = New Base_Texte30
            FondEuropeen.CodArticle.V = element(1)

        End If

        If element(8) = "02" And element(9) = "DJ" Then
            FondEuropeen.LibMesure = New Base_Texte100
            FondEuropeen.LibMesure.V = element(1)
            FondEuropeen.LibOper = New Base_Texte100
            FondEuropeen.LibOper.V = element(2)
            FondEuropeen.LibEmetteurs = New Base_Texte100
            FondEuropeen.LibEmetteurs.V = element(3)
            FondEuropeen.DtAcquit = New Base_Date
            ' In the 02 DJ case element(4) is skipped and the date is read from element(5), as in
            ' the 01 DJ case.
            FondEuropeen.DtAcquit.V = element(5)
            FondEuropeen.CodArticle = New Base_Texte30
            FondEuropeen.CodArticle.V = ""

        End If


        ' MtFond always comes from element(6), which no text branch reads.
        FondEuropeen.MtFond = New Base_Montant
        FondEuropeen.MtFond.V = element(6)


        Return FondEuropeen
    End Function


    ''' <summary>
    ''' Builds a guaranteed-loan record with loan type Item09.
    ''' </summary>
    Public Function B1_1()

        Dim Emprunt As New TEmprunt

        Emprunt.CodTypEmpr = New ATCodTypEmprunt
        Emprunt.CodTypEmpr.V = ATCodTypEmpruntV.Item09

        Emprunt.CodTypEmprGaranti = New ATCodTypEmprGaranti
        ' The text 99 maps straight to Item99; any other value is read as a one-based number, so 1
        ' gives underlying value 0.
        If element(20) <> "99" Then
            Emprunt.CodTypEmprGaranti.V = [Enum].Parse(GetType(ATCodTypEmprGarantiV), Str(CInt(element(20)) - 1))
        Else
            Emprunt.CodTypEmprGaranti.V = ATCodTypEmprGarantiV.Item99
        End If

        Emprunt.CodProfilAmort = New ATCodProfilAmort
        Emprunt.CodProfilAmort.V = [Enum].Parse(GetType(ATCodProfilAmortV), element(2))

        Emprunt.AnEncaisse = New Base_Annee
        Emprunt.AnEncaisse.V = element(1)

        Emprunt.ObjEmpr = New Base_Texte100
        Emprunt.ObjEmpr.V = element(4)

        Emprunt.MtEmprOrig = New Base_Montant
        Emprunt.MtEmprOrig.V = element(6)

        Emprunt.DureeRest = New Base_Montant
        Emprunt.DureeRest.V = element(8)

        Emprunt.LibOrgaPreteur = New Base_Texte100
        Emprunt.LibOrgaPreteur.V = element(5)

        Emprunt.CodPeriodRemb = New ATCodPeriod
        Emprunt.CodPeriodRemb.V = [Enum].Parse(GetType(ATCodPeriodV), element(9))

        Emprunt.CodTyptxInit = New ATCodTyptx
        Emprunt.CodTyptxInit.V = [Enum].Parse(GetType(ATCodTyptxV), element(10))

        Emprunt.CodTyptxDtVote = New ATCodTyptx
        Emprunt.CodTyptxDtVote.V = [Enum].Parse(GetType(ATCodTyptxV), element(13))

        Emprunt.IndexTxVariInit = New Base_Texte100
        Emprunt.IndexTxVariInit.V = element(11)

        Emprunt.TxActuaInit = New Base_Pourcentage_3deci
        Emprunt.TxActuaInit.V = element(12)

        Emprunt.CodNatEmpr = New ATCodNatEmpr
        Emprunt.CodNatEmpr.V = [Enum].Parse(GetType(ATCodNatEmprV), element(16))

        Emprunt.IndexTxVariDtVote = New Base_Texte100
        Emprunt.IndexTxVariDtVote.V = element(14)

        Emprunt.TxActua = New Base_Pourcentage_3deci
        Emprunt.TxActua.V = element(15)

        Emprunt.IndiceEmpr = New Base_Texte100
        Emprunt.IndiceEmpr.V = element(17)

        Emprunt.MtIntExer = New Base_Montant
        Emprunt.MtIntExer.V = element(18)

        Emprunt.MtCapitalExer = New Base_Montant
        Emprunt.MtCapitalExer.V = element(19)

        ' The same phase test routes element(7) into one of the two capital-due fields.
        If CInt(elementPar(3)) < 3 Or CInt(elementPar(3)) = 5 Or CInt(elementPar(3)) = 6 Then

            Emprunt.MtCapitalRestDu_01_01 = New Base_Montant
            Emprunt.MtCapitalRestDu_01_01.V = element(7)
        Else
            Emprunt.MtCapitalRestDu_31_12 = New Base_Montant
            Emprunt.MtCapitalRestDu_31_12.V = element(7)

        End If

        Emprunt.NomBenefEmprGaranti = New Base_Texte100
        Emprunt.NomBenefEmprGaranti.V = element(3)



        Return Emprunt
    End Function


    ''' <summary>
    ''' Builds the guaranteed-loan totals record with loan type Item10; element(5) is not read.
    ''' </summary>
    Public Function B1_2()

        Dim Emprunt As New TEmprunt

        Emprunt.CodTypEmpr = New ATCodTypEmprunt
        Emprunt.CodTypEmpr.V = ATCodTypEmpruntV.Item10

        Emprunt.TotGarEchoirExer = New Base_Montant
        Emprunt.TotGarEchoirExer.V = element(1)

        Emprunt.Tot1Annuite = New Base_Montant
        Emprunt.Tot1Annuite.V = element(2)

        Emprunt.AnnuitNetDette = New Base_Montant
        Emprunt.AnnuitNetDette.V = element(3)

        Emprunt.ProvGarantiEmpr = New Base_Montant
        Emprunt.ProvGarantiEmpr.V = element(4)

        Emprunt.RReelFon = New Base_Montant
        Emprunt.RReelFon.V = element(6)

        Return Emprunt
    End Function

    Public Function B1_3()

        Dim CredBail As New TCreditBail

        CredBail.ExerContr = New Base_Annee
        CredBail.ExerContr.V = element(1)

        CredBail.CodTypContr = New ATTypContrCredBail
        CredBail.CodTypContr.V = ATTypContrCredBailV.M
        If element(2) <> "M" Then
            CredBail.CodTypContr.V = ATTypContrCredBailV.I
        End If

        CredBail.NatBienContr = New Base_Texte100
        CredBail.NatBienContr.V = element(3)

        CredBail.MtRedevExer = New Base_Montant
        CredBail.MtRedevExer.V = element(4)

        CredBail.LibCredBail = New Base_Texte100
        CredBail.LibCredBail.V = element(5)

        CredBail.DureeContr = New Base_Num4
        CredBail.DureeContr.V = element(6)

        CredBail.MtRedevN_1 = New Base_Montant
        CredBail.MtRedevN_1.V = element(7)

        CredBail.MtRedevN_2 = New Base_Montant
        CredBail.MtRedevN_2.V = element(8)

        CredBail.MtRedevN_3 = New Base_Montant
        CredBail.MtRedevN_3.V = element(9)

        CredBail.MtRedevN_4 = New Base_Montant
        CredBail.MtRedevN_4.V = element(10)

        CredBail.MtCumulRest = New Base_Montant
        CredBail.MtCumulRest.V = element(11)

        Return CredBail
    End Function



    ''' <summary>
    ''' Builds a partnership contract record from element(1) to element(10); only the end date is
    ''' optional and is kept when Val of element(8) is non-zero.
    ''' </summary>
    Public Function B1_4()

        Dim PPP As New TPPP

        PPP.LibContr = New Base_Texte100
        PPP.LibContr.V = element(1)

        PPP.AnnSignContr = New Base_Annee
        PPP.AnnSignContr.V = element(2)

        PPP.NomOrgaContr = New Base_Texte100
        PPP.NomOrgaContr.V = element(3)

        PPP.NatPrestaContr = New Base_Texte100
        PPP.NatPrestaContr.V = element(4)

        PPP.MtTotContr = New Base_Montant
        PPP.MtTotContr.V = element(5)

        PPP.MtRemunCoContr = New Base_Montant
        PPP.MtRemunCoContr.V = element(6)

        PPP.DureeContr = New Base_Num4
        PPP.DureeContr.V = element(7)

        If Val(element(8)) <> 0 Then
            PPP.DtFinContr = New Base_Date
            PPP.DtFinContr.V = element(8)
        End If

        PPP.PartInvest = New Base_Montant
        PPP.PartInvest.V = element(9)

        PPP.PartNetteInvest = New Base_Montant
        PPP.PartNetteInvest.V = element(10)

        Return PPP
    End Function


    ''' <summary>
    ''' Builds an other-commitment record. Each coded field is compared with exact text, and a value
    ''' matching none leaves that field's V at its value from construction.
    ''' </summary>
    Public Function B1_5()

        Dim AutrEng As New TAutreEngagement

        AutrEng.CodTypAutEng = New ATCodTypAutEng
        ' The type is D for exact D in element(10) and R otherwise.
        AutrEng.CodTypAutEng.V = ATCodTypAutEngV.D
        If element(10) <> "D" Then
            AutrEng.CodTypAutEng.V = ATCodTypAutEngV.R
        End If

        AutrEng.CodArticle = New ATCodArticleAutresEng
        If element(1) = "8017" Then
            AutrEng.CodArticle.V = ATCodArticleAutresEngV.Item8017
        End If
        If element(1) = "8018" Then
            AutrEng.CodArticle.V = ATCodArticleAutresEngV.Item8018
        End If
        If element(1) = "8026" Then
            AutrEng.CodArticle.V = ATCodArticleAutresEngV.Item8026
        End If
        If element(1) = "8027" Then
            AutrEng.CodArticle.V = ATCodArticleAutresEngV.Item8027
        End If
        If element(1) = "8028" Then
            AutrEng.CodArticle.V = ATCodArticleAutresEngV.Item8028
        End If

        ' CodTypPersoMorale exists only for a non-empty element(11). A value other than U, P, E or
        ' X creates it without setting V.
        If element(11) <> "" Then
            AutrEng.CodTypPersoMorale = New ATCodTypPersoMorale
            If element(11) = "U" Then
                AutrEng.CodTypPersoMorale.V = ATCodTypPersoMoraleV.U
            End If
            If element(11) = "P" Then
                AutrEng.CodTypPersoMorale.V = ATCodTypPersoMoraleV.P
            End If
            If element(11) = "E" Then
                AutrEng.CodTypPersoMorale.V = ATCodTypPersoMoraleV.E
            End If
            If element(11) = "X" Then
                AutrEng.CodTypPersoMorale.V = ATCodTypPersoMoraleV.X
            End If
        End If

        AutrEng.AnnOrig = New Base_Annee
        AutrEng.AnnOrig.V = element(2)

        AutrEng.NatEng = New Base_Texte100
        AutrEng.NatEng.V = element(3)

        AutrEng.NomOrgaBenef = New Base_Texte100
        AutrEng.NomOrgaBenef.V = element(4)

        AutrEng.DureeEng = New Base_Num4
        AutrEng.DureeEng.V = element(9)

        ' CodePeriod is always created, and element(5) is matched against M, I, S, A, B and X.
        AutrEng.CodePeriod = New ATCodPeriod
        If element(5) = "M" Then
            AutrEng.CodePeriod.V = ATCodPeriodV.M
        End If
        If element(5) = "I" Then
            AutrEng.CodePeriod.V = ATCodPeriodV.I
        End If
        If element(5) = "S" Then
            AutrEng.CodePeriod.V = ATCodPeriodV.S
        End If
        If element(5) = "A" Then
            AutrEng.CodePeriod.V = ATCodPeriodV.A
        End If
        If element(5) = "B" Then
            AutrEng.CodePeriod.V = ATCodPeriodV.B
        End If
        If element(5) = "X" Then
            AutrEng.CodePeriod.V = ATCodPeriodV.X
        End If

        AutrEng.MtDetteOrig = New Base_Montant
        AutrEng.MtDetteOrig.V = element(6)

        AutrEng.MtDette = New Base_Montant
        AutrEng.MtDette.V = element(7)

        AutrEng.MtAnnuit = New Base_Montant
        AutrEng.MtAnnuit.V = element(8)

        Return AutrEng
    End Function


    ''' <summary>
    ''' Returns one of two shapes of contribution record, chosen by the phase. Phases below 3, 5 and
    ''' 6 fill article, side, beneficiary, amount, name and purpose. Other phases fill legal nature,
    ''' beneficiary, amount and service label, from a different column order.
    ''' </summary>
    Public Function B1_7()

        If CInt(elementPar(3)) < 3 Or CInt(elementPar(3)) = 5 Or CInt(elementPar(3)) = 6 Then

            Dim UnConc As New TUnConcours

            UnConc.CodArticle = New Base_Texte30
            UnConc.CodArticle.V = element(1)

            UnConc.CodInvFonc = New ATCodInvFonc
            UnConc.CodInvFonc.V = ATCodInvFoncV.I
            If element(7) <> "I" Then
                UnConc.CodInvFonc.V = ATCodInvFoncV.F
            End If

            UnConc.LibOrgaBenef = New Base_Texte100
            UnConc.LibOrgaBenef.V = element(3)

            UnConc.MtSubv = New Base_Montant
            UnConc.MtSubv.V = element(5)

            UnConc.DenomOuNumSubv = New Base_Texte100
            UnConc.DenomOuNumSubv.V = element(2)

            UnConc.ObjSubv = New Base_Texte100
            UnConc.ObjSubv.V = element(6)

            Return UnConc
        Else

            Dim UnConc As New TUnConcours
            UnConc.CodNatJurBenefCA = New ATCodNatJurBenef
            ' element(4) must be an exact member name, or Enum.Parse throws.
            UnConc.CodNatJurBenefCA.V = [Enum].Parse(GetType(ATCodNatJurBenefV), element(4))


            UnConc.LibOrgaBenef = New Base_Texte100
            UnConc.LibOrgaBenef.V = element(1)

            UnConc.MtSubv = New Base_Montant
            UnConc.MtSubv.V = element(2)

            UnConc.LibPrestaNat = New Base_Texte100
            UnConc.LibPrestaNat.V = element(3)

            Return UnConc
        End If
    End Function


    ''' <summary>
    ''' Builds a multi-year authorization record: type P for exact P in element(9) and E otherwise,
    ''' with subtype always S.
    ''' </summary>
    Public Function B2_1_2()

        Dim APCP As New TAPCP

        APCP.CodTypAutori = New ATCodTypAutori
        APCP.CodTypAutori.V = ATCodTypAutoriV.P
        If element(9) <> "P" Then
            APCP.CodTypAutori.V = ATCodTypAutoriV.E
        End If

        APCP.CodSTypAutori = New ATCodSTypAutori
        APCP.CodSTypAutori.V = ATCodSTypAutoriV.S

        APCP.LibAutori = New Base_Texte100
        APCP.LibAutori.V = element(1)

        APCP.MtAutoriPrec = New Base_Montant
        APCP.MtAutoriPrec.V = element(2)

        APCP.MtAutoriVote = New Base_Montant
        APCP.MtAutoriVote.V = element(3)

        APCP.MtCPAnt = New Base_Montant
        APCP.MtCPAnt.V = element(5)

        APCP.MtCPOuv = New Base_Montant
        APCP.MtCPOuv.V = element(6)

        ' element(7) feeds MtCredAFinanc_NPlus1 in phases below 3, 5 and 6 and MtCPReal otherwise;
        ' element(8) always feeds MtCredAFinanc_Sup_NPlus1.
        If CInt(elementPar(3)) < 3 Or CInt(elementPar(3)) = 5 Or CInt(elementPar(3)) = 6 Then

            APCP.MtCredAFinanc_NPlus1 = New Base_Montant
            APCP.MtCredAFinanc_NPlus1.V = element(7)


        Else

            APCP.MtCPReal = New Base_Montant
            APCP.MtCPReal.V = element(7)

        End If

        APCP.MtCredAFinanc_Sup_NPlus1 = New Base_Montant
        APCP.MtCredAFinanc_Sup_NPlus1.V = element(8)

        Return APCP
    End Function

    ''' <summary>
    ''' Builds an assigned-receipt record in which element(7) picks which of the three amounts
    ''' receives element(4).
    ''' </summary>
    Public Function B3()

        Dim RecetteA As New TRecetteAffectee


        RecetteA.CodRAffect = New Base_Texte2
        RecetteA.CodRAffect.V = element(5)
        RecetteA.LibRAffect = New Base_Texte100
        RecetteA.LibRAffect.V = element(6)
        RecetteA.CodChapitre = New Base_Texte30
        RecetteA.CodChapitre.V = element(1)
        RecetteA.CodArticle = New Base_Texte30
        RecetteA.CodArticle.V = element(2)
        RecetteA.LibArticle = New Base_Texte100
        RecetteA.LibArticle.V = element(3)

        ' A puts the amount in MtRAE0101, R in MtR and D in MtD, with the other two set to 0,00.
        ' Any other letter leaves all three Nothing.
        If element(7) = "A" Then
            RecetteA.MtRAE0101 = New Base_Montant
            RecetteA.MtRAE0101.V = element(4)
            RecetteA.MtR = New Base_Montant
            RecetteA.MtR.V = "0,00"

            RecetteA.MtD = New Base_Montant
            RecetteA.MtD.V = "0,00"
        End If

        If element(7) = "R" Then
            RecetteA.MtRAE0101 = New Base_Montant
            RecetteA.MtRAE0101.V = "0,00"

            RecetteA.MtR = New Base_Montant
            RecetteA.MtR.V = element(4)

            RecetteA.MtD = New Base_Montant
            RecetteA.MtD.V = "0,00"
        End If

        If element(7) = "D" Then
            RecetteA.MtRAE0101 = New Base_Montant
            RecetteA.MtRAE0101.V = "0,00"

            RecetteA.MtR = New Base_Montant
            RecetteA.MtR.V = "0,00"

            RecetteA.MtD = New Base_Montant
            RecetteA.MtD.V = element(4)
        End If
        Return RecetteA
    End Function

    ''' <summary>
    ''' Builds a staff line of agent type I, full-time and permanent, with EffectifBud taken from
    ''' element(3).
    ''' </summary>
    Public Function Personnel1()

        Dim Perso As New TPersonnel

        '=== Type d'effectif
        Perso.CodTypAgent = New ATCodTypAgent
        Perso.CodTypAgent.V = ATCodTypAgentV.I
        Perso.EmploiGradeAgent = New Base_Texte100
        Perso.EmploiGradeAgent.V = element(1)
        '=== Catégorie d'agent
        Perso.CodCatAgent = New ATCodCatAgent
        Perso.CodCatAgent.V = [Enum].Parse(GetType(ATCodCatAgentV), element(2))


        Perso.TempsComplet = New Base_Booleen
        Perso.TempsComplet.V = True
        Perso.Permanent = New Base_Booleen
        Perso.Permanent.V = True
        '=== secteurs d'activité
        If element(9) = "OTR" Then
            element(9) = "X"
        End If

        Perso.CodSectAgentTitulaire = New ATCodSectAgentTitulaire
        Perso.CodSectAgentTitulaire.V = [Enum].Parse(GetType(ATCodSectAgentTitulaireV), element(9))

        '=== Nombre de postes budgétaires
        Perso.EffectifBud = New Base_Montant
        Perso.EffectifBud.V = element(3)

        Return Perso
    End Function

    ''' <summary>
    ''' Builds the same record as Personnel1, except that TempsComplet is False and EffectifBud is
    ''' read from element(4).
    ''' </summary>
    Public Function Personnel2()

        Dim Perso As New TPersonnel
        '=== Type d'effectif
        Perso.CodTypAgent = New ATCodTypAgent
        Perso.CodTypAgent.V = ATCodTypAgentV.I
        Perso.EmploiGradeAgent = New Base_Texte100
        Perso.EmploiGradeAgent.V = element(1)
        '=== Catégorie d'agent
        Perso.CodCatAgent = New ATCodCatAgent
        Perso.CodCatAgent.V = [Enum].Parse(GetType(ATCodCatAgentV), element(2))

        Perso.TempsComplet = New Base_Booleen
        Perso.TempsComplet.V = False
        Perso.Permanent = New Base_Booleen
        Perso.Permanent.V = True
        '=== secteurs d'activité
        If element(9) = "OTR" Then
            element(9) = "X"
        End If

        Perso.CodSectAgentTitulaire = New ATCodSectAgentTitulaire
        Perso.CodSectAgentTitulaire.V = [Enum].Parse(GetType(ATCodSectAgentTitulaireV), element(9))

        '=== Effectif pourvu
        Perso.EffectifBud = New Base_Montant
        Perso.EffectifBud.V = element(4)
        Return Perso
    End Function

    Public Function Personnel3()

        Dim Perso As New TPersonnel

        Perso.CodTypAgent = New ATCodTypAgent
        Perso.CodTypAgent.V = ATCodTypAgentV.I
        Perso.EmploiGradeAgent = New Base_Texte100
        Perso.EmploiGradeAgent.V = element(1)
        '=== Catégorie d'agent
        Perso.CodCatAgent = New ATCodCatAgent
        Perso.CodCatAgent.V = [Enum].Parse(GetType(ATCodCatAgentV), element(2))

        '=== secteurs d'activité
        Perso.CodSectAgentTitulaire = New ATCodSectAgentTitulaire
        Perso.CodSectAgentTitulaire.V = [Enum].Parse(GetType(ATCodSectAgentTitulaireV), element(9))
        '=== Effectif pourvu
        Perso.EffectifPourvu = New Base_Montant
        Perso.EffectifPourvu.V = element(6)
        Return Perso
    End Function
    ''' <summary>
    ''' Builds a staff line of agent type N with EffectifPourvu from element(7); like Personnel3, it
    ''' parses element(9) directly.
    ''' </summary>
    Public Function Personnel4()

        Dim Perso As New TPersonnel
        Perso.CodTypAgent = New ATCodTypAgent
        Perso.CodTypAgent.V = ATCodTypAgentV.N
        '=== Emploi grade
        Perso.EmploiGradeAgent = New Base_Texte100
        Perso.EmploiGradeAgent.V = element(1)
        '=== Catégorie d'agent
        Perso.CodCatAgent = New ATCodCatAgent
        Perso.CodCatAgent.V = [Enum].Parse(GetType(ATCodCatAgentV), element(2))
        '=== secteurs d'activité
        Perso.CodSectAgentTitulaire = New ATCodSectAgentTitulaire
        Perso.CodSectAgentTitulaire.V = [Enum].Parse(GetType(ATCodSectAgentTitulaireV), element(9))
        '=== Effectif pourvu
        Perso.EffectifPourvu = New Base_Montant
        Perso.EffectifPourvu.V = element(7)

        Return Perso

    End Function

    ''' <summary>
    ''' Builds a staff line of agent type N with its own column layout: permanence, grade, category,
    ''' sector, index, pay, contract reason and contract nature.
    ''' </summary>
    Public Function PersonnelS()

        Dim Perso As New TPersonnel

        Perso.CodTypAgent = New ATCodTypAgent
        Perso.CodTypAgent.V = ATCodTypAgentV.N

        Perso.Permanent = New Base_Booleen
        ' Permanent is True only for exact V in element(1).
        If element(1) = "V" Then
            Perso.Permanent.V = True
        Else
            Perso.Permanent.V = False
        End If

        Perso.EmploiGradeAgent = New Base_Texte100
        Perso.EmploiGradeAgent.V = element(2)

        Perso.CodCatAgent = New ATCodCatAgent
        Perso.CodCatAgent.V = [Enum].Parse(GetType(ATCodCatAgentV), element(3))

        Perso.CodSectAgentNonTitulaire = New ATCodSectAgentNonTitulaire

        ' OTR is rewritten to X in the shared row, as in Personnel1, but here on element(4).
        If element(4) = "OTR" Then
            element(4) = "X"
        End If
        Perso.CodSectAgentNonTitulaire.V = [Enum].Parse(GetType(ATCodSectAgentNonTitulaireV), element(4))


        Perso.IndiceAgent = New Base_Texte50
        Perso.IndiceAgent.V = element(5)

        Perso.RemunAgent = New Base_Montant
        Perso.RemunAgent.V = element(6)

        Perso.CodMotifContrAgent = New ATCodMotifContrAgent
        ' The contract reason is matched against fifteen exact, case-sensitive codes, and any
        ' other value leaves V at its value from construction.
        If element(7) = "3a" Then
            Perso.CodMotifContrAgent.V = ATCodMotifContrAgentV.Item3a
        End If
        If element(7) = "3b" Then
            Perso.CodMotifContrAgent.V = ATCodMotifContrAgentV.Item3b
        End If
        If element(7) = "31" Then
            Perso.CodMotifContrAgent.V = ATCodMotifContrAgentV.Item31
        End If
        If element(7) = "32" Then
            Perso.CodMotifContrAgent.V = ATCodMotifContrAgentV.Item32
        End If
        If element(7) = "331" Then
            Perso.CodMotifContrAgent.V = ATCodMotifContrAgentV.Item331
        End If
        If element(7) = "332" Then
            Perso.CodMotifContrAgent.V = ATCodMotifContrAgentV.Item332
        End If
        If element(7) = "333" Then
            Perso.CodMotifContrAgent.V = ATCodMotifContrAgentV.Item333
        End If
        If element(7) = "334" Then
            Perso.CodMotifContrAgent.V = ATCodMotifContrAgentV.Item334
        End If
        If element(7) = "335" Then
            Perso.CodMotifContrAgent.V = ATCodMotifContrAgentV.Item335
        End If
        If element(7) = "34" Then
            Perso.CodMotifContrAgent.V = ATCodMotifContrAgentV.Item34
        End If
        If element(7) = "38" Then
            Perso.CodMotifContrAgent.V = ATCodMotifContrAgentV.Item38
        End If
        If element(7) = "47" Then
            Perso.CodMotifContrAgent.V = ATCodMotifContrAgentV.Item47
        End If
        If element(7) = "110" Then
            Perso.CodMotifContrAgent.V = ATCodMotifContrAgentV.Item110
        End If
        If element(7) = "1101" Then
            Perso.CodMotifContrAgent.V = ATCodMotifContrAgentV.Item1101
        End If
        If element(7) = "A" Then
            Perso.CodMotifContrAgent.V = ATCodMotifContrAgentV.A
        End If

        Perso.NatureContrat = New ATNatureContrat
        ' Text of up to three characters is parsed whole as a member name. Longer text supplies
        ' its first character as the member name and characters 16 onward as LibelleNatureContrat.
        ' A 20-character value gives a five-character label, and 4 to 15 characters give an empty
        ' label.
        If Len(element(8)) <= 3 Then
            Perso.NatureContrat.V = [Enum].Parse(GetType(ATNatureContratV), element(8))
        Else
            Perso.NatureContrat.V = [Enum].Parse(GetType(ATNatureContratV), Mid(element(8), 1, 1))
            Perso.LibelleNatureContrat = New Base_Texte100
            Perso.LibelleNatureContrat.V = Mid(element(8), 16, Len(element(8)))
        End If

        Return Perso
    End Function

    ''' <summary>
    ''' Copies element(1) and element(2) into the elected member's name and the financed action.
    ''' </summary>
    Public Function C1_2()

        Dim Formation As New TFormation

        Formation.NomElu = New Base_Texte100
        Formation.NomElu.V = element(1)

        Formation.ActionFinanc = New Base_Texte100
        Formation.ActionFinanc.V = element(2)

        Return Formation
    End Function

    Public Function C2()

        Dim OrganismeEng As New TOrganismeEng

        OrganismeEng.CodNatEng = New ATCodNatEngOrganismeEng
        ' Nature code 99 maps to Item99, and anything else is read as a one-based number, so 1
        ' gives underlying value 0; CInt throws if element(6) is not numeric.
        If CInt(element(6)) = 99 Then
            OrganismeEng.CodNatEng.V = ATCodNatEngOrganismeEngV.Item99
        Else
            OrganismeEng.CodNatEng.V = [Enum].Parse(GetType(ATCodNatEngOrganismeEngV), Str(CInt(element(6) - 1)))
        End If

        OrganismeEng.NatEng = New Base_Texte100
        OrganismeEng.NatEng.V = element(1)
        OrganismeEng.NomOrgEng = New Base_Texte100
        OrganismeEng.NomOrgEng.V = element(2)
        OrganismeEng.RSOrgEng = New Base_Texte100
        OrganismeEng.RSOrgEng.V = element(3)
        OrganismeEng.NatJurOrgEng = New Base_Texte100
        OrganismeEng.NatJurOrgEng.V = element(4)
        OrganismeEng.MtOrgEng = New Base_Montant
        OrganismeEng.MtOrgEng.V = element(5)

        Return OrganismeEng
    End Function

    ''' <summary>
    ''' Builds a grouped-body record whose nature is Item01 unless element(5) equals 1, which gives
    ''' Item09.
    ''' </summary>
    Public Function C3_1()

        Dim OrganismeG As New TOrganismeGroup

        OrganismeG.CodNatOrgGroup = New ATCodNatOrgGroup
        OrganismeG.CodNatOrgGroup.V = ATCodNatOrgGroupV.Item01
        ' The text is compared with the number 1, so it is converted to a number first and both 1
        ' and 01 match.
        If element(5) = 1 Then
            OrganismeG.CodNatOrgGroup.V = ATCodNatOrgGroupV.Item09
        End If

        OrganismeG.NomOrgGroup = New Base_Texte100
        OrganismeG.NomOrgGroup.V = element(1)

        If Val(element(2)) <> 0 Then
            OrganismeG.DtAdhGroup = New Base_Date
            OrganismeG.DtAdhGroup.V = element(2)
        End If

        OrganismeG.CodModFinanc = New Base_Texte100
        OrganismeG.CodModFinanc.V = element(3)

        OrganismeG.MtFinancOrgGroup = New Base_Montant
        OrganismeG.MtFinancOrgGroup.V = element(4)

        Return OrganismeG
    End Function

    ''' <summary>
    ''' Builds an establishment or service record: nature is one-based from element(8), and the two
    ''' dates are optional.
    ''' </summary>
    Public Function C3_2_3_4()

        Dim Etab As New TEtab_Service

        Etab.CodNatEtab = New ATCodNatEtab
        Etab.CodNatEtab.V = [Enum].Parse(GetType(ATCodNatEtabV), Str(CInt(element(8) - 1)))

        Etab.LibCatEtab = New Base_Texte100
        Etab.LibCatEtab.V = element(1)

        Etab.LibEtab = New Base_Texte100
        Etab.LibEtab.V = element(2)

        If Val(element(3)) <> 0 Then
            Etab.DtCreatEtab = New Base_Date
            Etab.DtCreatEtab.V = element(3)
        End If
        Etab.NumDelibEtab = New Base_Texte30
        Etab.NumDelibEtab.V = element(4)

        If Val(element(5)) <> 0 Then
            Etab.DtDelibEtab = New Base_Date
            Etab.DtDelibEtab.V = element(5)
        End If

        Etab.LibNatActivEtab = New Base_Texte100
        Etab.LibNatActivEtab.V = element(6)

        Etab.IndicTVAEtab = New Base_Booleen
        Etab.IndicTVAEtab.V = False
        ' Only the exact uppercase text OUI sets the VAT flag; anything else leaves it False.
        If element(7) = "OUI" Then Etab.IndicTVAEtab.V = True

        Return Etab
    End Function

    Public Function C3_5()

        Dim Cons As New TConsolidation

        Cons.CodTypBudAgreg = New ATCodTypBudAgreg
        Cons.CodTypBudAgreg.V = ATCodTypBudAgregV.Item04

        ' The aggregated budget type stays Item04 for the text 04. Any other text goes through the
        ' one-based conversion, so 02 gives underlying value 1, and 4 without the leading zero
        ' also gives 3.
        If element(4) <> "04" Then
            Cons.CodTypBudAgreg.V = [Enum].Parse(GetType(ATCodTypBudAgregV), Str(CInt(element(4) - 1)))
        End If
        ' The 02 test is exact text, so 2 parses to the same type but adds no annex code, label or
        ' identifier.
        If element(4) = "02" Then
            Cons.CodBudAnnex = New Base_Alphanum2
            Cons.CodBudAnnex.V = element(7)

            Cons.LibBudAnnex = New Base_Texte100
            Cons.LibBudAnnex.V = element(8)
            Cons.SiretBudAnnexe = New Base_SiretSiren
            Cons.SiretBudAnnexe.V = element(9)

        End If
        Cons.CodInvFonc = New ATCodInvFonc
        Cons.CodInvFonc.V = [Enum].Parse(GetType(ATCodInvFoncV), element(5))

        Cons.CodRD = New ATCodRD
        Cons.CodRD.V = [Enum].Parse(GetType(ATCodRDV), element(6))

        Cons.MtCredOuv = New Base_Montant
        Cons.MtCredOuv.V = element(1)

        Cons.MtRealMandatTitre = New Base_Montant
        Cons.MtRealMandatTitre.V = element(2)

        Cons.RAR = New Base_Montant
        Cons.RAR.V = element(3)

        Return Cons
    End Function

    ''' <summary>
    ''' Builds a cross-flow record in the annex layout. The flux type is one-based from element(4),
    ''' and the side and direction are parsed by name, unlike Flux_Croise, which uses two-way
    ''' defaults.
    ''' </summary>
    Public Function C3_6()

        Dim Flux_C As New TFluxCroise

        Flux_C.CodTypFlux = New ATCodTypFlux
        Flux_C.CodTypFlux.V = [Enum].Parse(GetType(ATCodTypFluxV), Str(CInt(element(4) - 1)))
        Flux_C.CodInvFonc = New ATCodInvFonc
        Flux_C.CodInvFonc.V = [Enum].Parse(GetType(ATCodInvFoncV), element(5))

        Flux_C.CodRD = New ATCodRD
        Flux_C.CodRD.V = [Enum].Parse(GetType(ATCodRDV), element(6))

        Flux_C.MtCredOuv = New Base_Montant
        Flux_C.MtCredOuv.V = element(1)

        Flux_C.MtReal = New Base_Montant
        Flux_C.MtReal.V = element(2)

        Flux_C.MtRAR = New Base_Montant
        Flux_C.MtRAR.V = element(3)
        Return Flux_C
    End Function

    ''' <summary>
    ''' Builds a tax line with contribution type D.
    ''' </summary>
    Public Function D1()

        Dim Fisca As New TFiscalite

        Fisca.CodTypContrib = New ATCodTypContrib
        Fisca.CodTypContrib.V = ATCodTypContribV.D
        Fisca.CodSousTypContrib = New ATCodSousTypContrib
        ' 99 gives Item99 and 4 gives Item08. Every other value is one-based, so 1 gives
        ' underlying value 0 and 5 gives 4. Because these are exact-text tests, 04 goes to the
        ' one-based parse.
        If element(1) = "99" Then
            Fisca.CodSousTypContrib.V = ATCodSousTypContribV.Item99
        Else
            If element(1) = "4" Then
                Fisca.CodSousTypContrib.V = ATCodSousTypContribV.Item08
            Else
                Fisca.CodSousTypContrib.V = [Enum].Parse(GetType(ATCodSousTypContribV), Str(CInt(element(1) - 1)))
            End If

        End If

        ' The remaining fields are copied in column order from element(2) to element(8).
        Fisca.LibTaxe = New Base_Texte50
        Fisca.LibTaxe.V = element(2)

        Fisca.MtBaseNotif = New Base_Montant
        Fisca.MtBaseNotif.V = element(3)

        Fisca.TxVariBase = New Base_Gros_Pourcentage_3deci
        Fisca.TxVariBase.V = element(4)

        Fisca.TxApplicConsMunic = New Base_Montant_3deci
        Fisca.TxApplicConsMunic.V = element(5)

        Fisca.TxVariTx = New Base_Gros_Pourcentage_3deci
        Fisca.TxVariTx.V = element(6)

        Fisca.MtProdVote = New Base_Montant
        Fisca.MtProdVote.V = element(7)

        Fisca.TxVariProd = New Base_Taux
        Fisca.TxVariProd.V = element(8)


        Return Fisca
    End Function

    ''' <summary>
    ''' Builds the vote and signature block from element(1) to element(16), plus elementCol(9).
    ''' </summary>
    Public Function D2Signature()

        Dim Sign As New TSignature

        '=== Nombre de membres de l'organe dileberant
        Sign.NbrMembExer = New Base_Num4
        Sign.NbrMembExer.V = element(1)

        '=== Nombre de membres présents ou représentés
        Sign.NbrMembPresent = New Base_Num4
        Sign.NbrMembPresent.V = element(2)

        '=== Nombre de suffrages exprimés
        Sign.NbrSuffExprime = New Base_Num4
        Sign.NbrSuffExprime.V = element(3)

        '=== Nombre de vote pour
        Sign.NbrVotePour = New Base_Num4
        Sign.NbrVotePour.V = element(4)

        '=== Nombre de vote contre
        Sign.NbrVoteContre = New Base_Num4
        Sign.NbrVoteContre.V = element(5)

        '=== Nombre d'abstention
        Sign.NbrVoteAbstention = New Base_Num4
        Sign.NbrVoteAbstention.V = element(6)

        ' The convocation, presentation and deliberation dates fall back to the current date and
        ' time when Val of their column is 0. The transmission, publication and end dates are
        ' instead left Nothing.
        If Val(element(7)) <> 0 Then
            Sign.DtConvoc = New Base_Date
            Sign.DtConvoc.V = element(7)
        Else
            Sign.DtConvoc = New Base_Date
            Sign.DtConvoc.V = Date.Now
        End If

        '=== Libellé présentement par : 
        Sign.LibPresentPar = New Base_Texte100
        Sign.LibPresentPar.V = element(15)

        '=== Libellé présentement lieu
        Sign.LibPresentLieu = New Base_Texte100
        ' The presentation place comes from elementCol(9) rather than element, so that array must
        ' also be loaded before the call.
        Sign.LibPresentLieu.V = elementCol(9)


        If Val(element(8)) <> 0 Then
            Sign.DtPresent = New Base_Date
            Sign.DtPresent.V = element(8)
        Else
            Sign.DtPresent = New Base_Date
            Sign.DtPresent.V = Date.Now
        End If


        '=== Libellé délibération par : 
        Sign.LibDelibPar = New Base_Texte100
        Sign.LibDelibPar.V = element(16)

        '=== Libellé de délibération en réunion de la session
        Sign.LibReuniSession = New Base_Texte100
        Sign.LibReuniSession.V = element(9)

        '=== Lieu de délibération
        Sign.LibDelibLieu = New Base_Texte100
        Sign.LibDelibLieu.V = element(10)

        '=== Date de délibération 
        If Val(element(11)) <> 0 Then
            Sign.DtDelib = New Base_Date
            Sign.DtDelib.V = element(11)
        Else

            Sign.DtDelib = New Base_Date
            Sign.DtDelib.V = Date.Now

        End If

        '=== Date de transmission au Préfet 
        If Val(element(12)) <> 0 Then
            Sign.DtTransmPrefect = New Base_Date
            Sign.DtTransmPrefect.V = element(12)
        End If

        '=== Date de publication des délibérations
        If Val(element(13)) <> 0 Then
            Sign.DtPub = New Base_Date
            Sign.DtPub.V = element(13)
        End If


        '=== Libellé Fin : 
        Sign.LibFin = New Base_Texte100
        ' LibFin repeats element(10), the same column as LibDelibLieu.
        Sign.LibFin.V = element(10)

        '=== Date de fin 
        If Val(element(14)) <> 0 Then
            Sign.DtfFin = New Base_Date
            Sign.DtfFin.V = element(14)
        End If

        Return Sign
    End Function

    ''' <summary>
    ''' Builds one signatory from element(cpt), so the caller chooses which column holds the name.
    ''' </summary>
    Public Function D2Signataire(ByVal cpt As Integer)

        Dim Sign As New TSignataire


        Sign.Signataire = New Base_Texte100
        Sign.Signataire.V = element(cpt)


        Return Sign
    End Function
End Module
