' Declares the instance state of the main form and contains no logic. The fields cover several
' areas: copy and undo buffers, the on-screen piano keyboard and note tables, per-track control
' lists, label tables for the key, cadence and blues grids, MIDI devices and clocks, file paths,
' playback and display flags, and the designer's WithEvents controls. Each field keeps its type's
' default until something assigns it: Nothing for lists, arrays, strings and controls, zero or
' False for numbers and flags, and empty for Color and Size. The one exception is a Boolean
' initialized to True. Imports FlexCell makes the bare Grid type name resolve to that library's
' grid control.
Imports FlexCell

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ReadOnly with no initializer, so only a constructor of this class can assign it, and it
    ''' stays Nothing unless one does. Font wraps a GDI handle and is IDisposable.
    ''' </summary>
    Private ReadOnly TextFont As Font
    Private ReadOnly TitleFont As Font

    ''' <summary>
    ''' Lists declared like this one start as Nothing. Each must be created with New before Add,
    ''' Count or indexing, or a NullReferenceException follows.
    ''' </summary>
    Private TCopie As List(Of TamponCopie)
    'tampon pour informations annulation grid1
    Private TZAnnulationGrid1 As TamponInfoGrid1
    Private TZAnnulation As List(Of TamponCopie)
    Private OrigineEdition As GridCours
    Private ZAnnulation_Valide As Boolean
    Private ZAnnulation_FirstCol As Integer
    Private ReptAncienDerAcc As String
    Private ColAncienDerAcc As Integer

    ''' <summary>
    ''' An array field with no bounds is Nothing until ReDim or an assignment gives it storage, and
    ''' indexing it before then throws.
    ''' </summary>
    Private Tessiture() As CaractNote
    Private QuiScroll As String

    Private LabelPiano As List(Of Label)
    Private LabelPianoMidiIn As List(Of Label)
    ''' <summary>
    ''' Keyed by String with the default comparer, so lookups are case-sensitive. Reading a missing
    ''' key through the indexer throws KeyNotFoundException, while TryGetValue or ContainsKey avoid
    ''' that.
    ''' </summary>
    Public DicoNotes As Dictionary(Of String, NoteOctaves)
    ''' <summary>
    ''' Being Public, this array can be replaced or resized by code outside the form, and it is
    ''' Nothing until assigned.
    ''' </summary>
    Public Touche_CouleurPréced() As Color
    Private Num_octave As Integer
    Public MotifsPerso As List(Of Grid)
    ''' <summary>
    ''' The As clause applies to both names, so each is a List(Of Button) and each starts as
    ''' Nothing.
    ''' </summary>
    Public Bcopier, Bcoller As List(Of Button)
    Private ClipBPerso As String

    'Variables HyperARP
    Private PistePanel As List(Of Panel)
    ''' <summary>
    ''' Controls held in lists are not WithEvents, so Handles clauses cannot bind to them. Their
    ''' events need AddHandler, and a handler attached that way stays attached until RemoveHandler.
    ''' </summary>
    Public PisteMute As List(Of CheckBox)
    Public SelBloc As List(Of CheckBox)
    Public SoloBout As List(Of Button)
    Public PisteSolo As Integer
    Public PisteSolo2 As Integer
    Public SoloCours2 As Boolean
    Public CanMidiCours As Integer

    Private PisteDyn As List(Of ComboBox)
    Private PisteDyn2 As List(Of NumericUpDown)
    Private labelDyn As List(Of Label)
    Private BoutMotif As List(Of BoutPerso)
    Private PisteMotif As List(Of ComboBox)
    Private labelMotif As List(Of Label)
    Private PisteDurée As List(Of ComboBox)
    Private labelDurée As List(Of Label)
    Private PisteAccent As List(Of ComboBox)
    Private labelAccent As List(Of Label)
    Private PisteSouche As List(Of ComboBox)
    Private labelSouche As List(Of Label)
    Private PisteRetard As List(Of ComboBox)
    Private labelRetard As List(Of Label)
    Private PisteDelay As List(Of CheckBox)
    Private labelDelay As List(Of Label)
    Private PisteDébut As List(Of CheckBox)
    Private labelDébut As List(Of Label)
    Private PisteOctave As List(Of ComboBox)
    Private labelOctave As List(Of Label)
    Private PistePRG As List(Of ComboBox)
    Private labelPRG As List(Of Label)
    Private PisteRadio1 As List(Of RadioButton)
    Private PisteRadio2 As List(Of RadioButton)
    Private PisteRadio3 As List(Of RadioButton)
    Private PistePan As List(Of GroupBox)
    Private labelNPiste As List(Of Label)
    Public NomduSon As List(Of TextBox)
    Private AffNomduSon As List(Of Label)

    'GRILLES FlexCell
    '---------tons

    Private TabTonsDegrés As List(Of Label)
    Private TabTonsVDegrés As List(Of Label)
    Private TabTons As List(Of Label)
    Private TabTonsVoisins As List(Of Label)
    Private TabTonsVoisinsMarq As List(Of CheckBox)
    Private TabTonsTitreMode As List(Of Label)
    Private TabTonsVTitreMode As List(Of Label)
    Private Mode_Expert As Boolean
    Private LabelCours As Integer

    '---------Cadences

    Private TabCadDegrés As List(Of Label)
    Private TabCad As List(Of Label)

    Private CAD_LabelCours As Integer
    Private Mode_Cadence As Harmonie.Modes
    Private ModeSimple_Cadence As String

    '---------Blues
    Private TabBluesDegrés As List(Of Label)
    Private TabBluesNMesures As List(Of Label)
    Private TabBlues As List(Of Label)

    Private BLUES_LabelCours As Integer
    '---------Outils divers

    Private BoutZone As List(Of Button)
    ''' <summary>
    ''' Color is a structure, so this field starts as Color.Empty, whose IsEmpty is True, not as
    ''' Nothing. Testing IsEmpty tells an unset color apart from a real one.
    ''' </summary>
    Private BoutZoneCouleur As Color

    '-------------------------------   'Début MIDI
    Public SortieMidi As List(Of Midi.OutputDevice)
    ''' <summary>
    ''' midi-dot-net raises input events on its own callback thread, not the UI thread. Handlers
    ''' must go through Invoke or BeginInvoke before touching any control on this form.
    ''' </summary>
    Public EntréeMidi As List(Of Midi.InputDevice)
    ''' <summary>
    ''' Inside this class a bare Exception in an expression names this list, not the
    ''' System.Exception type. A call through the type name therefore needs the qualified
    ''' System.Exception.
    ''' </summary>
    Public Exception As List(Of Midi.DeviceException)

    Public ChoixSortieMidi As Integer
    Public ChoixEntréeMidi As Integer
    ''' <summary>
    ''' A Midi.Clock plays its scheduled messages on a worker thread of its own, so code run from
    ''' those messages is off the UI thread.
    ''' </summary>
    Public HorlogeMidi As Midi.Clock
    Public Horloge1 As Midi.Clock
    Public ExistenceEntréeMidi As Boolean

    Public ListNumMes As List(Of String)
    ''' <summary>
    ''' Dim at class level declares a Private field, the same as the Private keyword used on other
    ''' fields of this class.
    ''' </summary>
    Dim AffNumMes As Integer  'End MIDI

    ''' <summary>
    ''' A Byte holds 0 to 255. Assigning a larger Integer raises OverflowException unless integer
    ''' overflow checks are turned off for the project.
    ''' </summary>
    Dim Vélocité As Byte

    Private Canal As Byte
    Dim VarCallBack As String
    ''' <summary>
    ''' Add throws ArgumentException on a duplicate key, whereas assigning through the indexer
    ''' replaces the existing value.
    ''' </summary>
    Public DicoAccords As Dictionary(Of String, String) 'stocke les accords dans le dictionnaire
    Private ListAccords As List(Of String)
    Private ListGammes As List(Of String)

    Private ListMesures As List(Of String)
    ''' <summary>
    ''' One declaration line with an As clause per name, so all three are Integer and start at 0.
    ''' </summary>
    Private IndexListAccords As Integer, IndexListGammes As Integer, IndexListMesures As Integer

    Public ClipEdit As List(Of Harmonie.EventH)
    Dim ClipAnnuler As List(Of ClipAcc)
    Dim IndexAnnuler As Integer
    ''' <summary>
    ''' All four names share the trailing As Boolean and start False, as do the names on the next
    ''' two declaration lines.
    ''' </summary>
    Dim CallB_Aff_Marqueur, CallB_Aff_Tonalité, CallB_Aff_Accord, CallB_Aff_Gamme As Boolean

    Dim CallB_Aff_Mesure, CallB_Aff_FIN, CallB_Aff_Métronome As Boolean
    Dim CallB_Aff_Acc As Boolean, CallB_Aff_NumMes As Boolean

    Dim NumAcc As Integer
    ''' <summary>
    ''' An As clause covers every name back to the previous As. AccordAEtéJoué1, AccordAEtéJoué2 and
    ''' AccordAEtéJoué3 are therefore String, starting as Nothing, while AccordAEtéJoué,
    ''' AccordAEtéJoué_Ext and AccordAEtéAff are Boolean.
    ''' </summary>
    Private AccordAEtéJoué As Boolean, AccordAEtéJoué1, AccordAEtéJoué2, AccordAEtéJoué3 As String, AccordAEtéJoué_Ext As Boolean, AccordAEtéAff As Boolean
    Private GammeAEtéJouée As Boolean
    Dim MesureCourante As Integer
    Private ArrêterTimer As Boolean
    Dim AccordJouerPiano As Module1.NotesJouéesPiano

    Dim NoteJouerPIano_OLdbackcolor As Color
    Dim NoteJouerPiano_OldTextNote As String
    Dim OrigineAccord As Harmonie.Modes
    Dim Cad_OrigineAccord As Harmonie.Modes
    Private DerGridCliquée As GridCours

    Private AccordMarqué As String, AccordMarquéVoisin As String
    Dim Numérateur, Dénominateur As Integer
    Dim HelpOuvert As Boolean

    Dim Entrée_Accord As String
    Dim Entrée_Gamme As String
    Dim Entrée_Tonalité As String
    Dim Entrée_Mode As String
    Dim Entrée_Degré As String
    Dim Entrée_Position As String

    Private LigneCoursGrid5 As Integer
    Dim AccordGrid5 As String, TonalitéGrid5 As String, TonV As String
    Dim SélectionLignes As Integer
    Private TabGammesCom As List(Of List(Of String))
    Private GammesCom As List(Of String)

    Dim OrigineTona As String
    '--------------------------------------------------------------
    '*****************  BIBLIOGTHEQUES DE SONS   *******************
    '--------------------------------------------------------------
    Public CheminFichierOuvrir, FichierOuvrir As String
    ''' <summary>
    ''' Each of these lines declares two String fields under one As clause, and all of them start as
    ''' Nothing.
    ''' </summary>
    Public CheminFichierEnreg, FichierEnreg As String
    Public CheminFichierMIDI, FichierMIDI As String
    Public ExportCTRL As Boolean
    Public FichierExportDoc As String
    '‹------------------------- FICHIER .Mag  -------------------------
    Public CheminFichierCalques, FichierCalques As String
    Public CheminMarqueursMIDI, CheminFichierExportDoc As String
    Public IndicateurEnreg As Boolean
    Public NomFichier As String
    Public ExporterCTRL As Boolean

    Private ArrêterAccord As Boolean

    Private TempoEcouteAccord As Integer
    Private Beat78 As Boolean
    Private Présence_Marqueur As Boolean
    Public OngletCours_Edition As Integer   '0=Cours 1=HyperARP
    Private OngletCours_HyperARP As Integer

    Dim N_Note As Byte
    Dim AfficherNote As Boolean

    Private SauveMouseColGrid2, SauveMouseColGrid3 As Integer

    Private FichierEntréSurClic As String
    '----------------------------/Grille 4 Modulation--------------

    '----------------------------Grille 3 Accords------------------

    '-------------------/Grille 5 Accords détaillés------------

    Dim AffAccord As String, PointAffAccord As Integer

    ''' <summary>
    ''' These start as Nothing, 0 and 0. As fields, they keep their last values from one event
    ''' handler to the next until overwritten.
    ''' </summary>
    Private Valeur_Drag As String
    Private Colonne_Drag As Integer
    Private Ligne_Drag As Integer

    Private Flag_EcrDragDrop As Boolean
    Dim MouseIsDown As Boolean

    Dim FlagMode As Integer

    'définition des gammes pour HARPEGE
    Private LGamMaj As List(Of String)
    Private LGamMinH As List(Of String)
    Private LGamMinM As List(Of String)
    Private LGamMajH As List(Of String)
    Private LGamPentaMin As List(Of String)
    Private LGamBlues As List(Of String)
    Private LongueurCroche_ms As Integer
    Private LCaractLigne As List(Of StandLigne)
    Dim Couleur As System.Drawing.Color

    Dim SENSGamme As String
    Dim NotesAJouer As String

    ''' <summary>
    ''' Like Tessiture, these unsized arrays are Nothing until ReDim. The On arrays have String
    ''' elements and the Off arrays Byte elements, each limited to 0 to 255.
    ''' </summary>
    Dim tbl_NotesOnG() As String
    Dim tbl_NotesOffG() As Byte

    Dim tbl_NotesOnA() As String
    Dim tbl_NotesOffA() As Byte
    Dim EnvAccord As Boolean
    Dim EnvGamme As Boolean

    Private IndexPréced As Integer
    Private PositionCurs As PosCur
    Dim AjoutBas As Integer
    Dim AjoutBas2 As Integer

    Private FermetureParQuitter As Boolean
    Private FermetureEncours As Boolean
    Public ValCompress As Integer
    ''' <summary>
    ''' Public lists that outside code can reach directly. Nothing in the declarations ties their
    ''' lengths together, so code that indexes them in step must keep them matched itself.
    ''' </summary>
    Public listPIANOROLL As List(Of PianoRoll)
    Public PIANOROLLChargé As List(Of Boolean)
    Public PIANOROLLNPiste As List(Of Integer)
    Private PIANOROLLNPréced As Integer

    Public MyPoint1 As Integer
    Public MyPoint2 As Integer
    Public MyInterval As Integer
    Public Drums As DrumEdit
    Public Automation1 As Automation
    Public Mix As Mixage
    ''' <summary>
    ''' Size is a structure and starts as 0 by 0, not Nothing.
    ''' </summary>
    Private TailleJauge As Size

    Public Accent1_3 As Boolean
    Public LabSubsti As List(Of Label)
    Public EventhSubsti() As Harmonie.EventH
    Public LabModulat As List(Of Label)
    Public RadioModulat As List(Of RadioButton)
    Private ligneModulat As Integer
    Public ListGammesJouables As String
    Private Transitions As List(Of Transit)

    Private Etat_Extension As Ty_Extension
    Public DicPiano As Dictionary(Of String, Boolean)

    Private NoteAEtéJouée As Boolean
    Private NoteCourante As Byte

    Public F3_Retour As String
    Public F3_Valeur As String
    ''' <summary>
    ''' Public but not WithEvents, so unlike Grid2, Grid5 and Grid7 its events cannot be wired with
    ''' Handles and need AddHandler.
    ''' </summary>
    Public Grid22 As Grid
    Dim TRacine2 As List(Of String)

    ''' <summary>
    ''' The only field with an initializer. It is set to True during construction, after the base
    ''' constructor call and before the rest of the constructor body runs.
    ''' </summary>
    Private OK_KeyDown As Boolean = True

    Public indicDelay As Boolean
    Public indicVariation As Integer, indicPiste As Integer

    ''' <summary>
    ''' A Container disposes every component added to it when it is itself disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets Handles clauses attach to this control. Assigning a different control to the
    ''' field moves those handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents TRacine As ComboBox
    Friend WithEvents Grid2 As Grid
    Friend WithEvents MenuTransportBar As ToolStripMenuItem
    Friend WithEvents MenuKeyBoard As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents MenuQuickBlues As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents Button9 As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents Button6 As Button
    Friend WithEvents Button10 As Button
    Friend WithEvents Remote As CheckBox
    Friend WithEvents FiltreUni As CheckBox
    Friend WithEvents Fournotes As CheckBox
    Friend WithEvents ComboBox11 As ComboBox
    Friend WithEvents Bassemoins1 As CheckBox
    Friend WithEvents ComboBox12 As ComboBox
    Friend WithEvents CouperToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents CopierToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents CollerToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents Standard As ToolStripMenuItem
    Friend WithEvents Quick_Blues As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents Tab_PianoRoll4 As TabPage
    Friend WithEvents Tab_PianoRoll5 As TabPage
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Button8 As Button
    Friend WithEvents Button12 As Button
    Friend WithEvents Button11 As Button
    Friend WithEvents Button13 As Button
    Friend WithEvents Label23 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Tab_ChordRoll1 As TabPage
    Friend WithEvents Tab_ChordRoll2 As TabPage
    Friend WithEvents Panel2 As Panel
    Friend WithEvents TabControl2 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents Panel8 As Panel
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents ComboBox23 As ComboBox
    Friend WithEvents Button17 As Button
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Label28 As Label
    Friend WithEvents ComboBox6 As ComboBox
    Friend WithEvents Label38 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Button3 As Button
    Friend WithEvents ComboBox4 As ComboBox
    Friend WithEvents ComboBox3 As ComboBox
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents SplitContainer10 As SplitContainer
    Friend WithEvents Label67 As Label
    Friend WithEvents Panel14 As Panel
    Friend WithEvents Label73 As Label
    Friend WithEvents Label72 As Label
    Friend WithEvents Label71 As Label
    Friend WithEvents Label70 As Label
    Friend WithEvents Label69 As Label
    Friend WithEvents Label68 As Label
    Friend WithEvents Label66 As Label
    Friend WithEvents Label65 As Label
    Friend WithEvents Label49 As Label
    Friend WithEvents Label47 As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents TabPage6 As TabPage
    Friend WithEvents SplitContainer5 As SplitContainer
    Friend WithEvents Label35 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents ComboBox9 As ComboBox
    Friend WithEvents Label29 As Label
    Friend WithEvents SplitContainer8 As SplitContainer
    Friend WithEvents Grid5 As Grid
    Friend WithEvents Label24 As Label
    Friend WithEvents Label34 As Label
    Friend WithEvents ComboBox13 As ComboBox
    Friend WithEvents Label80 As Label
    Friend WithEvents Label79 As Label
    Friend WithEvents Label78 As Label
    Friend WithEvents Panel9 As Panel
    Friend WithEvents Panel6 As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents Label200 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Grid7 As Grid
    Friend WithEvents TabPage16 As TabPage
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage11 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage12 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage13 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage14 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage15 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label36 As System.Windows.Forms.Label
    ''' <summary>
    ''' Like every control field here, it is Nothing until assigned, so touching it before the
    ''' form's controls are set up throws NullReferenceException.
    ''' </summary>
    Friend WithEvents Label40 As System.Windows.Forms.Label
End Class
