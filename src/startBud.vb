Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' Shared program state. Signature reads certificat, IdSignature, Ville, CodPost and Role from
''' here.
''' </summary>
Module startBud

#Region "Définition des variables "
    Public ChemDoc As String        'le chemin de la bdd
    Public BudgetDem As Budget = New Budget() 'l'objet demande Budgetaire
    Public DocBud As TDocumentBudgetaire = New TDocumentBudgetaire() 'l'objet demande Budgetaire
    Public certificat As X509Certificate2

    Public Exer As String         'l'exercice
    Public Role As String           'Role signataire
    Public CodPost As String        'Code postal 
    Public Ville As String          'Ville

    ''' <summary>
    ''' Combined with the suffixes _SIG_1 and _SIG_1_SP. For example, "BUD1" gives "BUD1_SIG_1" and
    ''' "BUD1_SIG_1_SP".
    ''' </summary>
    Public IdSignature As String   'identifiant de signature


    Public Compt As Integer
    Public ComptEmp As Integer
    Public ComptPat As Integer
    Public ComptCroi As Integer
    Public ComptVent As Integer
    Public EnvExp As String 'dossier de l'export (variable M14EXP)

    Public NoFich As Integer 'Compteur du N° de fichier
    Public Buffer As String
    'Les 3 variables suivantes sont utilisées pour parcourir la table des tags
    'partielle, collectivité, exercice dans la procédure de remplissage des chaînes
    'de description
    Public elementPar As String()
    Public elementCol As String()
    Public elementExe As String()
    Public element As String()
    Public ZonTra As String

    ''' <summary>
    ''' Bounds are upper indices, so this holds 61 by 2 Object elements.
    ''' </summary>
    Public Somm(60, 1)
#End Region

#Region "Methodes"
    ''' <summary>
    ''' Windows Forms dialogs need a single-threaded apartment.
    ''' </summary>
    <STAThread()> _
    Sub main(ByVal CmdArgs() As String)

        Try
            ' With no argument, the index error is swallowed and the default below applies.
            ChemDoc = Trim(CmdArgs(0))
        Catch
        End Try
        '
        If Trim(ChemDoc) = "" Then
            ' The trailing backslash lets file names be appended directly.
            ChemDoc = "c:\bdd\PJ\"
        End If

        ' Blocks until the form closes, and the program ends after Dispose.
        BudgetDem.ShowDialog()

        BudgetDem.Dispose()


    End Sub

#End Region  'fin methodes


End Module
