''' <summary>
''' The Budget form shown over an export as Sub main shows it, and used the
''' way its user does.
''' </summary>
Public Class FormTests

    ''' <summary>
    ''' The type 1 export, with the unattended flag off.
    ''' </summary>
    Private Function Attended(Optional name As String = "type1") As String()
        ' Data reads the file anew on each call, so editing the parameter line here leaves the
        ' exports of other tests unchanged.
        Dim lines As String() = Data(name)
        lines(0) = WithField(lines(0), 5, "0")
        Return lines
    End Function

    <Fact>
    Public Sub OpeningShowsTheFormWithPrincipalCheckedAndTheDmNumberOfType6()
        ' Values are copied out inside the callback because ShowForm closes and disposes the form
        ' before it returns.
        Dim seen As New List(Of Object)
        Dim run = ShowForm(Attended("type6"),
            Sub(form)
                seen.AddRange({form.Text, form.Principal.Checked, form.Annexe.Checked, form.NoDM.Visible, form.NoDM.Text})
                form.Close()
            End Sub)
        Assert.StartsWith("DéMatérialisation des Actes Budgétaires", CStr(seen(0)))
        ' Skip(1).Take(3) is Principal checked, Annexe unchecked and the DM number box visible for
        ' the type 6 export.
        Assert.Equal({True, False, True}, seen.Skip(1).Take(3))
        Assert.Equal("DM2026-01", seen(4))
        Assert.Empty(run.Messages)
    End Sub

    <Fact>
    Public Sub AMissingOrEmptyExportIsRefusedWithAMessage()
        ' A Nothing export writes no BudgetDem, so the program has nothing to open; a single empty
        ' line is an export that exists but holds nothing.
        Dim missing = ShowForm(Nothing)
        Assert.Equal({"Erreur ouverture Fichier BudgetDem"}, missing.Messages)
        Assert.False(missing.WroteDocument)
        Dim empty = ShowForm({""})
        Assert.Equal({"Fichier BudgetDem vide traitement impossible"}, empty.Messages)
        Assert.False(empty.WroteDocument)
    End Sub

    <Fact>
    Public Sub ValiderWritesTheDocumentSaysWhereAndCloses()
        Dim run = ShowForm(Attended(), Sub(form) form.Valider.PerformClick())
        ' The success message names the path under M14EXP, and the form is closed by then, so
        ' StayedOpen stays False.
        Assert.Equal({"Fichier généré . Mémorisé dans C:\tmp\Budget.xml"}, run.Messages)
        Assert.False(run.StayedOpen)
        Dim document As TDocumentBudgetaire = run.Document()
        Assert.Equal("Commune de Verif", document.EnTeteDocBudgetaire.LibelleColl.V)
        Assert.Equal(8, document.Budget.LigneBudget.Length)
        ' The file's first line is the XML declaration, which must name ISO-8859-1.
        Assert.Contains("encoding=""ISO-8859-1""", IO.File.ReadAllLines(run.Folder & "C:\tmp\Budget.xml")(0))
        ' A lender type outside its table (01 to 03) cannot be written: the error alone is shown.
        Dim lines As String() = Attended()
        ' FindIndex gives the first A2_1 record; its field 1 is the lender type that is set
        ' outside its table.
        Dim loan As Integer = Array.FindIndex(lines, Function(l) l.StartsWith("A2_1|"))
        lines(loan) = WithField(lines(loan), 1, "4")
        Dim failed = ShowForm(lines, Sub(form) form.Valider.PerformClick())
        Assert.DoesNotContain("Fichier généré . Mémorisé dans C:\tmp\Budget.xml", failed.Messages)
        Assert.Single(failed.Messages)
        Assert.False(failed.WroteDocument)
    End Sub

    <Fact>
    Public Sub ADecisionModificativeWithoutItsNumberIsRefused()
        Dim lines As String() = Attended()
        ' Field 3 of the parameter line is the decision type, and 5 makes a decision modificative,
        ' which needs a DM number.
        lines(0) = WithField(lines(0), 3, "5")
        Dim box As String = Nothing
        Dim run = ShowForm(lines,
            Sub(form)
                ' Reading the box before Valider tells a hidden box (Nothing) from a shown empty
                ' one (""), and the assert wants the latter.
                box = If(form.NoDM.Visible, form.NoDM.Text, Nothing)
                form.Valider.PerformClick()
            End Sub)
        Assert.Equal("", box)
        Assert.Equal({"Veuillez renseigner le numéro de DM"}, run.Messages)
        ' StayedOpen is set only when the idle tick found the form still open after act had ended,
        ' so the refusal left the form up.
        Assert.True(run.StayedOpen)
        Assert.False(run.WroteDocument)
    End Sub

    <Fact>
    Public Sub AnnulerClosesTheFormAndWritesNothing()
        Dim run = ShowForm(Attended(), Sub(form) form.Annuler.PerformClick())
        Assert.Empty(run.Messages)
        Assert.False(run.StayedOpen)
        Assert.False(run.WroteDocument)
    End Sub

    <Fact>
    Public Sub AnnexeAndPrincipalStayExclusiveAndAnnexeGivesAnAnnexBudget()
        Dim boxes As New List(Of Boolean)
        Dim run = ShowForm(Attended(),
            Sub(form)
                ' Trace of the expected pairs: Annexe gives (False, True), Principal (True,
                ' False), Principal again (False, True), then Annexe (True, False) and Annexe
                ' (False, True), so exactly one box is checked after each click, and the last
                ' click leaves Annexe checked.
                For Each box As CheckBox In {form.Annexe, form.Principal, form.Principal, form.Annexe, form.Annexe}
                    Click(box)
                    boxes.AddRange({form.Principal.Checked, form.Annexe.Checked})
                Next
                form.Valider.PerformClick()
            End Sub)
        Assert.Equal({False, True, True, False, False, True, True, False, False, True}, boxes)
        Dim bloc As TBlocBudget = run.Document().Budget.BlocBudget
        ' With Annexe checked, the budget is typed A and names its principal establishment;
        ' 217500081 is the IdColl that GenerationTests reads from the same export.
        Assert.Equal(ATCodTypBudV.A, bloc.CodTypBud.V)
        Assert.Equal("Commune mere Verif", bloc.LibelleEtabPal.V)
        Assert.Equal("217500081", bloc.IdEtabPal.V)
    End Sub
End Class
