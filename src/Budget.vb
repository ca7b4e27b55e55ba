''' <summary>
''' This form reads the pipe-delimited BudgetDem export line by line and builds the budget document.
''' The file order is: parameter line, collectivity line, exercise line, sommaire line, budget
''' lines, then annex sections in a fixed order.
''' </summary>
Public Class Budget
    ''' <summary>
    ''' This is True only when the parameter line asks for an unattended run. It then suppresses the
    ''' final message box.
    ''' </summary>
    Public ModeAutomatique As Boolean = False

    ''' <summary>
    ''' This opens BudgetDem and reads only the parameter line. The remaining lines are left for
    ''' TrfBudget. If the open fails or the line is empty, it exits with the form still open.
    ''' </summary>
    Private Sub Budget_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' startBud.BudgetDem is shown before any file work, so the error messages below appear
        ' over a visible window. An early Exit Sub in this handler leaves it displayed.
        startBud.BudgetDem.Show()
        ' Principal is the default budget type. The Click handlers below keep exactly one of the
        ' two boxes checked.
        Principal.Checked = True
        Annexe.Checked = False

        ' The variable's value is joined directly to the file name, so it must end with a path
        ' separator. If the variable is unset, the name is resolved against the current directory.
        startBud.EnvExp = System.Environment.GetEnvironmentVariable("M14EXP")
        ' The file number is kept in startBud and the file is not closed here. TrfBudget goes on
        ' reading from the line after the parameter line.
        startBud.NoFich = FreeFile()
        Try
            ' OpenMode.Input opens the file for sequential reading, which the LineInput call in
            ' LectBudget needs. A missing or unreadable file raises an exception, which the Catch
            ' below handles.
            FileOpen(startBud.NoFich, startBud.EnvExp & "BudgetDem", OpenMode.Input)
        Catch
            ' After this message nothing else in Load runs. The DM controls stay as the designer
            ' left them, elementPar is not filled and ModeAutomatique stays False.
            MessageBox.Show("Erreur ouverture Fichier BudgetDem")
            Exit Sub
        End Try
        ' LectBudget turns any read error into "". The check below therefore covers both a file
        ' with no lines and a file whose first read fails.
        startBud.Buffer = LectBudget(startBud.NoFich)
        ' Trim makes a line of only spaces count as empty, so such a line also stops the run here.
        If Trim(startBud.Buffer) = "" Then
            MessageBox.Show("Fichier BudgetDem vide traitement impossible")
            Exit Sub
        End If
        ' Lets the window repaint after the open and the first read, before the parameter line is
        ' parsed and the controls are changed.
        Application.DoEvents()
        ' Parameter fields used: 3 is the decision type, 4 the DM number, 5 the unattended flag,
        ' and 6 is compared with "M04". The line needs at least seven fields, and field 3 must be
        ' numeric, because it is compared with numbers.
        startBud.elementPar = Split(startBud.Buffer, "|")
        ' elementPar(3) is text. Comparing it with a number makes VB convert it, so text such as
        ' "05" also counts as 5, and a non-numeric value raises a conversion error.
        If startBud.elementPar(3) = 5 Or startBud.elementPar(3) = 6 Then
            ' Only decision types 5 and 6 reveal the DM number input and its label. For any other
            ' type, both controls keep the visibility the designer gave them.
            Label6.Visible = True
            NoDM.Visible = True

        End If
        ' Type 6 pre-fills the DM number from the file. Type 5 shows the box empty, so the user
        ' must type it.
        If startBud.elementPar(3) = 6 Then
            ' An empty field 4 leaves NoDM untouched. A type 6 run with no number in the file can
            ' then still be completed by typing it before clicking Valider.
            If startBud.elementPar(4) <> "" Then
                NoDM.Text = startBud.elementPar(4)
            End If
        End If
        ' Repaints immediately, so the revealed box and any pre-filled number are on screen before
        ' a possible unattended run starts below and keeps the UI busy.
        Me.Refresh()
        Application.DoEvents()

        ' Unattended mode: the XML is generated straight from Load, and the closing message box is
        ' suppressed. A type 5 run with no DM number still stops on the "numéro de DM" message.
        If startBud.elementPar(5) = 1 Then
            ' The flag is set before the call so that the end of TrfBudget sees it and skips the
            ' closing MsgBox.
            ModeAutomatique = True
            ' The Click handler is called directly with Load's own sender and arguments, which
            ' Valider_Click does not use. The whole generation therefore runs inside the Load
            ' event.
            Call Valider_Click(sender, e)

        End If
    End Sub

    ''' <summary>
    ''' Checks the DM number, locks the inputs, runs TrfBudget, then closes the input file and
    ''' startBud.BudgetDem. It is reached either from the Valider button or from Budget_Load in
    ''' unattended mode.
    ''' </summary>
    Private Sub Valider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Valider.Click

        ' The DM number is required only for types 5 and 6, the same types that show the box and
        ' write NumDec.
        If Trim(NoDM.Text) = "" And (startBud.elementPar(3) = 5 Or startBud.elementPar(3) = 6) Then
            ' Exit Sub here leaves every control enabled and the file open. The user can type the
            ' number and click Valider again, and the run picks up from the collectivity line.
            MessageBox.Show("Veuillez renseigner le numéro de DM")
            Exit Sub
        End If


        ' The inputs are locked and the buttons hidden before TrfBudget runs. Otherwise the
        ' DoEvents calls during reading would let the dates or budget type change, or a second
        ' Valider start, halfway through the document.
        DateEmis.Enabled = False
        DateDecis.Enabled = False
        CaractExec.Enabled = False
        Principal.Enabled = False
        Annexe.Enabled = False

        ' Annuler is hidden as well, so once generation starts the form closes only when this
        ' handler finishes.
        Valider.Visible = False
        Annuler.Visible = False

        ' TrfBudget reads every remaining line through the shared startBud.NoFich, so it must run
        ' before the FileClose below.
        Call TrfBudget()
        ' Closes the file number opened in Budget_Load, after TrfBudget has consumed the lines it
        ' needs.
        FileClose(startBud.NoFich)
        Application.DoEvents()
        ' The form closes even when TrfBudget returns early on an empty line and writes no file.
        startBud.BudgetDem.Close()
    End Sub

    ''' <summary>
    ''' Abandons the run. No XML is built or written, and startBud.BudgetDem is closed.
    ''' </summary>
    Private Sub Annuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annuler.Click
        ' Lets pending messages finish before the form is closed.
        Application.DoEvents()
        startBud.BudgetDem.Close()
    End Sub

    ''' <summary>
    ''' This reads the collectivity line into elementCol and the exercise line into elementExe. If
    ''' either is empty, it returns without building or writing anything.
    ''' </summary>
    Private Sub TrfBudget()
        ' This read returns the second line of the file, because Budget_Load has already consumed
        ' the parameter line.
        startBud.Buffer = LectBudget(startBud.NoFich)
        ' Returning here writes no XML. Valider_Click still closes the file and the form
        ' afterwards, with no message.
        If Trim(startBud.Buffer) = "" Then
            Exit Sub
        End If
        ' The current line is shown as progress. The same is done before each record below.
        Avancement.Text = startBud.Buffer
        Application.DoEvents()

        ' Collectivity fields are read later by fixed index, up to 85, so this array must keep the
        ' export's column order exactly.
        startBud.elementCol = Split(startBud.Buffer, "|")
        ' The exercise line follows straight after. Neither line's tag is checked, so their
        ' position in the file is what identifies them.
        startBud.Buffer = LectBudget(startBud.NoFich)
        If Trim(startBud.Buffer) = "" Then
            Exit Sub
        End If
        Avancement.Text = startBud.Buffer
        Application.DoEvents()
        ' Exercise fields used below are 2 for the nomenclature code, 7 and 8 for the vote
        ' letters, and 9 for the equipment flag.
        startBud.elementExe = Split(startBud.Buffer, "|")

        ' Somm is filled before any line is read so the SOM pass and the closing sommaire pass can
        ' use it. The order of the codes must match the order of the codes on the SOM line. The
        ' first blank code ends the list for the sommaire pass.
        If CInt(startBud.elementPar(3)) < 3 Or CInt(startBud.elementPar(3)) = 5 Or CInt(startBud.elementPar(3)) = 6 Then
            ' Only type 1 with field 6 equal to "M04" gets the 30-code list below, indices 0 to
            ' 29.
            If CInt(startBud.elementPar(3)) = 1 And startBud.elementPar(6) = "M04" Then
                startBud.Somm(0, 0) = "IV-A1.1"
                startBud.Somm(1, 0) = "IV-A1.2"
                startBud.Somm(2, 0) = "IV-A1.3"
                startBud.Somm(3, 0) = "IV-A1.4"
                startBud.Somm(4, 0) = "IV-A1.5"
                startBud.Somm(5, 0) = "IV-A1.6"
                startBud.Somm(6, 0) = "IV-A2"
                startBud.Somm(7, 0) = "IV-A3.1"
                startBud.Somm(8, 0) = "IV-A3.2"
                startBud.Somm(9, 0) = "IV-A4.1"
                startBud.Somm(10, 0) = "IV-A4.2"
                startBud.Somm(11, 0) = "IV-A5.1.1"
                startBud.Somm(12, 0) = "IV-A5.1.2"
                startBud.Somm(13, 0) = "IV-A5.2.1"
                startBud.Somm(14, 0) = "IV-A5.2.2"
                startBud.Somm(15, 0) = "IV-A6"
                startBud.Somm(16, 0) = "IV-A7"
                startBud.Somm(17, 0) = "IV-B1.1"
                startBud.Somm(18, 0) = "IV-B1.2"
                startBud.Somm(19, 0) = "IV-B1.3"
                startBud.Somm(20, 0) = "IV-B1.4"
                startBud.Somm(21, 0) = "IV-B1.5"
                startBud.Somm(22, 0) = "IV-B1.6"
                startBud.Somm(23, 0) = "IV-B1.7"
                startBud.Somm(24, 0) = "IV-B2.1"
                startBud.Somm(25, 0) = "IV-B2.2"
                startBud.Somm(26, 0) = "IV-C1.1"
                startBud.Somm(27, 0) = "IV-C2"
                startBud.Somm(28, 0) = "IV-C3"
                startBud.Somm(29, 0) = "IV-D"

            Else
                ' Every other type in this branch uses this 39-code list, indices 0 to 38. That
                ' covers type 2, types 5 and 6, and type 1 without "M04".
                startBud.Somm(0, 0) = "IV-A1"
                startBud.Somm(1, 0) = "IV-A2.1"
                startBud.Somm(2, 0) = "IV-A2.2"
                startBud.Somm(3, 0) = "IV-A2.3"
                startBud.Somm(4, 0) = "IV-A2.4"
                startBud.Somm(5, 0) = "IV-A2.5"
                startBud.Somm(6, 0) = "IV-A2.6"
                startBud.Somm(7, 0) = "IV-A2.7"
                startBud.Somm(8, 0) = "IV-A2.8"
                startBud.Somm(9, 0) = "IV-A2.9"
                startBud.Somm(10, 0) = "IV-A3"
                startBud.Somm(11, 0) = "IV-A4"
                startBud.Somm(12, 0) = "IV-A5"
                startBud.Somm(13, 0) = "IV-A6.1"
                startBud.Somm(14, 0) = "IV-A6.2"
                startBud.Somm(15, 0) = "IV-A7.1.1"
                startBud.Somm(16, 0) = "IV-A7.1.2"
                startBud.Somm(17, 0) = "IV-A7.2.1"
                startBud.Somm(18, 0) = "IV-A7.2.2"
                startBud.Somm(19, 0) = "IV-A8"
                startBud.Somm(20, 0) = "IV-A9"
                startBud.Somm(21, 0) = "IV-B1.1"
                startBud.Somm(22, 0) = "IV-B1.2"
                startBud.Somm(23, 0) = "IV-B1.3"
                startBud.Somm(24, 0) = "IV-B1.4"
                startBud.Somm(25, 0) = "IV-B1.5"
                startBud.Somm(26, 0) = "IV-B1.6"
                startBud.Somm(27, 0) = "IV-B1.7"
                startBud.Somm(28, 0) = "IV-B2.1"
                startBud.Somm(29, 0) = "IV-B2.2"
                startBud.Somm(30, 0) = "IV-B3"
                startBud.Somm(31, 0) = "IV-C1"
                startBud.Somm(32, 0) = "IV-C2"
                startBud.Somm(33, 0) = "IV-C3.1"
                startBud.Somm(34, 0) = "IV-C3.2"
                startBud.Somm(35, 0) = "IV-C3.3"
                startBud.Somm(36, 0) = "IV-C3.4"
                startBud.Somm(37, 0) = "IV-D1"
                startBud.Somm(38, 0) = "IV-D2"
                ' This blank entry at 39 is the terminator for types 1 and 2. For types 5 and 6
                ' the block just below overwrites it.
                startBud.Somm(39, 0) = ""
                ' Types 5 and 6 get 12 more codes at indices 39 to 50, and the blank terminator
                ' moves to 51, giving 51 codes in all.
                If CInt(startBud.elementPar(3)) = 5 Or CInt(startBud.elementPar(3)) = 6 Then
                    startBud.Somm(39, 0) = "I-A"
                    startBud.Somm(40, 0) = "I-B"
                    startBud.Somm(41, 0) = "II-A1"
                    startBud.Somm(42, 0) = "II-A2"
                    startBud.Somm(43, 0) = "II-A3"
                    startBud.Somm(44, 0) = "II-B1"
                    startBud.Somm(45, 0) = "II-B2"
                    startBud.Somm(46, 0) = "III-A1"
                    startBud.Somm(47, 0) = "III-A2"
                    startBud.Somm(48, 0) = "III-B1"
                    startBud.Somm(49, 0) = "III-B2"
                    startBud.Somm(50, 0) = "III-B3"
                    startBud.Somm(51, 0) = ""
                End If
            End If
        Else
            ' This branch handles every type not caught above: 3, 4, and any value above 6.
            If startBud.elementPar(6) <> "M04" Then
                ' Types 3, 4 and anything above 6 without "M04" use this 51-code list, indices 0
                ' to 50, with its blank terminator at 51.
                startBud.Somm(0, 0) = "IV-A1"
                startBud.Somm(1, 0) = "IV-A2.1"
                startBud.Somm(2, 0) = "IV-A2.2"
                startBud.Somm(3, 0) = "IV-A2.3"
                startBud.Somm(4, 0) = "IV-A2.4"
                startBud.Somm(5, 0) = "IV-A2.5"
                startBud.Somm(6, 0) = "IV-A2.6"
                startBud.Somm(7, 0) = "IV-A2.7"
                startBud.Somm(8, 0) = "IV-A2.8"
                startBud.Somm(9, 0) = "IV-A2.9"
                startBud.Somm(10, 0) = "IV-A3"
                startBud.Somm(11, 0) = "IV-A4"
                startBud.Somm(12, 0) = "IV-A5"
                startBud.Somm(13, 0) = "IV-A6.1"
                startBud.Somm(14, 0) = "IV-A6.2"
                startBud.Somm(15, 0) = "IV-A7.1.1"
                startBud.Somm(16, 0) = "IV-A7.1.2"
                startBud.Somm(17, 0) = "IV-A7.2.1"
                startBud.Somm(18, 0) = "IV-A7.2.2"
                startBud.Somm(19, 0) = "IV-A7.3.1"
                startBud.Somm(20, 0) = "IV-A7.3.2"
                startBud.Somm(21, 0) = "IV-A8"
                startBud.Somm(22, 0) = "IV-A9"
                startBud.Somm(23, 0) = "IV-A10.1"
                startBud.Somm(24, 0) = "IV-A10.2"
                startBud.Somm(25, 0) = "IV-A10.3"
                startBud.Somm(26, 0) = "IV-A10.4"
                startBud.Somm(27, 0) = "IV-A10.5"
                startBud.Somm(28, 0) = "IV-A11"
                startBud.Somm(29, 0) = "IV-A12"
                startBud.Somm(30, 0) = "IV-B1.1"
                startBud.Somm(31, 0) = "IV-B1.2"
                startBud.Somm(32, 0) = "IV-B1.3"
                startBud.Somm(33, 0) = "IV-B1.4"
                startBud.Somm(34, 0) = "IV-B1.5"
                startBud.Somm(35, 0) = "IV-B1.6"
                startBud.Somm(36, 0) = "IV-B1.7"
                startBud.Somm(37, 0) = "IV-B2.1"
                startBud.Somm(38, 0) = "IV-B2.2"
                startBud.Somm(39, 0) = "IV-B3"
                startBud.Somm(40, 0) = "IV-C1.1"
                startBud.Somm(41, 0) = "IV-C1.2"
                startBud.Somm(42, 0) = "IV-C2"
                startBud.Somm(43, 0) = "IV-C3.1"
                startBud.Somm(44, 0) = "IV-C3.2"
                startBud.Somm(45, 0) = "IV-C3.3"
                startBud.Somm(46, 0) = "IV-C3.4"
                startBud.Somm(47, 0) = "IV-C3.5"
                startBud.Somm(48, 0) = "IV-C3.6"
                startBud.Somm(49, 0) = "IV-D1"
                startBud.Somm(50, 0) = "IV-D2"
                startBud.Somm(51, 0) = ""
            Else
                ' The same types with "M04" use this 40-code list, indices 0 to 39, with its blank
                ' terminator at 40.
                startBud.Somm(0, 0) = "IV-A1.1"
                startBud.Somm(1, 0) = "IV-A1.2"
                startBud.Somm(2, 0) = "IV-A1.3"
                startBud.Somm(3, 0) = "IV-A1.4"
                startBud.Somm(4, 0) = "IV-A1.5"
                startBud.Somm(5, 0) = "IV-A1.6"
                startBud.Somm(6, 0) = "IV-A1.7"
                startBud.Somm(7, 0) = "IV-A1.8"
                startBud.Somm(8, 0) = "IV-A2"
                startBud.Somm(9, 0) = "IV-A3.1"
                startBud.Somm(10, 0) = "IV-A3.2"
                startBud.Somm(11, 0) = "IV-A4.1"
                startBud.Somm(12, 0) = "IV-A4.2"
                startBud.Somm(13, 0) = "IV-A5.1.1"
                startBud.Somm(14, 0) = "IV-A5.1.2"
                startBud.Somm(15, 0) = "IV-A5.2.1"
                startBud.Somm(16, 0) = "IV-A5.2.2"
                startBud.Somm(17, 0) = "IV-A6"
                startBud.Somm(18, 0) = "IV-A7"
                startBud.Somm(19, 0) = "IV-A8.1"
                startBud.Somm(20, 0) = "IV-A8.2"
                startBud.Somm(21, 0) = "IV-A8.3"
                startBud.Somm(22, 0) = "IV-A9.1"
                startBud.Somm(23, 0) = "IV-A9.2"
                startBud.Somm(24, 0) = "IV-A10"
                startBud.Somm(25, 0) = "IV-B1.1"
                startBud.Somm(26, 0) = "IV-B1.2"
                startBud.Somm(27, 0) = "IV-B1.3"
                startBud.Somm(28, 0) = "IV-B1.4"
                startBud.Somm(29, 0) = "IV-B1.5"
                startBud.Somm(30, 0) = "IV-B1.6"
                startBud.Somm(31, 0) = "IV-B1.7"
                startBud.Somm(32, 0) = "IV-B2.1"
                startBud.Somm(33, 0) = "IV-B2.2"
                startBud.Somm(34, 0) = "IV-C1.1"
                startBud.Somm(35, 0) = "IV-C1.2"
                startBud.Somm(36, 0) = "IV-C2"
                startBud.Somm(37, 0) = "IV-C3"
                startBud.Somm(38, 0) = "IV-C4"
                startBud.Somm(39, 0) = "IV-D"
                startBud.Somm(40, 0) = ""
            End If
        End If


        ' i is reused. It is first the Somm cursor in the SOM pass, then the field index in the
        ' SITR loop near the end.
        Dim i As Integer
        '------------------------------- En-Tetes ------------------------------------
        Dim DocBudgetaire As New TDocumentBudgetaire

        ' The whole document is built in memory and serialized only at the end. An exception
        ' anywhere before that point writes no XML at all.
        DocBudgetaire.VersionSchema = New Base_Version
        ' The schema version is the fixed text "78", whatever the export contains.
        DocBudgetaire.VersionSchema.V = "78"

        '------------------ EnTete Budget --------------------------------------------
        DocBudgetaire.EnTeteDocBudgetaire = New TEnTeteDocBudgetaire

        ' DteStr comes from the DateEmis picker, not from the file, so an unattended run uses
        ' whatever date the picker holds at load.
        DocBudgetaire.EnTeteDocBudgetaire.DteStr = New Base_Date
        ' Dates are written as yyyy-MM-dd whatever the picker's display format is.
        DocBudgetaire.EnTeteDocBudgetaire.DteStr.V = DateEmis.Value.ToString("yyyy-MM-dd")
        DocBudgetaire.EnTeteDocBudgetaire.LibellePoste = New Base_Texte100
        ' Field positions are fixed by the export layout. The highest index read from this line is
        ' 85, so it needs at least 86 fields.
        DocBudgetaire.EnTeteDocBudgetaire.LibellePoste.V = startBud.elementCol(14)
        ' The identifiers IdPost (field 79), IdEtab (80) and IdColl (81) come from the end of the
        ' collectivity line. The labels come from its first fields.
        DocBudgetaire.EnTeteDocBudgetaire.IdPost = New Base_Texte7
        DocBudgetaire.EnTeteDocBudgetaire.IdPost.V = startBud.elementCol(79)
        DocBudgetaire.EnTeteDocBudgetaire.LibelleColl = New Base_Texte100
        DocBudgetaire.EnTeteDocBudgetaire.LibelleColl.V = startBud.elementCol(2)
        DocBudgetaire.EnTeteDocBudgetaire.IdColl = New Base_SiretSiren
        DocBudgetaire.EnTeteDocBudgetaire.IdColl.V = startBud.elementCol(81)
        ' NatCEPL is always created, with empty text, unlike NumDec, LibelleEtabPal and IdEtabPal,
        ' which are created only in some cases further down.
        DocBudgetaire.EnTeteDocBudgetaire.NatCEPL = New Base_Texte100
        DocBudgetaire.EnTeteDocBudgetaire.NatCEPL.V = ""
        DocBudgetaire.Budget = New TBudget
        DocBudgetaire.Budget.EnTeteBudget = New TEnTeteBudget
        DocBudgetaire.Budget.EnTeteBudget.LibelleEtab = New Base_Texte100
        ' LibelleEtab reads field 3, while LibelleColl above reads field 2, so the two labels can
        ' differ.
        DocBudgetaire.Budget.EnTeteBudget.LibelleEtab.V = startBud.elementCol(3)
        DocBudgetaire.Budget.EnTeteBudget.IdEtab = New Base_Siret
        DocBudgetaire.Budget.EnTeteBudget.IdEtab.V = startBud.elementCol(80)
        DocBudgetaire.Budget.EnTeteBudget.CodColl = New Base_Alphanum3
        DocBudgetaire.Budget.EnTeteBudget.CodColl.V = startBud.elementCol(12)
        DocBudgetaire.Budget.EnTeteBudget.CodInseeColl = New Base_CogInsee
        DocBudgetaire.Budget.EnTeteBudget.CodInseeColl.V = startBud.elementCol(8)
        DocBudgetaire.Budget.EnTeteBudget.CodBud = New Base_Alphanum2
        ' CodBud comes from field 51. It is copied as it is, with no check against the budget type
        ' chosen on the form.
        DocBudgetaire.Budget.EnTeteBudget.CodBud.V = startBud.elementCol(51)
        DocBudgetaire.Budget.EnTeteBudget.Nomenclature = New TNomenclature
        ' This is the default when field 2 of the exercise line matches none of the codes below.
        ' The codes are distinct, so the order of the tests does not matter.
        DocBudgetaire.Budget.EnTeteBudget.Nomenclature.V = "M14-M14_CE"
        ' Example: field 2 "14M" sets M14-M14_COM_500_3500, "49P" sets M4-M4, and an unknown code
        ' such as "14X" keeps M14-M14_CE.
        If startBud.elementExe(2) = "14I" Then
            DocBudgetaire.Budget.EnTeteBudget.Nomenclature.V = "M14-M14_COM_INF500"
        End If
        If startBud.elementExe(2) = "14M" Then
            DocBudgetaire.Budget.EnTeteBudget.Nomenclature.V = "M14-M14_COM_500_3500"
        End If
        If startBud.elementExe(2) = "14S" Or startBud.elementExe(2) = "14N" Or startBud.elementExe(2) = "14F" Then
            DocBudgetaire.Budget.EnTeteBudget.Nomenclature.V = "M14-M14_COM_SUP3500"
        End If
        If startBud.elementExe(2) = "14C" Then
            DocBudgetaire.Budget.EnTeteBudget.Nomenclature.V = "M14-M14_CCAS_INF3500"
        End If
        If startBud.elementExe(2) = "14D" Then
            DocBudgetaire.Budget.EnTeteBudget.Nomenclature.V = "M14-M14_CCAS_SUP3500"
        End If
        If startBud.elementExe(2) = "49P" Or startBud.elementExe(2) = "49M" Then
            DocBudgetaire.Budget.EnTeteBudget.Nomenclature.V = "M4-M4"
        End If
        DocBudgetaire.Budget.BlocBudget = New TBlocBudget
        DocBudgetaire.Budget.BlocBudget.NatDec = New TNatDec
        ' Example: type 4 passes only the "> 2" test and keeps Item09. Type 6 also passes it
        ' first, then the test below changes it to Item02.
        If CInt(startBud.elementPar(3)) = 1 Then
            DocBudgetaire.Budget.BlocBudget.NatDec.V = TNatDecV.Item01
        End If
        If CInt(startBud.elementPar(3)) = 2 Then
            DocBudgetaire.Budget.BlocBudget.NatDec.V = TNatDecV.Item03
        End If
        If CInt(startBud.elementPar(3)) > 2 Then
            DocBudgetaire.Budget.BlocBudget.NatDec.V = TNatDecV.Item09
        End If
        ' This test must come after the "> 2" test, because it overrides Item09 with Item02 for
        ' types 5 and 6 and adds the DM number. Types 0 and below leave NatDec.V unassigned.
        If CInt(startBud.elementPar(3)) = 5 Or CInt(startBud.elementPar(3)) = 6 Then
            DocBudgetaire.Budget.BlocBudget.NatDec.V = TNatDecV.Item02
            ' NumDec is created only for types 5 and 6. For every other type it stays Nothing.
            DocBudgetaire.Budget.BlocBudget.NumDec = New Base_Alphanum10
            ' MaxLength on NoDM limits only typed input. A number filled in from the parameter
            ' line at load is not cut to 10 characters.
            DocBudgetaire.Budget.BlocBudget.NumDec.V = NoDM.Text
        End If
        DocBudgetaire.Budget.BlocBudget.Exer = New Base_Annee
        ' The exercise year comes from field 1 of the collectivity line, not from the exercise
        ' line.
        DocBudgetaire.Budget.BlocBudget.Exer.V = startBud.elementCol(1)
        DocBudgetaire.Budget.BlocBudget.DteDec = New Base_Date
        ' DteDec and DteDecEx below come from the DateDecis and CaractExec pickers, which
        ' Valider_Click has already disabled.
        DocBudgetaire.Budget.BlocBudget.DteDec.V = DateDecis.Value.ToString("yyyy-MM-dd")

        DocBudgetaire.Budget.BlocBudget.DteDecEx = New Base_Date
        DocBudgetaire.Budget.BlocBudget.DteDecEx.V = CaractExec.Value.ToString("yyyy-MM-dd")

        DocBudgetaire.Budget.BlocBudget.NatVote = New TNatVote
        ' Fields 8 and 7 are each expected to hold "C" or "A", and the four tests cover the four
        ' pairs. Any other letter, or a lowercase one, leaves NatVote.V unassigned.
        If startBud.elementExe(8) = "C" And startBud.elementExe(7) = "C" Then
            DocBudgetaire.Budget.BlocBudget.NatVote.V = TNatVoteV.FcIc
        End If
        If startBud.elementExe(8) = "A" And startBud.elementExe(7) = "C" Then
            DocBudgetaire.Budget.BlocBudget.NatVote.V = TNatVoteV.FaIc
        End If
        If startBud.elementExe(8) = "C" And startBud.elementExe(7) = "A" Then
            DocBudgetaire.Budget.BlocBudget.NatVote.V = TNatVoteV.FcIa
        End If
        If startBud.elementExe(8) = "A" And startBud.elementExe(7) = "A" Then
            DocBudgetaire.Budget.BlocBudget.NatVote.V = TNatVoteV.FaIa
        End If
        DocBudgetaire.Budget.BlocBudget.OpeEquip = New Base_Booleen
        DocBudgetaire.Budget.BlocBudget.OpeEquip.V = False
        ' Only the exact text "O" sets OpeEquip. Empty, lowercase or any other value keeps False.
        If startBud.elementExe(9) = "O" Then
            DocBudgetaire.Budget.BlocBudget.OpeEquip.V = True
        End If
        DocBudgetaire.Budget.BlocBudget.VoteFormelChap = New Base_Booleen
        DocBudgetaire.Budget.BlocBudget.VoteFormelChap.V = False
        ' VoteFormelChap reads collectivity field 78, and only the text "1" turns it on.
        If startBud.elementCol(78) = "1" Then
            DocBudgetaire.Budget.BlocBudget.VoteFormelChap.V = True
        End If
        DocBudgetaire.Budget.BlocBudget.TypProv = New TTypProv
        DocBudgetaire.Budget.BlocBudget.TypProv.V = TTypProvV.Item1
        ' Only the exact text "2" selects Item2. Any other value, empty included, keeps Item1.
        If startBud.elementCol(73) = "2" Then
            DocBudgetaire.Budget.BlocBudget.TypProv.V = TTypProvV.Item2
        End If

        DocBudgetaire.Budget.BlocBudget.BudgPrec = New TBudgPrec
        DocBudgetaire.Budget.BlocBudget.BudgPrec.V = TBudgPrecV.Item1
        ' BudgPrec follows the same rule as TypProv, on field 76: only "2" selects Item2.
        If startBud.elementCol(76) = "2" Then
            DocBudgetaire.Budget.BlocBudget.BudgPrec.V = TBudgPrecV.Item2
        End If
        DocBudgetaire.Budget.BlocBudget.ReprRes = New TReprRes
        DocBudgetaire.Budget.BlocBudget.ReprRes.V = TReprResV.Item1
        ' "2" and "3" select Item2 and Item3. Any other value keeps Item1.
        If startBud.elementCol(77) = "2" Then
            DocBudgetaire.Budget.BlocBudget.ReprRes.V = TReprResV.Item2
        End If
        If startBud.elementCol(77) = "3" Then
            DocBudgetaire.Budget.BlocBudget.ReprRes.V = TReprResV.Item3
        End If
        DocBudgetaire.Budget.BlocBudget.NatFonc = New TNatFonc
        DocBudgetaire.Budget.BlocBudget.NatFonc.V = TNatFoncV.Item1
        ' These are the codes that map to the COM_SUP3500 nomenclature, plus 14D. Every other code
        ' keeps Item1.
        If startBud.elementExe(2) = "14S" Or startBud.elementExe(2) = "14N" Or startBud.elementExe(2) = "14F" Or startBud.elementExe(2) = "14D" Then
            DocBudgetaire.Budget.BlocBudget.NatFonc.V = TNatFoncV.Item3
        End If
        DocBudgetaire.Budget.BlocBudget.CodTypBud = New ATCodTypBud
        ' P is the default, matching the Principal box that Budget_Load checks. Only the Annexe
        ' box changes it.
        DocBudgetaire.Budget.BlocBudget.CodTypBud.V = ATCodTypBudV.P
        ' For an annex budget, the type becomes A and the parent establishment's label and id are
        ' added. The id is read from field 81, the same field used for IdColl.
        If Annexe.Checked Then
            DocBudgetaire.Budget.BlocBudget.CodTypBud.V = ATCodTypBudV.A
            DocBudgetaire.Budget.BlocBudget.LibelleEtabPal = New Base_Texte100
            ' The parent label comes from collectivity field 10, which is read nowhere else in
            ' this method.
            DocBudgetaire.Budget.BlocBudget.LibelleEtabPal.V = startBud.elementCol(10)
            DocBudgetaire.Budget.BlocBudget.IdEtabPal = New Base_Num14
            DocBudgetaire.Budget.BlocBudget.IdEtabPal.V = startBud.elementCol(81)

        End If


        '-----------------------------InformationsGenerales--------------------------------------------------------------------


        ReDim DocBudgetaire.Budget.InformationsGenerales(0)
        ' The array grows one slot at a time. Each slot's index and its code/field pair are fixed,
        ' so the order here sets the order of the entries in the XML.
        DocBudgetaire.Budget.InformationsGenerales(0) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(0).Code = "PopTot"
        DocBudgetaire.Budget.InformationsGenerales(0).V = startBud.elementCol(18)
        ' ReDim Preserve takes the new upper bound, not a count. ReDim Preserve (1) gives two
        ' slots and keeps slot 0.
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(1)
        DocBudgetaire.Budget.InformationsGenerales(1) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(1).Code = "NbResSec"
        DocBudgetaire.Budget.InformationsGenerales(1).V = startBud.elementCol(20)
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(2)
        DocBudgetaire.Budget.InformationsGenerales(2) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(2).Code = "MoyNatFisc"
        ' The export writes decimals with a comma and the XML value needs a point. For example,
        ' "1234,56" becomes "1234.56". PopTot and NbResSec above are copied as they are.
        DocBudgetaire.Budget.InformationsGenerales(2).V = Replace(startBud.elementCol(57), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(3)
        DocBudgetaire.Budget.InformationsGenerales(3) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(3).Code = "PotFisc"
        ' The fields are not taken in column order. PotFisc reads 84 and ValHab reads 85, between
        ' entries drawn from fields 57 to 59.
        DocBudgetaire.Budget.InformationsGenerales(3).V = Replace(startBud.elementCol(84), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(4)
        DocBudgetaire.Budget.InformationsGenerales(4) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(4).Code = "PotFin"
        DocBudgetaire.Budget.InformationsGenerales(4).V = Replace(startBud.elementCol(58), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(5)
        DocBudgetaire.Budget.InformationsGenerales(5) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(5).Code = "ValHab"
        DocBudgetaire.Budget.InformationsGenerales(5).V = Replace(startBud.elementCol(85), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(6)
        DocBudgetaire.Budget.InformationsGenerales(6) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(6).Code = "MoyNatFin"
        DocBudgetaire.Budget.InformationsGenerales(6).V = Replace(startBud.elementCol(59), ",", ".")

        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(7)
        DocBudgetaire.Budget.InformationsGenerales(7) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(7).Code = "EPCI"
        ' EPCI also goes through the comma replacement, even though it sits among the general
        ' values rather than the amounts.
        DocBudgetaire.Budget.InformationsGenerales(7).V = Replace(startBud.elementCol(55), ",", ".")

        ' Indices 8 to 10 are skipped, so ReDim Preserve leaves those three entries as Nothing.
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(11)
        DocBudgetaire.Budget.InformationsGenerales(11) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(11).Code = "ValDepRFonc"
        ' Most entries from here pair a Val code with its MoyNat partner, 20 fields later (40 and
        ' 60, 41 and 61, and so on). The last three pairs are offset by 21.
        DocBudgetaire.Budget.InformationsGenerales(11).V = Replace(startBud.elementCol(40), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(12)
        DocBudgetaire.Budget.InformationsGenerales(12) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(12).Code = "MoyNatDepRFonc"
        DocBudgetaire.Budget.InformationsGenerales(12).V = Replace(startBud.elementCol(60), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(13)
        DocBudgetaire.Budget.InformationsGenerales(13) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(13).Code = "ValProdImpo"
        DocBudgetaire.Budget.InformationsGenerales(13).V = Replace(startBud.elementCol(41), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(14)
        DocBudgetaire.Budget.InformationsGenerales(14) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(14).Code = "MoyNatProdImpo"
        DocBudgetaire.Budget.InformationsGenerales(14).V = Replace(startBud.elementCol(61), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(15)
        DocBudgetaire.Budget.InformationsGenerales(15) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(15).Code = "ValRecRFonc"
        DocBudgetaire.Budget.InformationsGenerales(15).V = Replace(startBud.elementCol(42), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(16)
        DocBudgetaire.Budget.InformationsGenerales(16) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(16).Code = "MoyNatRecRFonc"
        DocBudgetaire.Budget.InformationsGenerales(16).V = Replace(startBud.elementCol(62), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(17)
        DocBudgetaire.Budget.InformationsGenerales(17) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(17).Code = "ValDepEq"
        DocBudgetaire.Budget.InformationsGenerales(17).V = Replace(startBud.elementCol(43), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(18)
        DocBudgetaire.Budget.InformationsGenerales(18) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(18).Code = "MoyNatDepEq"
        DocBudgetaire.Budget.InformationsGenerales(18).V = Replace(startBud.elementCol(63), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(19)
        DocBudgetaire.Budget.InformationsGenerales(19) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(19).Code = "ValEncDettePop"
        DocBudgetaire.Budget.InformationsGenerales(19).V = Replace(startBud.elementCol(44), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(20)
        DocBudgetaire.Budget.InformationsGenerales(20) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(20).Code = "MoyNatEncDettePop"
        DocBudgetaire.Budget.InformationsGenerales(20).V = Replace(startBud.elementCol(64), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(21)
        DocBudgetaire.Budget.InformationsGenerales(21) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(21).Code = "ValDGFPop"
        DocBudgetaire.Budget.InformationsGenerales(21).V = Replace(startBud.elementCol(45), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(22)
        DocBudgetaire.Budget.InformationsGenerales(22) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(22).Code = "MoyNatDGFPop"
        DocBudgetaire.Budget.InformationsGenerales(22).V = Replace(startBud.elementCol(65), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(23)
        DocBudgetaire.Budget.InformationsGenerales(23) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(23).Code = "ValDepPers"
        DocBudgetaire.Budget.InformationsGenerales(23).V = Replace(startBud.elementCol(46), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(24)
        DocBudgetaire.Budget.InformationsGenerales(24) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(24).Code = "MoyNatDepPers"
        DocBudgetaire.Budget.InformationsGenerales(24).V = Replace(startBud.elementCol(66), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(25)
        DocBudgetaire.Budget.InformationsGenerales(25) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(25).Code = "ValCoefMobPotFisc"
        DocBudgetaire.Budget.InformationsGenerales(25).V = Replace(startBud.elementCol(47), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(26)
        DocBudgetaire.Budget.InformationsGenerales(26) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(26).Code = "MoyNatCoefMobPotFisc"
        DocBudgetaire.Budget.InformationsGenerales(26).V = Replace(startBud.elementCol(67), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(27)
        DocBudgetaire.Budget.InformationsGenerales(27) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(27).Code = "ValCoefMobFiscEl"
        ' ValCoefMobFiscEl has no MoyNat partner and reads field 54, outside the 40 to 50 run.
        ' Field 68 is not read anywhere in this method.
        DocBudgetaire.Budget.InformationsGenerales(27).V = Replace(startBud.elementCol(54), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(28)
        DocBudgetaire.Budget.InformationsGenerales(28) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(28).Code = "ValDepFoncRemDette"
        ' From here the pairing offset is 21. Field 48 pairs with 69, 49 with 70 and 50 with 71.
        DocBudgetaire.Budget.InformationsGenerales(28).V = Replace(startBud.elementCol(48), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(29)
        DocBudgetaire.Budget.InformationsGenerales(29) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(29).Code = "MoyNatDepFoncRemDette"
        DocBudgetaire.Budget.InformationsGenerales(29).V = Replace(startBud.elementCol(69), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(30)
        DocBudgetaire.Budget.InformationsGenerales(30) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(30).Code = "ValDepEqB"
        DocBudgetaire.Budget.InformationsGenerales(30).V = Replace(startBud.elementCol(49), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(31)
        DocBudgetaire.Budget.InformationsGenerales(31) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(31).Code = "MoyNatDepEqB"
        DocBudgetaire.Budget.InformationsGenerales(31).V = Replace(startBud.elementCol(70), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(32)
        DocBudgetaire.Budget.InformationsGenerales(32) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(32).Code = "ValEncDetteRecFonc"
        DocBudgetaire.Budget.InformationsGenerales(32).V = Replace(startBud.elementCol(50), ",", ".")
        ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(33)
        DocBudgetaire.Budget.InformationsGenerales(33) = New TInformationGenerale
        DocBudgetaire.Budget.InformationsGenerales(33).Code = "MoyNatEncDetteRecFonc"
        DocBudgetaire.Budget.InformationsGenerales(33).V = Replace(startBud.elementCol(71), ",", ".")

        ' This line is consumed whether or not it is a SOM line. If the export has no SOM line
        ' here, the first BUD line is swallowed and the budget-line loop starts on the line after
        ' it.
        startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
        ' The split array replaces the previous contents of startBud.element. Index 0 is the
        ' record tag on every line from here on.
        startBud.element = Split(startBud.Buffer, "|")

        ' Compt starts at 1 to skip field 0, the "SOM" tag.
        startBud.Compt = 1

        'Compter les pages de somaire
        i = 0
        ' If this line is not a SOM line, no flag in column 1 of Somm is written here, and each
        ' keeps whatever value it already held.
        If startBud.element(0) = "SOM" Then
            ' The SOM line must end with an empty field, such as a trailing "|". That empty field
            ' is the only thing that stops this loop, and without it the next index read fails.
            Do While startBud.element(startBud.Compt) <> ""
                ' A code equal to the field just before it is skipped, so runs of the same code
                ' count once. For the first code the previous field is the "SOM" tag itself.
                If startBud.element(startBud.Compt) <> startBud.element(startBud.Compt - 1) Then
                    ' This loop assumes the SOM fields list the codes in the same order as Somm.
                    ' It walks Somm forward until it finds the current code, marking each skipped
                    ' entry False and the match True. Example: with Somm IV-A1, IV-A2.1, IV-A2.2
                    ' and the line SOM|IV-A1|IV-A1|IV-A2.2|, the result is IV-A1 True, IV-A2.1
                    ' False, IV-A2.2 True. A code that is not in Somm, or is earlier than the last
                    ' match, is never found, and the search runs off the end of the array.
                    Do While startBud.element(startBud.Compt) <> startBud.Somm(i, 0)
                        ' Somm has two columns. Column 0 holds the code set earlier in this
                        ' method, and column 1 receives a True or False flag for each code.
                        startBud.Somm(i, 1) = False
                        i = i + 1
                    Loop
                    ' After a match, i moves past it, so the next distinct code is searched from
                    ' the following entry. Codes after the last match keep their previous flags.
                    startBud.Somm(i, 1) = True
                    i = i + 1
                End If
                ' Compt advances for every field, duplicates included, so every field of the line
                ' is visited once.
                startBud.Compt = startBud.Compt + 1
            Loop
        End If


        '------------------Lignes-Budgetaires------------------------------------------------------

        startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
        startBud.element = Split(startBud.Buffer, "|")
        ' Compt is reset to 0 and now counts the BUD lines kept. Its value from the SOM pass is
        ' discarded.
        startBud.Compt = 0

        ' The loop stops on the first line whose tag is not BUD, or on an empty read. That line
        ' stays in startBud.element and is tested by the annex sections below.
        Do While startBud.element(0) = "BUD"
            ' A Dim with an initializer inside a loop runs again on every pass, so each BUD line
            ' starts with LigneRetenue False.
            Dim LigneRetenue As Boolean = False

            ' A BUD line is kept only if one of the amount fields for the current decision type is
            ' not "0,00". The fields checked differ by type, and types outside 1 to 6 keep no
            ' line. The test is on text, so "0" or "0.00" count as non-zero.
            If startBud.elementPar(3) = "1" And (Trim(startBud.element(23)) <> "0,00" Or Trim(startBud.element(10)) <> "0,00" Or Trim(startBud.element(13)) <> "0,00" Or Trim(startBud.element(22)) <> "0,00") Then
                LigneRetenue = True
            End If
            ' Type 2 checks fields 11, 21, 10, 13 and 22. Field 23, which type 1 uses, is not
            ' among them.
            If startBud.elementPar(3) = "2" And (Trim(startBud.element(11)) <> "0,00" Or Trim(startBud.element(21)) <> "0,00" Or Trim(startBud.element(10)) <> "0,00" Or Trim(startBud.element(13)) <> "0,00" Or Trim(startBud.element(22)) <> "0,00") Then
                LigneRetenue = True
            End If
            ' Types 3 and 4 check fields 20, 5, 23, 13 and 24.
            If (startBud.elementPar(3) = "3" Or startBud.elementPar(3) = "4") And (Trim(startBud.element(20)) <> "0,00" Or Trim(startBud.element(5)) <> "0,00" Or Trim(startBud.element(23)) <> "0,00" Or Trim(startBud.element(13)) <> "0,00" Or Trim(startBud.element(24)) <> "0,00") Then
                LigneRetenue = True
            End If
            ' Types 5 and 6 check nine fields, and any one of them not being "0,00" keeps the
            ' line.
            If (startBud.elementPar(3) = "5" Or startBud.elementPar(3) = "6") And (Trim(startBud.element(5)) <> "0,00" Or Trim(startBud.element(10)) <> "0,00" Or Trim(startBud.element(11)) <> "0,00" Or Trim(startBud.element(20)) <> "0,00" Or Trim(startBud.element(12)) <> "0,00" Or Trim(startBud.element(13)) <> "0,00" Or Trim(startBud.element(27)) <> "0,00" Or Trim(startBud.element(30)) <> "0,00" Or Trim(startBud.element(23)) <> "0,00") Then
                LigneRetenue = True
            End If

            If LigneRetenue Then
                ' Compt is both the next index and the number of lines kept. If no line is kept,
                ' LigneBudget stays Nothing.
                If startBud.Compt = 0 Then
                    ' The first kept line creates a one-slot array. Each later one grows it to
                    ' Compt + 1 slots, so the kept lines fill it without gaps.
                    ReDim DocBudgetaire.Budget.LigneBudget(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.LigneBudget(startBud.Compt)

                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                ' The line is converted while startBud.Buffer and startBud.element still hold this
                ' BUD record. The read below replaces both.
                DocBudgetaire.Budget.LigneBudget(startBud.Compt) = LignePlanComptable()
                startBud.Compt = startBud.Compt + 1
            End If

            ' Lines that are dropped are still consumed here, so every pass of the loop moves one
            ' line further.
            startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
            startBud.element = Split(startBud.Buffer, "|")
        Loop


        '------------------Annexes----------------------------------------------------------------
        DocBudgetaire.Budget.Annexes = New TAnnexes

        '------------------Compte-Rendu d'Orientation-------------------------------------------------
        Do While startBud.element(0) = "CRO"
            ' CRO lines are read and discarded. Nothing from them goes into the document.
            startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
            startBud.element = Split(startBud.Buffer, "|")
        Loop

        '---------------------------Recensement des Emprunts et Dette------------------------------------
        startBud.ComptEmp = 0
        ' ComptEmp starts at 0 and is shared by the A2_1, A2_3, A2_4, A2_5, A2_6, A2_8, A2_9, B1_1
        ' and B1_2 sections. All of them append to DATA_EMPRUNT in file order.
        If startBud.element(0) = "A2_1" Then
            Do While startBud.element(0) = "A2_1"
                If startBud.ComptEmp = 0 Then
                    ' Every annex section uses the same pattern. Index 0 creates the array, each
                    ' later record grows it to its own index with ReDim Preserve, and the
                    ' builder's result fills that last slot.
                    ReDim DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(startBud.ComptEmp)
                End If

                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(startBud.ComptEmp) = A2_1()
                startBud.ComptEmp = startBud.ComptEmp + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        ' A2_20 uses Compt and its own DATA_DETTE array. It sits between A2_1 and A2_3, so A2_20
        ' lines are read only when they come after any A2_1 lines and before any A2_3 lines.
        If startBud.element(0) = "A2_20" Then
            startBud.Compt = 0
            Do While startBud.element(0) = "A2_20"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_DETTE(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_DETTE(startBud.Compt)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_DETTE(startBud.Compt) = A2_2()
                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        ' A2_3 continues DATA_EMPRUNT from where A2_1 left ComptEmp. Example: three A2_1 lines
        ' then two A2_3 lines fill indices 0 to 2, then 3 and 4.
        If startBud.element(0) = "A2_3" Then
            Do While startBud.element(0) = "A2_3"
                ' ComptEmp is still 0 here only if no A2_1 line was read. The array is then
                ' created fresh instead of grown.
                If startBud.ComptEmp = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(startBud.ComptEmp)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(startBud.ComptEmp) = A2_3()
                startBud.ComptEmp = startBud.ComptEmp + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If


        ' A2_4 records are appended after any loan records from the sections above.
        If startBud.element(0) = "A2_4" Then
            Do While startBud.element(0) = "A2_4"
                If startBud.ComptEmp = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(startBud.ComptEmp)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(startBud.ComptEmp) = A2_4()
                startBud.ComptEmp = startBud.ComptEmp + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If


        ' A2_5 records are appended to DATA_EMPRUNT in the same way.
        If startBud.element(0) = "A2_5" Then
            Do While startBud.element(0) = "A2_5"
                If startBud.ComptEmp = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(startBud.ComptEmp)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(startBud.ComptEmp) = A2_5()
                startBud.ComptEmp = startBud.ComptEmp + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If


        ' A2_6 records are appended to DATA_EMPRUNT in the same way.
        If startBud.element(0) = "A2_6" Then
            Do While startBud.element(0) = "A2_6"
                If startBud.ComptEmp = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(startBud.ComptEmp)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(startBud.ComptEmp) = A2_6()
                startBud.ComptEmp = startBud.ComptEmp + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        If startBud.element(0) = "A2_7" Then
            ' A2_7 starts its own count at 0, because DATA_TRESORERIE is a separate array.
            startBud.Compt = 0
            Do While startBud.element(0) = "A2_7"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_TRESORERIE(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_TRESORERIE(startBud.Compt)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_TRESORERIE(startBud.Compt) = A2_7()
                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        ' A2_8 rows share ComptEmp, but a dropped row does not advance it, so kept rows still fill
        ' DATA_EMPRUNT without gaps.
        If startBud.element(0) = "A2_8" Then
            Do While startBud.element(0) = "A2_8"
                ' Rows whose field 3 is "0,00" are still consumed but add no loan entry.
                If Trim(startBud.element(3)) <> "0,00" Then
                    If startBud.ComptEmp = 0 Then
                        ReDim DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(0)
                    Else
                        ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(startBud.ComptEmp)
                    End If
                    startBud.BudgetDem.Avancement.Text = startBud.Buffer
                    Application.DoEvents()
                    DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(startBud.ComptEmp) = A2_8()
                    startBud.ComptEmp = startBud.ComptEmp + 1
                End If
                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        ' A2_9 is the last of the A2 sections that append to DATA_EMPRUNT. B1_1 and B1_2 continue
        ' it further down.
        If startBud.element(0) = "A2_9" Then
            Do While startBud.element(0) = "A2_9"
                If startBud.ComptEmp = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(startBud.ComptEmp)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(startBud.ComptEmp) = A2_9()
                startBud.ComptEmp = startBud.ComptEmp + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If


        '------------------------------------------Amortissement
        If startBud.element(0) = "A3" Then
            ' Compt counts method entries only. Rows routed to general information below do not
            ' advance it.
            startBud.Compt = 0
            Do While startBud.element(0) = "A3"
                ' This is a numeric comparison of the text field with 0. Such a row goes into
                ' general information entries 34 and 35 instead of the method list, and Compt does
                ' not advance. A second row like it overwrites the same two entries.
                If startBud.element(4) = 0 Then

                    ' Entries 34 and 35 follow the 34 entries built above (0 to 33). This grows
                    ' the same array, so it must run after that block.
                    ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(34)
                    DocBudgetaire.Budget.InformationsGenerales(34) = New TInformationGenerale
                    DocBudgetaire.Budget.InformationsGenerales(34).Code = "MtAmort1An"
                    DocBudgetaire.Budget.InformationsGenerales(34).V = Replace(startBud.element(5), ",", ".")
                    ReDim Preserve DocBudgetaire.Budget.InformationsGenerales(35)
                    DocBudgetaire.Budget.InformationsGenerales(35) = New TInformationGenerale
                    DocBudgetaire.Budget.InformationsGenerales(35).Code = "DtDelibAmort1An"
                    ' The deliberation date is copied from field 3 unchanged, while the amount
                    ' from field 5 gets the comma replacement.
                    DocBudgetaire.Budget.InformationsGenerales(35).V = startBud.element(3)
                    ' This branch reads the next line itself, as the Else branch does, so each
                    ' pass of the loop consumes exactly one line.
                    startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                    startBud.element = Split(startBud.Buffer, "|")
                Else
                    If startBud.Compt = 0 Then
                        ReDim DocBudgetaire.Budget.Annexes.DATA_AMORTISSEMENT_METHODE(0)
                    Else
                        ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_AMORTISSEMENT_METHODE(startBud.Compt)
                    End If

                    startBud.BudgetDem.Avancement.Text = startBud.Buffer
                    Application.DoEvents()
                    DocBudgetaire.Budget.Annexes.DATA_AMORTISSEMENT_METHODE(startBud.Compt) = A3()
                    startBud.Compt = startBud.Compt + 1

                    startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                    startBud.element = Split(startBud.Buffer, "|")
                End If
            Loop

        End If
        '-----------------------------------------Provision 
        startBud.Compt = 0
        ' Compt is reset before this test, not inside it, so A5 continues A4's count. Example: two
        ' A4 lines then one A5 line give DATA_PROVISION indices 0, 1 and 2.
        If startBud.element(0) = "A4" Then
            Do While startBud.element(0) = "A4"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_PROVISION(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_PROVISION(startBud.Compt)
                End If

                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_PROVISION(startBud.Compt) = A4()

                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        ' A5 has no reset of its own. With no A4 lines, the reset just above gives it 0.
        If startBud.element(0) = "A5" Then
            Do While startBud.element(0) = "A5"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_PROVISION(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_PROVISION(startBud.Compt)
                End If

                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                ' A5 records go into the same DATA_PROVISION array as A4 records.
                DocBudgetaire.Budget.Annexes.DATA_PROVISION(startBud.Compt) = A5()

                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        '------------------------Ventilation
        If startBud.element(0) = "A711" Then
            Do While startBud.element(0) = "A711"
                ' ComptVent is not reset in this method. A711, A712, A721, A722, A731, A732 and
                ' A11 all append to DATA_VENTILATION through it.
                If startBud.ComptVent = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_VENTILATION(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_VENTILATION(startBud.ComptVent)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                ' The same builder, A7_11_12_21_22_23, serves the A711, A712, A721, A722, A731 and
                ' A732 tags. A11 uses its own builder further down.
                DocBudgetaire.Budget.Annexes.DATA_VENTILATION(startBud.ComptVent) = A7_11_12_21_22_23()
                startBud.ComptVent = startBud.ComptVent + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If


        ' A712 records are appended to DATA_VENTILATION after any A711 records.
        If startBud.element(0) = "A712" Then
            Do While startBud.element(0) = "A712"
                If startBud.ComptVent = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_VENTILATION(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_VENTILATION(startBud.ComptVent)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_VENTILATION(startBud.ComptVent) = A7_11_12_21_22_23()
                startBud.ComptVent = startBud.ComptVent + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        ' A721 records are appended to DATA_VENTILATION in the same way.
        If startBud.element(0) = "A721" Then
            Do While startBud.element(0) = "A721"
                If startBud.ComptVent = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_VENTILATION(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_VENTILATION(startBud.ComptVent)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_VENTILATION(startBud.ComptVent) = A7_11_12_21_22_23()
                startBud.ComptVent = startBud.ComptVent + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If


        ' A722 records are appended to DATA_VENTILATION in the same way.
        If startBud.element(0) = "A722" Then
            Do While startBud.element(0) = "A722"
                If startBud.ComptVent = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_VENTILATION(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_VENTILATION(startBud.ComptVent)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_VENTILATION(startBud.ComptVent) = A7_11_12_21_22_23()
                startBud.ComptVent = startBud.ComptVent + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop

        End If

        ' The A731 and A732 sections are read only for decision types above 2. For types 1 and 2
        ' such lines stay unread, and so do all the sections after them.
        If CInt(startBud.elementPar(3)) > 2 Then
            ' Inside the type guard, A731 and A732 are each optional and must come in that order.
            If startBud.element(0) = "A731" Then
                Do While startBud.element(0) = "A731"
                    If startBud.ComptVent = 0 Then
                        ReDim DocBudgetaire.Budget.Annexes.DATA_VENTILATION(0)
                    Else
                        ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_VENTILATION(startBud.ComptVent)
                    End If
                    startBud.BudgetDem.Avancement.Text = startBud.Buffer
                    Application.DoEvents()
                    DocBudgetaire.Budget.Annexes.DATA_VENTILATION(startBud.ComptVent) = A7_11_12_21_22_23()
                    startBud.ComptVent = startBud.ComptVent + 1

                    startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                    startBud.element = Split(startBud.Buffer, "|")
                Loop
            End If

            If startBud.element(0) = "A732" Then
                Do While startBud.element(0) = "A732"
                    If startBud.ComptVent = 0 Then
                        ReDim DocBudgetaire.Budget.Annexes.DATA_VENTILATION(0)
                    Else
                        ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_VENTILATION(startBud.ComptVent)
                    End If
                    startBud.BudgetDem.Avancement.Text = startBud.Buffer
                    Application.DoEvents()
                    DocBudgetaire.Budget.Annexes.DATA_VENTILATION(startBud.ComptVent) = A7_11_12_21_22_23()
                    startBud.ComptVent = startBud.ComptVent + 1

                    startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                    startBud.element = Split(startBud.Buffer, "|")
                Loop
            End If

        End If
        '-------------------------------Charges a Repartir---------------------------------------------
        If startBud.element(0) = "A8" Then
            ' A8 records go into DATA_CHARGE with their own count, which starts at 0.
            startBud.Compt = 0
            Do While startBud.element(0) = "A8"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_CHARGE(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_CHARGE(startBud.Compt)
                End If

                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_CHARGE(startBud.Compt) = A8()
                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If
        '---------------------------------Tiers et Cpte 28------------------------------------------
        If startBud.element(0) = "A9" Then
            ' A9 records go into DATA_TIERS with their own count, which starts at 0.
            startBud.Compt = 0
            Do While startBud.element(0) = "A9"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_TIERS(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_TIERS(startBud.Compt)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_TIERS(startBud.Compt) = A9()
                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        '---------------------------------Patrimoine-----------------------------------------------
        If startBud.element(0) = "A10_1" Then
            Do While startBud.element(0) = "A10_1"
                ' ComptPat is not reset in this method. The A10_1, A10_2, A10_4 and A10_5 sections
                ' all append to DATA_PATRIMOINE.
                If startBud.ComptPat = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_PATRIMOINE(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_PATRIMOINE(startBud.ComptPat)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                ' A10_1 records open DATA_PATRIMOINE. ComptPat carries on through the A10_2, A10_4
                ' and A10_5 sections.
                DocBudgetaire.Budget.Annexes.DATA_PATRIMOINE(startBud.ComptPat) = A10_1()
                startBud.ComptPat = startBud.ComptPat + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        ' Each section checks only the current line. A tag that matches none of the later tests
        ' stops all further reading, and the rest of the file is left unread.
        If startBud.element(0) = "A10_2" Then
            Do While startBud.element(0) = "A10_2"
                If startBud.ComptPat = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_PATRIMOINE(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_PATRIMOINE(startBud.ComptPat)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_PATRIMOINE(startBud.ComptPat) = A10_2()
                startBud.ComptPat = startBud.ComptPat + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        ' A10_4 follows A10_2 directly in this chain. Its records are appended after the earlier
        ' patrimony records.
        If startBud.element(0) = "A10_4" Then
            Do While startBud.element(0) = "A10_4"
                If startBud.ComptPat = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_PATRIMOINE(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_PATRIMOINE(startBud.ComptPat)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_PATRIMOINE(startBud.ComptPat) = A10_4()
                startBud.ComptPat = startBud.ComptPat + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        ' A10_5 records are appended to DATA_PATRIMOINE in the same way.
        If startBud.element(0) = "A10_5" Then
            Do While startBud.element(0) = "A10_5"
                If startBud.ComptPat = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_PATRIMOINE(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_PATRIMOINE(startBud.ComptPat)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_PATRIMOINE(startBud.ComptPat) = A10_5()
                startBud.ComptPat = startBud.ComptPat + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        '------------------------Ventilation

        If startBud.element(0) = "A11" Then
            ' A11 lines continue DATA_VENTILATION after the A7 sections. Example: four A7 lines
            ' fill 0 to 3, so the first A11 line lands at index 4.
            Do While startBud.element(0) = "A11"
                If startBud.ComptVent = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_VENTILATION(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_VENTILATION(startBud.ComptVent)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_VENTILATION(startBud.ComptVent) = A11()
                startBud.ComptVent = startBud.ComptVent + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If
        '-------------------------------Fond Européens---------------------------------------------
        If startBud.element(0) = "A12" Then
            ' A12 records go into DATA_FOND_EUROPEEN with a count that starts at 0.
            startBud.Compt = 0
            Do While startBud.element(0) = "A12"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_FOND_EUROPEEN(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_FOND_EUROPEEN(startBud.Compt)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_FOND_EUROPEEN(startBud.Compt) = A12()
                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        '-------------------------------Emprunts avec clause de pénalité ----------------------------------
        If startBud.element(0) = "B1_1" Then
            ' B1_1 continues DATA_EMPRUNT after all the A2 loan sections, using the same ComptEmp.
            Do While startBud.element(0) = "B1_1"
                If startBud.ComptEmp = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(startBud.ComptEmp)
                End If

                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(startBud.ComptEmp) = B1_1()
                startBud.ComptEmp = startBud.ComptEmp + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")

            Loop
        End If

        '-------------------------------Emprunts revolving ----------------------------------
        If startBud.element(0) = "B1_2" Then
            ' B1_2 records are appended to DATA_EMPRUNT in the same way.
            Do While startBud.element(0) = "B1_2"
                If startBud.ComptEmp = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(startBud.ComptEmp)
                End If

                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_EMPRUNT(startBud.ComptEmp) = B1_2()
                startBud.ComptEmp = startBud.ComptEmp + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")

            Loop
        End If
        '----------------------Credit-Bail-----------------------------------------
        If startBud.element(0) = "B1_3" Then
            ' B1_3 records go into DATA_CREDIT_BAIL with a count that starts at 0.
            startBud.Compt = 0
            Do While startBud.element(0) = "B1_3"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_CREDIT_BAIL(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_CREDIT_BAIL(startBud.Compt)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_CREDIT_BAIL(startBud.Compt) = B1_3()
                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        '------------------------------Partenariat public-privé
        If startBud.element(0) = "B1_4" Then
            ' B1_4 records go into DATA_PPP with a count that starts at 0.
            startBud.Compt = 0
            Do While startBud.element(0) = "B1_4"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_PPP(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_PPP(startBud.Compt)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_PPP(startBud.Compt) = B1_4()
                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        '---------------------Engagement contractuel
        If startBud.element(0) = "B1_5" Then
            ' B1_5 records go into DATA_AUTRE_ENGAGEMENT with a count that starts at 0.
            startBud.Compt = 0
            Do While startBud.element(0) = "B1_5"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_AUTRE_ENGAGEMENT(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_AUTRE_ENGAGEMENT(startBud.Compt)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_AUTRE_ENGAGEMENT(startBud.Compt) = B1_5()
                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        If startBud.element(0) = "B1_7" Then
            ' The next tag accepted after B1_5 is B1_7, whose records go into DATA_CONCOURS.
            startBud.Compt = 0
            Do While startBud.element(0) = "B1_7"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_CONCOURS(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_CONCOURS(startBud.Compt)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_CONCOURS(startBud.Compt) = B1_7()
                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If
        '----------------------Apcp-----------------------------------------

        If startBud.element(0) = "B2_1" Then
            ' Only lines tagged B2_1 enter this loop, and each one is converted by B2_1_2().
            startBud.Compt = 0
            Do While startBud.element(0) = "B2_1"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_APCP(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_APCP(startBud.Compt)
                End If

                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_APCP(startBud.Compt) = B2_1_2()
                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        If startBud.element(0) = "B3" Then
            ' B3 records go into DATA_RECETTE_AFFECTEE with a count that starts at 0.
            startBud.Compt = 0
            Do While startBud.element(0) = "B3"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_RECETTE_AFFECTEE(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_RECETTE_AFFECTEE(startBud.Compt)
                End If

                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_RECETTE_AFFECTEE(startBud.Compt) = B3()
                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If
        '-------------------------------Personnel ---------------------------------------------

        If startBud.element(0) = "PER" Or startBud.element(0) = "PERS" Then
            ' Compt is reset once for the whole personnel section, so PER and PERS entries share
            ' one sequence of indices.
            startBud.Compt = 0
            Do While startBud.element(0) = "PER" Or startBud.element(0) = "PERS"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_PERSONNEL(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_PERSONNEL(startBud.Compt)
                End If

                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                ' PER and PERS lines may be mixed in any order within the section. Both append to
                ' DATA_PERSONNEL through the same Compt.
                If startBud.element(0) = "PER" Then
                    ' Personnel1, Personnel2 and Personnel3 all run on the same PER line. Compt
                    ' advances after each one, so they fill consecutive slots.
                    DocBudgetaire.Budget.Annexes.DATA_PERSONNEL(startBud.Compt) = Personnel1()
                    startBud.Compt = startBud.Compt + 1
                    ' The ReDim at the top of the loop makes room for one entry only, so each
                    ' extra entry from the same PER line must grow the array first.
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_PERSONNEL(startBud.Compt)


                    DocBudgetaire.Budget.Annexes.DATA_PERSONNEL(startBud.Compt) = Personnel2()
                    startBud.Compt = startBud.Compt + 1
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_PERSONNEL(startBud.Compt)


                    DocBudgetaire.Budget.Annexes.DATA_PERSONNEL(startBud.Compt) = Personnel3()
                    startBud.Compt = startBud.Compt + 1
                    ' One PER line produces three or four personnel entries. Personnel4 is added
                    ' only when field 9 is none of DIR1, DIR2, DIR4 or DIR5.
                    If startBud.element(9) <> "DIR1" And startBud.element(9) <> "DIR2" And startBud.element(9) <> "DIR4" And startBud.element(9) <> "DIR5" Then
                        ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_PERSONNEL(startBud.Compt)
                        DocBudgetaire.Budget.Annexes.DATA_PERSONNEL(startBud.Compt) = Personnel4()
                        startBud.Compt = startBud.Compt + 1
                    End If
                End If
                If startBud.element(0) = "PERS" Then
                    ' The loop head has already grown the array to this same bound. ReDim Preserve
                    ' to an equal bound keeps the size, so one PERS line adds exactly one entry.
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_PERSONNEL(startBud.Compt)

                    DocBudgetaire.Budget.Annexes.DATA_PERSONNEL(startBud.Compt) = PersonnelS()
                    startBud.Compt = startBud.Compt + 1

                End If
                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If

        '------------------------Formation
        If startBud.element(0) = "C1_2" Then
            ' C1_2 records go into DATA_FORMATION with a count that starts at 0.
            startBud.Compt = 0
            Do While startBud.element(0) = "C1_2"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_FORMATION(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_FORMATION(startBud.Compt)
                End If

                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_FORMATION(startBud.Compt) = C1_2()
                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If
        '-----------------Organismes d'Engagement-------------------------

        If startBud.element(0) = "C2" Then
            ' C2 records go into DATA_ORGANISME_ENG with a count that starts at 0.
            startBud.Compt = 0
            Do While startBud.element(0) = "C2"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_ORGANISME_ENG(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_ORGANISME_ENG(startBud.Compt)
                End If

                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()

                DocBudgetaire.Budget.Annexes.DATA_ORGANISME_ENG(startBud.Compt) = C2()
                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If
        '----------------organisme de regroupement---------------------------------
        If startBud.element(0) = "C3_1" Then
            ' C3_1 records go into DATA_ORGANISME_GROUP with a count that starts at 0.
            startBud.Compt = 0
            Do While startBud.element(0) = "C3_1"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_ORGANISME_GROUP(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_ORGANISME_GROUP(startBud.Compt)
                End If
                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_ORGANISME_GROUP(startBud.Compt) = C3_1()
                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop

        End If
        If startBud.element(0) = "C3_2" Then
            ' Only lines tagged C3_2 enter this loop, and each one is converted by C3_2_3_4() into
            ' DATA_ETAB_SERVICE.
            startBud.Compt = 0
            Do While startBud.element(0) = "C3_2"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_ETAB_SERVICE(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_ETAB_SERVICE(startBud.Compt)
                End If

                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_ETAB_SERVICE(startBud.Compt) = C3_2_3_4()
                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If


        ' C3_5 records go into DATA_CONSOLIDATION with a count that starts at 0.
        If startBud.element(0) = "C3_5" Then
            startBud.Compt = 0
            Do While startBud.element(0) = "C3_5"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_CONSOLIDATION(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_CONSOLIDATION(startBud.Compt)
                End If

                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_CONSOLIDATION(startBud.Compt) = C3_5()
                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If
        '-------------------------------Flux--Croisés---------------------------------------------
        If startBud.element(0) = "C3_6" Then
            ' Each C3_6 line adds one FLUX_CROISES entry at index ComptCroi.
            Do While startBud.element(0) = "C3_6"
                ' ComptCroi is not reset in this method.
                If startBud.ComptCroi = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.FLUX_CROISES(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.FLUX_CROISES(startBud.ComptCroi)
                End If

                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.FLUX_CROISES(startBud.ComptCroi) = C3_6()
                startBud.ComptCroi = startBud.ComptCroi + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If
        '-------------------------------Fiscalité ---------------------------------------------
        If startBud.element(0) = "D1" Then
            ' D1 records go into DATA_FISCALITE with a count that starts at 0.
            startBud.Compt = 0
            Do While startBud.element(0) = "D1"
                If startBud.Compt = 0 Then
                    ReDim DocBudgetaire.Budget.Annexes.DATA_FISCALITE(0)
                Else
                    ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_FISCALITE(startBud.Compt)
                End If

                startBud.BudgetDem.Avancement.Text = startBud.Buffer
                Application.DoEvents()
                DocBudgetaire.Budget.Annexes.DATA_FISCALITE(startBud.Compt) = D1()
                startBud.Compt = startBud.Compt + 1

                startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
                startBud.element = Split(startBud.Buffer, "|")
            Loop
        End If
        '---------------------Signataire----------------------------------------

        If startBud.element(0) = "SIGN" Then
            ' Only one SIGN line is read. The line after it must be SITR or nothing, because no
            ' other test follows.
            startBud.BudgetDem.Avancement.Text = startBud.Buffer
            Application.DoEvents()
            ' The TSignatures wrapper is created here, so it exists only when a SIGN line is
            ' present.
            DocBudgetaire.Budget.Annexes.DATA_SIGNATURE = New TSignatures
            ' The signature block comes from the single SIGN line. Its absence leaves
            ' DATA_SIGNATURE unset.
            DocBudgetaire.Budget.Annexes.DATA_SIGNATURE.SIGNATURE = D2Signature()
            startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
            startBud.element = Split(startBud.Buffer, "|")
        End If

        '---------------------Signataire---------------------------------

        If startBud.element(0) = "SITR" Then
            startBud.Compt = 0
            ' i now indexes the fields of the SITR line. Its value from the SOM pass no longer
            ' matters.
            For i = 1 To 50
                ' Blank fields, spaces included, are skipped and produce no entry.
                If Trim(startBud.element(i)) <> "" Then
                    If startBud.Compt = 0 Then
                        ReDim DocBudgetaire.Budget.Annexes.DATA_SIGNATAIRE(0)
                    Else
                        ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_SIGNATAIRE(startBud.Compt)
                    End If
                    startBud.BudgetDem.Avancement.Text = startBud.Buffer
                    Application.DoEvents()
                    ' D2Signataire receives the field position i, not the field text.
                    DocBudgetaire.Budget.Annexes.DATA_SIGNATAIRE(startBud.Compt) = D2Signataire(i)
                End If
                ' Compt advances for every field scanned, empty or not, so an entry's index is its
                ' field position minus one. Example: with fields 1 and 3 filled, entries 0 and 2
                ' are set and entry 1 stays Nothing. The line needs at least 51 fields.
                startBud.Compt = startBud.Compt + 1
            Next

            ' Nothing after this point tests the line read here. It only keeps the read position
            ' consistent with the other sections.
            startBud.Buffer = startBud.BudgetDem.LectBudget(startBud.NoFich)
            startBud.element = Split(startBud.Buffer, "|")

        End If

        '------------------------------------- Sommaire ------------------------------------------

        startBud.Compt = 0

        ' One sommaire entry is written per Somm code, up to the first blank code. startBud.Compt
        ' is the Somm row being written when Sommaire() is called.
        Do While Trim(startBud.Somm(startBud.Compt, 0)) <> ""

            ' Compt is both the Somm row and the output slot, so DATA_SOMMAIRE gets one entry per
            ' code, in Somm order. Example: the 40-code "M04" list gives entries 0 to 39.
            If startBud.Compt = 0 Then
                ReDim DocBudgetaire.Budget.Annexes.DATA_SOMMAIRE(0)
            Else
                ReDim Preserve DocBudgetaire.Budget.Annexes.DATA_SOMMAIRE(startBud.Compt)
            End If
            DocBudgetaire.Budget.Annexes.DATA_SOMMAIRE(startBud.Compt) = Sommaire()
            startBud.Compt = startBud.Compt + 1

        Loop

        ' The output path is fixed, so each run targets the same file. A failed write has shown
        ' its own message.
        If ModUtile.SerializeObjectUtf8AndReplace("C:\tmp\Budget.xml", DocBudgetaire) = False Then
            ' Returning here skips the success message. Valider_Click still closes the file and
            ' the form.
            Exit Sub
        End If
        ' The message appears only for interactive runs.
        If ModeAutomatique = False Then
            ' Only interactive runs show this message. In unattended mode a successful run ends
            ' with no prompt.
            MsgBox("Fichier généré . Mémorisé dans C:\tmp\Budget.xml")
        End If

    End Sub
    ''' <summary>
    ''' Any read error, end of file included, returns "". Split("") gives one empty field, so
    ''' element(0) = "" stops every tag loop, and the Trim checks treat it as end of data.
    ''' </summary>
    Function LectBudget(ByVal Nofich As Integer) As String

        Try
            ' LineInput returns the next line without its line break and advances the file
            ' position. Past the end of the file it raises an exception, which the Catch turns
            ' into "".
            LectBudget = LineInput(Nofich)
        Catch
            LectBudget = ""
        End Try
        ' Each line read also repaints the form and pumps messages. This keeps the progress box
        ' live, but it also means clicks can reach handlers in the middle of generation.
        Me.Refresh()
        Application.DoEvents()

    End Function

    ''' <summary>
    ''' Click is raised only by the user, not by setting Checked in code. This is why Load can set
    ''' both boxes directly without the handlers running. Unchecking Principal checks Annexe.
    ''' </summary>
    Private Sub Principal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Principal.Click
        ' The handler reads Checked after the click has already changed it. A click that leaves
        ' Principal unchecked therefore turns Annexe on.
        If Principal.Checked = True Then
            Annexe.Checked = False
        Else
            Annexe.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' This mirrors Principal_Click, so the pair always has exactly one box checked.
    ''' </summary>
    Private Sub Annexe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Annexe.Click
        ' Unchecking Annexe by a click turns Principal back on, so an annex run can only be chosen
        ' deliberately.
        If Annexe.Checked = False Then
            Principal.Checked = True
        Else
            Principal.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Nothing is done as the text changes. Valider_Click and TrfBudget read NoDM.Text only when
    ''' generation starts.
    ''' </summary>
    Private Sub NoDM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoDM.TextChanged

    End Sub
End Class
