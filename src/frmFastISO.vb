Option Explicit On
Imports System.ComponentModel
Imports System.Threading
Imports System.IO
Imports System.Environment
Imports System.Drawing.Printing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFastISO
    Inherits System.Windows.Forms.Form

    '**************************************************************************************
    ' DECLARATIONS
    '**************************************************************************************
    Public g As System.Drawing.Graphics
    ' Traçage
    Public sngDimensionTraceMM As Single                    ' Dimension de traçage (hor. ou vert.) en mm
    ''' <summary>
    ''' Like every Single field here, this starts at 0. Any ratio formed from it or from
    ''' sngDimensionTraceMM before assignment gives Infinity or NaN in Single arithmetic rather than
    ''' raising DivideByZeroException.
    ''' </summary>
    Public sngDimensionTracePixels As Single                ' Dimension de traçage (hor. ou vert.) en pixels
    ''' <summary>
    ''' Being a Single, this ratio keeps only about seven significant digits, so repeated scaling of
    ''' large coordinates can drift slightly.
    ''' </summary>
    Public sngEchelle As Single                             ' Ratio d'échelle de traçage
    ''' <summary>
    ''' A Boolean class field starts as False, so the tool is not traced until this is set.
    ''' </summary>
    Public blnTraceOutil As Boolean                         ' Trace (oui/non) de l'outil suivant le parcours
    ''' <summary>
    ''' This is independent of blnTraceOutil, and it is also False until assigned.
    ''' </summary>
    Public blnTraceCRO As Boolean                           ' Trace (oui/non) du repère de l'outil suivant le parcours
    ' Origines
    Public sngXO As Single
    ''' <summary>
    ''' This belongs with sngXO and sngZO as one origin triple. Each of them starts at 0 until code
    ''' sets it.
    ''' </summary>
    Public sngYO As Single
    ''' <summary>
    ''' There is no third plotting dimension among the trace fields, so this Z origin is held beside
    ''' the plane origins only as a value.
    ''' </summary>
    Public sngZO As Single

    ' Liste de commandes
    Public iNiveauCommandes As Integer
    ''' <summary>
    ''' This starts as Nothing. Calling a String method on it before the first assignment throws
    ''' NullReferenceException. It is declared next to iNiveauCommandes, which starts at 0.
    ''' </summary>
    Public sCommandeSelectionneePrecedente As String

    ' Etat du document
    Dim m_EtatDocEC As enumEtatDoc                          ' Etat du document = incluant EC (Entrées/Sorties)
    ''' <summary>
    ''' A class-level Dim is private, so only this class can read or change m_EtatDocEC and
    ''' m_NomFichier. Until assigned, m_EtatDocEC holds the underlying value 0 of enumEtatDoc,
    ''' whether or not the enum names such a member.
    ''' </summary>
    Dim m_NomFichier As String                              ' Nom du fichier associé au document en cours d'édition
    ''' <summary>
    ''' Unlike its private neighbours, this reader is public, so any code holding the form can
    ''' advance or close it. A StreamReader keeps its file open until it is closed or disposed.
    ''' </summary>
    Public m_srDoc As StreamReader                          ' Document de lecture, sert à lire chaque ligne

    ''' <summary>
    ''' This designer container is private and stays Nothing until the designer initialisation code
    ''' creates it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets procedures attach to them with Handles clauses. Assigning
    ''' a different object to one of these fields moves those handlers to the new object. Friend
    ''' makes each control reachable from anywhere in the assembly, not only from this form.
    ''' </summary>
    Friend WithEvents mmMenuPrincipal As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFichier As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFichierChangerMachine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFichierNouveau As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFichierOuvrir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFichierEnregistrer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFichierEnregistrerSous As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFichierImprimer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFichierQuitter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditionCouper As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditionCopier As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditionColler As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditionChercher As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOutils As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOutilsCorrecteurs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOutilsVerifierProgramme As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOutilsGravISO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOutilsTailleISO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAideInterne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAideAPropos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOutilsOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbNouveau As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOuvrir As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbBarreOutils As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbEnregistrer As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbImprimer As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbCouper As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCopier As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbColler As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblMachine As System.Windows.Forms.Label
    Friend WithEvents lblTitreListe As System.Windows.Forms.Label
    ''' <summary>
    ''' This is the first of four list boxes that are numbered 1 to 4 and declared separately rather
    ''' than as an array. Code that walks them must name each one.
    ''' </summary>
    Friend WithEvents lbListeCommandes1 As System.Windows.Forms.ListBox
    Friend WithEvents btnRemonter As System.Windows.Forms.Button
    Friend WithEvents btnAnnuler As System.Windows.Forms.Button
    Friend WithEvents lbListeCommandes2 As System.Windows.Forms.ListBox
    Friend WithEvents lbListeCommandes3 As System.Windows.Forms.ListBox
    Friend WithEvents lbListeCommandes4 As System.Windows.Forms.ListBox
    Friend WithEvents ssBarreEtat As System.Windows.Forms.StatusStrip
    ''' <summary>
    ''' These five status labels are separate fields. Each one can be updated on its own without
    ''' touching the others.
    ''' </summary>
    Friend WithEvents tsslEtatDocument As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslTailleProgramme As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslDateHeureDocument As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslDateSysteme As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslHeureSysteme As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Label2 and Label1 keep default designer names, so their purpose shows only where the form
    ''' uses them.
    ''' </summary>
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents mnuOutilsNumeroterPoints As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOutilsRenumeroterPoints As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOutilsAlignerCommentaires As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' These menu items lack the mnuOutils prefix that their neighbours carry. Code referring to
    ''' them must use the names exactly as declared.
    ''' </summary>
    Friend WithEvents mnuAjouterPointVirgule As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSupprimerPointVirgule As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The two conversion items are separate fields, one for each direction. Each one needs its own
    ''' handler.
    ''' </summary>
    Friend WithEvents mnuConvertir_mm_micron As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConvertir_micron_mm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAjouter_Point_Coordonnees_Mm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' As a WithEvents field, this item raises events only to handlers attached through Handles or
    ''' AddHandler.
    ''' </summary>
    Friend WithEvents mnuOutilsNettoyerCodeISO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOptions As System.Windows.Forms.Button

End Class
