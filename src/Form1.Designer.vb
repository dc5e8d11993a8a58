Partial Class Form1
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FichierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NouveauToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Standard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.Quick_Blues = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OuvrirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.EnregistrerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnregistrerSousToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuExportsMIDI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LanguesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrançaisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.QuitterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnnulerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.CouperToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.EffacerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MIDIResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.PlayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuickBluesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.PianoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        Me.TransportBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutilsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTransportBar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuKeyBoard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.GammesPRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuQuickBlues = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.NotesViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MappingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.MuteOptimisationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MIDIResetToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SiteWebToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.AuSujetDeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ServiceController1 = New System.ServiceProcess.ServiceController()
        Me.SplitContainer7 = New System.Windows.Forms.SplitContainer()
        Me.TMarqueur2 = New System.Windows.Forms.TextBox()
        Me.TRacine = New System.Windows.Forms.ComboBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.TMarqueur = New System.Windows.Forms.TextBox()
        Me.Grid2 = New FlexCell.Grid()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Insert = New System.Windows.Forms.CheckBox()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.TabControl5 = New System.Windows.Forms.TabControl()
        Me.Magneto1 = New System.Windows.Forms.TabPage()
        Me.Magneto2 = New System.Windows.Forms.TabPage()
        Me.Magneto3 = New System.Windows.Forms.TabPage()
        Me.Magneto4 = New System.Windows.Forms.TabPage()
        Me.Magneto5 = New System.Windows.Forms.TabPage()
        Me.Magneto6 = New System.Windows.Forms.TabPage()
        Me.Magneto7 = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ComboBox12 = New System.Windows.Forms.ComboBox()
        Me.ComboBox11 = New System.Windows.Forms.ComboBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.OctaveEcoute = New System.Windows.Forms.NumericUpDown()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.VéloEcoute = New System.Windows.Forms.NumericUpDown()
        Me.CanalEcoute = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ComboMidiOut = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ComboCopy1 = New System.Windows.Forms.ComboBox()
        Me.ButCopy = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ComboCopy2 = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Répéter = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.PlayMidi = New System.Windows.Forms.Button()
        Me.Terme = New System.Windows.Forms.NumericUpDown()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.StopMidi = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Tempo = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Début = New System.Windows.Forms.NumericUpDown()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Métrique = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Accord1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord11_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord12_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord13_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord14_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord15_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord16_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord17_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord18_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accords = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu3notes = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu4Notes = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuNotes9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuNotes11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.Renversements = New System.Windows.Forms.ToolStripMenuItem()
        Me.Renversement1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Renversement2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Renversement3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Renversement4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Renversement5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.OctaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OctavePlus1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Octave0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OctaveMoins1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OctaveMoins2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EtebdreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EtendreNote1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EtendreNote2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EtendreNote3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EtendreNote4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EtendreNote5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenu3Accord = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.Transpo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.CouperToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopierToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tempo_Aff_EventH = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.ContextMenuStrip4 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CAD_Accord = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord11_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord12_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord13_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord14_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord15_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord16_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord17_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Accord18_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CAD_Renversements = New System.Windows.Forms.ToolStripMenuItem()
        Me.CAD_Renversement1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CAD_Renversement2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CAD_Renversement3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CAD_Renversement4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CAD_Renversement5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OctaveToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CAD_OctavePlus1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CAD_Octave0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CAD_OctaveMoins1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CAD_OctaveMoins2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EtendreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CAD_EtendreNote1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CAD_EtendreNote2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CAD_EtendreNote3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CAD_EtendreNote4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CAD_EtendreNote5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer_Aff_MidiIn = New System.Windows.Forms.Timer(Me.components)
        Me.T_Maj_AutoV = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TimerToutesNotesOff = New System.Windows.Forms.Timer(Me.components)
        Me.BGW = New System.ComponentModel.BackgroundWorker()
        Me.TimerCTRL = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl4 = New System.Windows.Forms.TabControl()
        Me.Tab_HyperArp = New System.Windows.Forms.TabPage()
        Me.Tab_PianoRoll1 = New System.Windows.Forms.TabPage()
        Me.Tab_PianoRoll2 = New System.Windows.Forms.TabPage()
        Me.Tab_PianoRoll3 = New System.Windows.Forms.TabPage()
        Me.Tab_DrumEdit = New System.Windows.Forms.TabPage()
        Me.Tab_PianoRoll4 = New System.Windows.Forms.TabPage()
        Me.Tab_PianoRoll5 = New System.Windows.Forms.TabPage()
        Me.Tab_ChordRoll1 = New System.Windows.Forms.TabPage()
        Me.Tab_ChordRoll2 = New System.Windows.Forms.TabPage()
        Me.Tab_Mix = New System.Windows.Forms.TabPage()
        Me.PanelBarreOutil = New System.Windows.Forms.Panel()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Bassemoins1 = New System.Windows.Forms.CheckBox()
        Me.Fournotes = New System.Windows.Forms.CheckBox()
        Me.Remote = New System.Windows.Forms.CheckBox()
        Me.FiltreUni = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.NbBoucles = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.RejeuDirect = New System.Windows.Forms.CheckBox()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.SaveFileDialog2 = New System.Windows.Forms.SaveFileDialog()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage16 = New System.Windows.Forms.TabPage()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage15 = New System.Windows.Forms.TabPage()
        Me.TabPage14 = New System.Windows.Forms.TabPage()
        Me.TabPage13 = New System.Windows.Forms.TabPage()
        Me.TabPage12 = New System.Windows.Forms.TabPage()
        Me.TabPage11 = New System.Windows.Forms.TabPage()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer8 = New System.Windows.Forms.SplitContainer()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label200 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.ComboBox13 = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.ComboBox9 = New System.Windows.Forms.ComboBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.SplitContainer10 = New System.Windows.Forms.SplitContainer()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.ComboBox23 = New System.Windows.Forms.ComboBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.Grid7 = New FlexCell.Grid()
        Me.Grid5 = New FlexCell.Grid()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.SplitContainer7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer7.Panel1.SuspendLayout()
        Me.SplitContainer7.Panel2.SuspendLayout()
        Me.SplitContainer7.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TabControl5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.OctaveEcoute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VéloEcoute, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Terme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tempo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Début, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip3.SuspendLayout()
        Me.ContextMenuStrip4.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl4.SuspendLayout()
        Me.Tab_HyperArp.SuspendLayout()
        Me.PanelBarreOutil.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TabPage16.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        CType(Me.SplitContainer8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer8.Panel1.SuspendLayout()
        Me.SplitContainer8.Panel2.SuspendLayout()
        Me.SplitContainer8.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        CType(Me.SplitContainer10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer10.Panel1.SuspendLayout()
        Me.SplitContainer10.Panel2.SuspendLayout()
        Me.SplitContainer10.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.White
        Me.MenuStrip1.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FichierToolStripMenuItem, Me.EditionToolStripMenuItem, Me.OutilsMenuItem, Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1375, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FichierToolStripMenuItem
        '
        Me.FichierToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NouveauToolStripMenuItem, Me.ToolStripSeparator1, Me.OuvrirToolStripMenuItem, Me.ToolStripMenuItem2, Me.EnregistrerToolStripMenuItem, Me.EnregistrerSousToolStripMenuItem, Me.MenuExportsMIDI, Me.ToolStripSeparator12, Me.ToolStripMenuItem13, Me.LanguesToolStripMenuItem, Me.ToolStripSeparator3, Me.QuitterToolStripMenuItem})
        Me.FichierToolStripMenuItem.Name = "FichierToolStripMenuItem"
        Me.FichierToolStripMenuItem.Size = New System.Drawing.Size(66, 20)
        Me.FichierToolStripMenuItem.Text = " Fichiers"
        '
        'NouveauToolStripMenuItem
        '
        Me.NouveauToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Standard, Me.ToolStripSeparator8, Me.Quick_Blues})
        Me.NouveauToolStripMenuItem.Image = My.Resources.Resources.NEW_png
        Me.NouveauToolStripMenuItem.Name = "NouveauToolStripMenuItem"
        Me.NouveauToolStripMenuItem.Size = New System.Drawing.Size(234, 26)
        Me.NouveauToolStripMenuItem.Text = "Nouveau"
        '
        'Standard
        '
        Me.Standard.Image = My.Resources.Resources.Culture2
        Me.Standard.Name = "Standard"
        Me.Standard.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.Standard.Size = New System.Drawing.Size(169, 26)
        Me.Standard.Text = "Standard"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(166, 6)
        '
        'Quick_Blues
        '
        Me.Quick_Blues.Image = My.Resources.Resources.icons_2188729_1920_ICON2
        Me.Quick_Blues.Name = "Quick_Blues"
        Me.Quick_Blues.Size = New System.Drawing.Size(169, 26)
        Me.Quick_Blues.Text = "Quick Blues"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(231, 6)
        '
        'OuvrirToolStripMenuItem
        '
        Me.OuvrirToolStripMenuItem.Image = My.Resources.Resources.OPEN_png
        Me.OuvrirToolStripMenuItem.Name = "OuvrirToolStripMenuItem"
        Me.OuvrirToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OuvrirToolStripMenuItem.Size = New System.Drawing.Size(234, 26)
        Me.OuvrirToolStripMenuItem.Text = "Ouvrir"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(231, 6)
        '
        'EnregistrerToolStripMenuItem
        '
        Me.EnregistrerToolStripMenuItem.Image = My.Resources.Resources.SAVEpng1
        Me.EnregistrerToolStripMenuItem.Name = "EnregistrerToolStripMenuItem"
        Me.EnregistrerToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.EnregistrerToolStripMenuItem.Size = New System.Drawing.Size(234, 26)
        Me.EnregistrerToolStripMenuItem.Text = "Enregistrer"
        '
        'EnregistrerSousToolStripMenuItem
        '
        Me.EnregistrerSousToolStripMenuItem.Name = "EnregistrerSousToolStripMenuItem"
        Me.EnregistrerSousToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.EnregistrerSousToolStripMenuItem.Size = New System.Drawing.Size(234, 26)
        Me.EnregistrerSousToolStripMenuItem.Text = "Enregistrer sous"
        '
        'MenuExportsMIDI
        '
        Me.MenuExportsMIDI.Image = CType(resources.GetObject("MenuExportsMIDI.Image"), System.Drawing.Image)
        Me.MenuExportsMIDI.Name = "MenuExportsMIDI"
        Me.MenuExportsMIDI.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.MenuExportsMIDI.Size = New System.Drawing.Size(234, 26)
        Me.MenuExportsMIDI.Text = "Export MIDI"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(231, 6)
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Image = My.Resources.Resources.Start24bisvers_gauche
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(234, 26)
        Me.ToolStripMenuItem13.Text = "Export Modèle MIDI"
        Me.ToolStripMenuItem13.Visible = False
        '
        'LanguesToolStripMenuItem
        '
        Me.LanguesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnglishToolStripMenuItem, Me.FrançaisToolStripMenuItem})
        Me.LanguesToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.LanguesToolStripMenuItem.Name = "LanguesToolStripMenuItem"
        Me.LanguesToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.LanguesToolStripMenuItem.Size = New System.Drawing.Size(234, 26)
        Me.LanguesToolStripMenuItem.Text = "Languages"
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        Me.EnglishToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.EnglishToolStripMenuItem.Text = "English"
        '
        'FrançaisToolStripMenuItem
        '
        Me.FrançaisToolStripMenuItem.Checked = True
        Me.FrançaisToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FrançaisToolStripMenuItem.Name = "FrançaisToolStripMenuItem"
        Me.FrançaisToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.FrançaisToolStripMenuItem.Text = "Français"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(231, 6)
        '
        'QuitterToolStripMenuItem
        '
        Me.QuitterToolStripMenuItem.Name = "QuitterToolStripMenuItem"
        Me.QuitterToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.QuitterToolStripMenuItem.Size = New System.Drawing.Size(234, 26)
        Me.QuitterToolStripMenuItem.Text = "Quitter"
        '
        'EditionToolStripMenuItem
        '
        Me.EditionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnnulerToolStripMenuItem, Me.ToolStripMenuItem4, Me.CouperToolStripMenuItem, Me.CopierToolStripMenuItem, Me.CollerToolStripMenuItem, Me.ToolStripMenuItem5, Me.EffacerToolStripMenuItem, Me.MIDIResetToolStripMenuItem, Me.ToolStripMenuItem8, Me.PlayToolStripMenuItem, Me.StopToolStripMenuItem, Me.QuickBluesToolStripMenuItem1, Me.ToolStripSeparator9, Me.PianoToolStripMenuItem, Me.ToolStripMenuItem11, Me.TransportBarToolStripMenuItem})
        Me.EditionToolStripMenuItem.Name = "EditionToolStripMenuItem"
        Me.EditionToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.EditionToolStripMenuItem.Size = New System.Drawing.Size(57, 20)
        Me.EditionToolStripMenuItem.Text = "Edition"
        '
        'AnnulerToolStripMenuItem
        '
        Me.AnnulerToolStripMenuItem.Image = My.Resources.Resources.UNDO_png
        Me.AnnulerToolStripMenuItem.Name = "AnnulerToolStripMenuItem"
        Me.AnnulerToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.AnnulerToolStripMenuItem.Size = New System.Drawing.Size(160, 26)
        Me.AnnulerToolStripMenuItem.Text = "Annuler"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(157, 6)
        '
        'CouperToolStripMenuItem
        '
        Me.CouperToolStripMenuItem.Image = My.Resources.Resources.CUT_png
        Me.CouperToolStripMenuItem.Name = "CouperToolStripMenuItem"
        Me.CouperToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CouperToolStripMenuItem.Size = New System.Drawing.Size(160, 26)
        Me.CouperToolStripMenuItem.Text = "Couper"
        '
        'CopierToolStripMenuItem
        '
        Me.CopierToolStripMenuItem.Image = My.Resources.Resources.COPY_png
        Me.CopierToolStripMenuItem.Name = "CopierToolStripMenuItem"
        Me.CopierToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopierToolStripMenuItem.Size = New System.Drawing.Size(160, 26)
        Me.CopierToolStripMenuItem.Text = "Copier"
        '
        'CollerToolStripMenuItem
        '
        Me.CollerToolStripMenuItem.Image = My.Resources.Resources.PASTE_png
        Me.CollerToolStripMenuItem.Name = "CollerToolStripMenuItem"
        Me.CollerToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.CollerToolStripMenuItem.Size = New System.Drawing.Size(160, 26)
        Me.CollerToolStripMenuItem.Text = "Coller"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(157, 6)
        '
        'EffacerToolStripMenuItem
        '
        Me.EffacerToolStripMenuItem.Image = My.Resources.Resources.Gomme_png
        Me.EffacerToolStripMenuItem.Name = "EffacerToolStripMenuItem"
        Me.EffacerToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.EffacerToolStripMenuItem.Size = New System.Drawing.Size(160, 26)
        Me.EffacerToolStripMenuItem.Text = "Effacer"
        '
        'MIDIResetToolStripMenuItem
        '
        Me.MIDIResetToolStripMenuItem.Image = My.Resources.Resources.NOTE6
        Me.MIDIResetToolStripMenuItem.Name = "MIDIResetToolStripMenuItem"
        Me.MIDIResetToolStripMenuItem.Size = New System.Drawing.Size(160, 26)
        Me.MIDIResetToolStripMenuItem.Text = "MIDI Reset"
        Me.MIDIResetToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(157, 6)
        Me.ToolStripMenuItem8.Visible = False
        '
        'PlayToolStripMenuItem
        '
        Me.PlayToolStripMenuItem.Name = "PlayToolStripMenuItem"
        Me.PlayToolStripMenuItem.Size = New System.Drawing.Size(160, 26)
        Me.PlayToolStripMenuItem.Text = "Play"
        Me.PlayToolStripMenuItem.Visible = False
        '
        'StopToolStripMenuItem
        '
        Me.StopToolStripMenuItem.Name = "StopToolStripMenuItem"
        Me.StopToolStripMenuItem.Size = New System.Drawing.Size(160, 26)
        Me.StopToolStripMenuItem.Text = "Stop"
        Me.StopToolStripMenuItem.Visible = False
        '
        'QuickBluesToolStripMenuItem1
        '
        Me.QuickBluesToolStripMenuItem1.Image = My.Resources.Resources.icons_2188729_1920_ICON2
        Me.QuickBluesToolStripMenuItem1.Name = "QuickBluesToolStripMenuItem1"
        Me.QuickBluesToolStripMenuItem1.Size = New System.Drawing.Size(160, 26)
        Me.QuickBluesToolStripMenuItem1.Text = "Quick Blues"
        Me.QuickBluesToolStripMenuItem1.Visible = False
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(157, 6)
        Me.ToolStripSeparator9.Visible = False
        '
        'PianoToolStripMenuItem
        '
        Me.PianoToolStripMenuItem.Image = My.Resources.Resources.Clavier
        Me.PianoToolStripMenuItem.Name = "PianoToolStripMenuItem"
        Me.PianoToolStripMenuItem.Size = New System.Drawing.Size(160, 26)
        Me.PianoToolStripMenuItem.Text = "Clavier"
        Me.PianoToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(157, 6)
        Me.ToolStripMenuItem11.Visible = False
        '
        'TransportBarToolStripMenuItem
        '
        Me.TransportBarToolStripMenuItem.Image = My.Resources.Resources.Play
        Me.TransportBarToolStripMenuItem.Name = "TransportBarToolStripMenuItem"
        Me.TransportBarToolStripMenuItem.Size = New System.Drawing.Size(160, 26)
        Me.TransportBarToolStripMenuItem.Text = "Transport Bar"
        Me.TransportBarToolStripMenuItem.Visible = False
        '
        'OutilsMenuItem
        '
        Me.OutilsMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuTransportBar, Me.ToolStripSeparator11, Me.MenuKeyBoard, Me.ToolStripSeparator10, Me.GammesPRO, Me.ToolStripSeparator13, Me.MenuQuickBlues, Me.ToolStripMenuItem9, Me.NotesViewToolStripMenuItem, Me.ToolStripSeparator2, Me.MappingToolStripMenuItem, Me.ToolStripMenuItem10, Me.MuteOptimisationToolStripMenuItem, Me.MIDIResetToolStripMenuItem1})
        Me.OutilsMenuItem.Name = "OutilsMenuItem"
        Me.OutilsMenuItem.Size = New System.Drawing.Size(117, 20)
        Me.OutilsMenuItem.Text = "Outils pour debug"
        '
        'MenuTransportBar
        '
        Me.MenuTransportBar.Image = My.Resources.Resources.Play11_64
        Me.MenuTransportBar.Name = "MenuTransportBar"
        Me.MenuTransportBar.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.MenuTransportBar.Size = New System.Drawing.Size(192, 26)
        Me.MenuTransportBar.Text = "Transport Bar"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(189, 6)
        '
        'MenuKeyBoard
        '
        Me.MenuKeyBoard.Image = My.Resources.Resources.Clavier
        Me.MenuKeyBoard.Name = "MenuKeyBoard"
        Me.MenuKeyBoard.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.MenuKeyBoard.Size = New System.Drawing.Size(192, 26)
        Me.MenuKeyBoard.Text = "KeyBoard"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(189, 6)
        '
        'GammesPRO
        '
        Me.GammesPRO.Checked = True
        Me.GammesPRO.CheckState = System.Windows.Forms.CheckState.Checked
        Me.GammesPRO.Name = "GammesPRO"
        Me.GammesPRO.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.GammesPRO.Size = New System.Drawing.Size(192, 26)
        Me.GammesPRO.Text = "Gammes PRO"
        Me.GammesPRO.Visible = False
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(189, 6)
        Me.ToolStripSeparator13.Visible = False
        '
        'MenuQuickBlues
        '
        Me.MenuQuickBlues.Image = My.Resources.Resources.icons_2188729_1920_ICON2
        Me.MenuQuickBlues.Name = "MenuQuickBlues"
        Me.MenuQuickBlues.Size = New System.Drawing.Size(192, 26)
        Me.MenuQuickBlues.Text = "Quick Blues"
        Me.MenuQuickBlues.Visible = False
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(189, 6)
        Me.ToolStripMenuItem9.Visible = False
        '
        'NotesViewToolStripMenuItem
        '
        Me.NotesViewToolStripMenuItem.Image = My.Resources.Resources.MISC31
        Me.NotesViewToolStripMenuItem.Name = "NotesViewToolStripMenuItem"
        Me.NotesViewToolStripMenuItem.Size = New System.Drawing.Size(192, 26)
        Me.NotesViewToolStripMenuItem.Text = "Notes View"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(189, 6)
        '
        'MappingToolStripMenuItem
        '
        Me.MappingToolStripMenuItem.Name = "MappingToolStripMenuItem"
        Me.MappingToolStripMenuItem.Size = New System.Drawing.Size(192, 26)
        Me.MappingToolStripMenuItem.Text = "Mapping"
        Me.MappingToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(189, 6)
        Me.ToolStripMenuItem10.Visible = False
        '
        'MuteOptimisationToolStripMenuItem
        '
        Me.MuteOptimisationToolStripMenuItem.Name = "MuteOptimisationToolStripMenuItem"
        Me.MuteOptimisationToolStripMenuItem.Size = New System.Drawing.Size(192, 26)
        Me.MuteOptimisationToolStripMenuItem.Text = "Mute Optimization"
        Me.MuteOptimisationToolStripMenuItem.Visible = False
        '
        'MIDIResetToolStripMenuItem1
        '
        Me.MIDIResetToolStripMenuItem1.Image = My.Resources.Resources.NOTE6
        Me.MIDIResetToolStripMenuItem1.Name = "MIDIResetToolStripMenuItem1"
        Me.MIDIResetToolStripMenuItem1.Size = New System.Drawing.Size(192, 26)
        Me.MIDIResetToolStripMenuItem1.Text = "MIDI Reset"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AideToolStripMenuItem, Me.SiteWebToolStripMenuItem, Me.ToolStripMenuItem3, Me.ToolStripSeparator16, Me.AuSujetDeToolStripMenuItem, Me.ToolStripMenuItem6})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(25, 20)
        Me.ToolStripMenuItem1.Text = "?"
        '
        'AideToolStripMenuItem
        '
        Me.AideToolStripMenuItem.Name = "AideToolStripMenuItem"
        Me.AideToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.AideToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.AideToolStripMenuItem.Text = "Aide"
        '
        'SiteWebToolStripMenuItem
        '
        Me.SiteWebToolStripMenuItem.Name = "SiteWebToolStripMenuItem"
        Me.SiteWebToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.SiteWebToolStripMenuItem.Text = "Site Web"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(178, 22)
        Me.ToolStripMenuItem3.Text = "Guide rapide vidéo"
        Me.ToolStripMenuItem3.Visible = False
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(175, 6)
        '
        'AuSujetDeToolStripMenuItem
        '
        Me.AuSujetDeToolStripMenuItem.Name = "AuSujetDeToolStripMenuItem"
        Me.AuSujetDeToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.AuSujetDeToolStripMenuItem.Text = "A propos de "
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(178, 22)
        Me.ToolStripMenuItem6.Text = "Splash"
        Me.ToolStripMenuItem6.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'SplitContainer7
        '
        Me.SplitContainer7.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer7.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer7.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer7.Name = "SplitContainer7"
        '
        'SplitContainer7.Panel1
        '
        Me.SplitContainer7.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer7.Panel1.Controls.Add(Me.TMarqueur2)
        Me.SplitContainer7.Panel1.Controls.Add(Me.TRacine)
        Me.SplitContainer7.Panel1.Controls.Add(Me.Button2)
        Me.SplitContainer7.Panel1.Controls.Add(Me.Button1)
        Me.SplitContainer7.Panel1.Controls.Add(Me.Button25)
        Me.SplitContainer7.Panel1.Controls.Add(Me.TMarqueur)
        Me.SplitContainer7.Panel1.Controls.Add(Me.Grid2)
        Me.SplitContainer7.Panel1.Controls.Add(Me.Panel2)
        Me.SplitContainer7.Panel1.Controls.Add(Me.Insert)
        Me.SplitContainer7.Panel1.Controls.Add(Me.TabControl2)
        '
        'SplitContainer7.Panel2
        '
        Me.SplitContainer7.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer7.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer7.Size = New System.Drawing.Size(1360, 545)
        Me.SplitContainer7.SplitterDistance = 560
        Me.SplitContainer7.TabIndex = 4
        '
        'TMarqueur2
        '
        Me.TMarqueur2.BackColor = System.Drawing.Color.DarkOrange
        Me.TMarqueur2.Cursor = System.Windows.Forms.Cursors.Default
        Me.TMarqueur2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TMarqueur2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TMarqueur2.Location = New System.Drawing.Point(122, 382)
        Me.TMarqueur2.Multiline = True
        Me.TMarqueur2.Name = "TMarqueur2"
        Me.TMarqueur2.Size = New System.Drawing.Size(66, 19)
        Me.TMarqueur2.TabIndex = 265
        Me.TMarqueur2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TMarqueur2.Visible = False
        '
        'TRacine
        '
        Me.TRacine.BackColor = System.Drawing.Color.Ivory
        Me.TRacine.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.TRacine.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TRacine.FormattingEnabled = True
        Me.TRacine.Location = New System.Drawing.Point(13, 489)
        Me.TRacine.Name = "TRacine"
        Me.TRacine.Size = New System.Drawing.Size(121, 21)
        Me.TRacine.TabIndex = 46
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Menu
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.SystemColors.Menu
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Image = My.Resources.Resources.loupeMoins
        Me.Button2.Location = New System.Drawing.Point(0, 347)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(42, 25)
        Me.Button2.TabIndex = 3
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Menu
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = My.Resources.Resources.loupePlus
        Me.Button1.Location = New System.Drawing.Point(-1, 325)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(42, 25)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button25
        '
        Me.Button25.BackColor = System.Drawing.Color.Beige
        Me.Button25.FlatAppearance.BorderColor = System.Drawing.SystemColors.Menu
        Me.Button25.FlatAppearance.BorderSize = 0
        Me.Button25.Image = My.Resources.Resources._32x32_Transp_vert__échelle3_
        Me.Button25.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button25.Location = New System.Drawing.Point(32, 444)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(42, 28)
        Me.Button25.TabIndex = 145
        Me.Button25.UseVisualStyleBackColor = False
        '
        'TMarqueur
        '
        Me.TMarqueur.BackColor = System.Drawing.Color.DarkOrange
        Me.TMarqueur.Cursor = System.Windows.Forms.Cursors.Default
        Me.TMarqueur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TMarqueur.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TMarqueur.Location = New System.Drawing.Point(102, 444)
        Me.TMarqueur.Multiline = True
        Me.TMarqueur.Name = "TMarqueur"
        Me.TMarqueur.Size = New System.Drawing.Size(66, 19)
        Me.TMarqueur.TabIndex = 146
        Me.TMarqueur.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TMarqueur.Visible = False
        '
        'Grid2
        '
        Me.Grid2.AllowDrop = True
        Me.Grid2.AllowUserResizing = FlexCell.ResizeEnum.Rows
        Me.Grid2.BackColorSel = System.Drawing.Color.Gainsboro
        Me.Grid2.CheckedImage = CType(resources.GetObject("Grid2.CheckedImage"), System.Drawing.Bitmap)
        Me.Grid2.Cols = 20
        Me.Grid2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Grid2.DefaultFont = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Grid2.DefaultRowHeight = CType(24, Short)
        Me.Grid2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid2.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Grid2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Grid2.Location = New System.Drawing.Point(3, 289)
        Me.Grid2.Name = "Grid2"
        Me.Grid2.Rows = 12
        Me.Grid2.ScrollBars = FlexCell.ScrollBarsEnum.Horizontal
        Me.Grid2.SelectionBorderColor = System.Drawing.Color.Transparent
        Me.Grid2.SelectionMode = FlexCell.SelectionModeEnum.ByColumn
        Me.Grid2.Size = New System.Drawing.Size(972, 316)
        Me.Grid2.TabIndex = 267
        Me.Grid2.UncheckedImage = CType(resources.GetObject("Grid2.UncheckedImage"), System.Drawing.Bitmap)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.DarkKhaki
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Location = New System.Drawing.Point(562, 4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(243, 294)
        Me.Panel2.TabIndex = 266
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.DarkGreen
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label15.Font = New System.Drawing.Font("Verdana", 51.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Gold
        Me.Label15.Location = New System.Drawing.Point(6, 8)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(230, 280)
        Me.Label15.TabIndex = 222
        Me.Label15.Text = "-----"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(34, 210)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(207, 48)
        Me.Label16.TabIndex = 223
        Me.Label16.Text = "-----"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Insert
        '
        Me.Insert.AutoSize = True
        Me.Insert.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Insert.Location = New System.Drawing.Point(3, 305)
        Me.Insert.Name = "Insert"
        Me.Insert.Size = New System.Drawing.Size(15, 14)
        Me.Insert.TabIndex = 46
        Me.Insert.UseVisualStyleBackColor = True
        Me.Insert.Visible = False
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.TabControl5)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel3)
        Me.SplitContainer2.Size = New System.Drawing.Size(796, 545)
        Me.SplitContainer2.SplitterDistance = 531
        Me.SplitContainer2.TabIndex = 144
        '
        'TabControl5
        '
        Me.TabControl5.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl5.Controls.Add(Me.Magneto1)
        Me.TabControl5.Controls.Add(Me.Magneto2)
        Me.TabControl5.Controls.Add(Me.Magneto3)
        Me.TabControl5.Controls.Add(Me.Magneto4)
        Me.TabControl5.Controls.Add(Me.Magneto5)
        Me.TabControl5.Controls.Add(Me.Magneto6)
        Me.TabControl5.Controls.Add(Me.Magneto7)
        Me.TabControl5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl5.Location = New System.Drawing.Point(0, 0)
        Me.TabControl5.Name = "TabControl5"
        Me.TabControl5.SelectedIndex = 0
        Me.TabControl5.Size = New System.Drawing.Size(531, 545)
        Me.TabControl5.TabIndex = 143
        '
        'Magneto1
        '
        Me.Magneto1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Magneto1.Location = New System.Drawing.Point(4, 25)
        Me.Magneto1.Name = "Magneto1"
        Me.Magneto1.Padding = New System.Windows.Forms.Padding(3)
        Me.Magneto1.Size = New System.Drawing.Size(523, 516)
        Me.Magneto1.TabIndex = 0
        Me.Magneto1.Text = "Variation 1"
        Me.Magneto1.UseVisualStyleBackColor = True
        '
        'Magneto2
        '
        Me.Magneto2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Magneto2.Location = New System.Drawing.Point(4, 25)
        Me.Magneto2.Name = "Magneto2"
        Me.Magneto2.Padding = New System.Windows.Forms.Padding(3)
        Me.Magneto2.Size = New System.Drawing.Size(523, 516)
        Me.Magneto2.TabIndex = 1
        Me.Magneto2.Text = "Variation 2"
        Me.Magneto2.UseVisualStyleBackColor = True
        '
        'Magneto3
        '
        Me.Magneto3.Location = New System.Drawing.Point(4, 25)
        Me.Magneto3.Name = "Magneto3"
        Me.Magneto3.Size = New System.Drawing.Size(523, 516)
        Me.Magneto3.TabIndex = 2
        Me.Magneto3.Text = "Variation 3"
        Me.Magneto3.UseVisualStyleBackColor = True
        '
        'Magneto4
        '
        Me.Magneto4.Location = New System.Drawing.Point(4, 25)
        Me.Magneto4.Name = "Magneto4"
        Me.Magneto4.Size = New System.Drawing.Size(523, 516)
        Me.Magneto4.TabIndex = 3
        Me.Magneto4.Text = "Variation 4"
        Me.Magneto4.UseVisualStyleBackColor = True
        '
        'Magneto5
        '
        Me.Magneto5.Location = New System.Drawing.Point(4, 25)
        Me.Magneto5.Name = "Magneto5"
        Me.Magneto5.Size = New System.Drawing.Size(523, 516)
        Me.Magneto5.TabIndex = 4
        Me.Magneto5.Text = "Variation 5"
        Me.Magneto5.UseVisualStyleBackColor = True
        '
        'Magneto6
        '
        Me.Magneto6.Location = New System.Drawing.Point(4, 25)
        Me.Magneto6.Name = "Magneto6"
        Me.Magneto6.Size = New System.Drawing.Size(523, 516)
        Me.Magneto6.TabIndex = 5
        Me.Magneto6.Text = "Variation 6"
        Me.Magneto6.UseVisualStyleBackColor = True
        '
        'Magneto7
        '
        Me.Magneto7.Location = New System.Drawing.Point(4, 25)
        Me.Magneto7.Name = "Magneto7"
        Me.Magneto7.Size = New System.Drawing.Size(523, 516)
        Me.Magneto7.TabIndex = 6
        Me.Magneto7.Text = "Variation 7"
        Me.Magneto7.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.DarkKhaki
        Me.Panel3.Controls.Add(Me.GroupBox5)
        Me.Panel3.Controls.Add(Me.CheckBox1)
        Me.Panel3.Controls.Add(Me.Label17)
        Me.Panel3.Controls.Add(Me.GroupBox4)
        Me.Panel3.Controls.Add(Me.GroupBox3)
        Me.Panel3.Controls.Add(Me.GroupBox2)
        Me.Panel3.Controls.Add(Me.GroupBox1)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.Label31)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(261, 596)
        Me.Panel3.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ComboBox12)
        Me.GroupBox5.Controls.Add(Me.ComboBox11)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.DarkRed
        Me.GroupBox5.Location = New System.Drawing.Point(10, 255)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(219, 47)
        Me.GroupBox5.TabIndex = 270
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "  Basse-12               4Notes Voice"
        '
        'ComboBox12
        '
        Me.ComboBox12.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox12.FormattingEnabled = True
        Me.ComboBox12.ItemHeight = 13
        Me.ComboBox12.Items.AddRange(New Object() {"Voie 1", "Voie 2", "Voie 3"})
        Me.ComboBox12.Location = New System.Drawing.Point(11, 16)
        Me.ComboBox12.Name = "ComboBox12"
        Me.ComboBox12.Size = New System.Drawing.Size(71, 21)
        Me.ComboBox12.TabIndex = 283
        '
        'ComboBox11
        '
        Me.ComboBox11.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox11.FormattingEnabled = True
        Me.ComboBox11.ItemHeight = 13
        Me.ComboBox11.Items.AddRange(New Object() {"Voie 1", "Voie 2", "Voie 3"})
        Me.ComboBox11.Location = New System.Drawing.Point(139, 16)
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.Size = New System.Drawing.Size(71, 21)
        Me.ComboBox11.TabIndex = 282
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(28, 524)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(203, 17)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Alarme enregistrement projet en cours"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(44, 429)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(154, 41)
        Me.Label17.TabIndex = 269
        Me.Label17.Text = "-----"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RadioButton4)
        Me.GroupBox4.Controls.Add(Me.RadioButton3)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.DarkRed
        Me.GroupBox4.Location = New System.Drawing.Point(10, 139)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(221, 41)
        Me.GroupBox4.TabIndex = 268
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Accents"
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Checked = True
        Me.RadioButton4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton4.Location = New System.Drawing.Point(103, 17)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(102, 17)
        Me.RadioButton4.TabIndex = 1
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "Sur temps 1 et 3"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton3.Location = New System.Drawing.Point(10, 16)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(81, 17)
        Me.RadioButton3.TabIndex = 0
        Me.RadioButton3.Text = "Sur temps 1"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.OctaveEcoute)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.VéloEcoute)
        Me.GroupBox3.Controls.Add(Me.CanalEcoute)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.DarkRed
        Me.GroupBox3.Location = New System.Drawing.Point(9, 76)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(222, 56)
        Me.GroupBox3.TabIndex = 267
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Ecoute des Accords"
        '
        'OctaveEcoute
        '
        Me.OctaveEcoute.Location = New System.Drawing.Point(82, 17)
        Me.OctaveEcoute.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.OctaveEcoute.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.OctaveEcoute.Name = "OctaveEcoute"
        Me.OctaveEcoute.Size = New System.Drawing.Size(39, 20)
        Me.OctaveEcoute.TabIndex = 191
        Me.OctaveEcoute.TabStop = False
        Me.OctaveEcoute.Value = New Decimal(New Integer() {3, 0, 0, 0})
        Me.OctaveEcoute.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(82, 41)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(42, 13)
        Me.Label18.TabIndex = 197
        Me.Label18.Text = "Octave"
        Me.Label18.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(153, 41)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(45, 13)
        Me.Label14.TabIndex = 195
        Me.Label14.Text = "Vélocité"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(18, 37)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(34, 13)
        Me.Label13.TabIndex = 194
        Me.Label13.Text = "Canal"
        '
        'VéloEcoute
        '
        Me.VéloEcoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VéloEcoute.Location = New System.Drawing.Point(151, 18)
        Me.VéloEcoute.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.VéloEcoute.Name = "VéloEcoute"
        Me.VéloEcoute.Size = New System.Drawing.Size(50, 20)
        Me.VéloEcoute.TabIndex = 193
        Me.VéloEcoute.TabStop = False
        Me.VéloEcoute.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'CanalEcoute
        '
        Me.CanalEcoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CanalEcoute.FormattingEnabled = True
        Me.CanalEcoute.Location = New System.Drawing.Point(10, 15)
        Me.CanalEcoute.Name = "CanalEcoute"
        Me.CanalEcoute.Size = New System.Drawing.Size(49, 21)
        Me.CanalEcoute.TabIndex = 192
        Me.CanalEcoute.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ComboMidiOut)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.DarkRed
        Me.GroupBox2.Location = New System.Drawing.Point(9, 17)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(222, 54)
        Me.GroupBox2.TabIndex = 266
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Choix de la Sortie MIDI"
        '
        'ComboMidiOut
        '
        Me.ComboMidiOut.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboMidiOut.FormattingEnabled = True
        Me.ComboMidiOut.Location = New System.Drawing.Point(12, 19)
        Me.ComboMidiOut.Name = "ComboMidiOut"
        Me.ComboMidiOut.Size = New System.Drawing.Size(199, 21)
        Me.ComboMidiOut.TabIndex = 190
        Me.ComboMidiOut.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ComboCopy1)
        Me.GroupBox1.Controls.Add(Me.ButCopy)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.ComboCopy2)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.DarkRed
        Me.GroupBox1.Location = New System.Drawing.Point(9, 184)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(222, 65)
        Me.GroupBox1.TabIndex = 265
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Copie de Variations"
        '
        'ComboCopy1
        '
        Me.ComboCopy1.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboCopy1.FormattingEnabled = True
        Me.ComboCopy1.Location = New System.Drawing.Point(6, 32)
        Me.ComboCopy1.Name = "ComboCopy1"
        Me.ComboCopy1.Size = New System.Drawing.Size(79, 21)
        Me.ComboCopy1.TabIndex = 258
        Me.ComboCopy1.TabStop = False
        '
        'ButCopy
        '
        Me.ButCopy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButCopy.Location = New System.Drawing.Point(91, 32)
        Me.ButCopy.Name = "ButCopy"
        Me.ButCopy.Size = New System.Drawing.Size(39, 22)
        Me.ButCopy.TabIndex = 259
        Me.ButCopy.TabStop = False
        Me.ButCopy.Text = "-->"
        Me.ButCopy.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.DarkRed
        Me.Label12.Location = New System.Drawing.Point(93, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 13)
        Me.Label12.TabIndex = 263
        Me.Label12.Text = "Copie"
        '
        'ComboCopy2
        '
        Me.ComboCopy2.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboCopy2.FormattingEnabled = True
        Me.ComboCopy2.Location = New System.Drawing.Point(136, 32)
        Me.ComboCopy2.Name = "ComboCopy2"
        Me.ComboCopy2.Size = New System.Drawing.Size(80, 21)
        Me.ComboCopy2.TabIndex = 260
        Me.ComboCopy2.TabStop = False
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Calibri", 21.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.DarkRed
        Me.Label8.Location = New System.Drawing.Point(13, 488)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(222, 43)
        Me.Label8.TabIndex = 261
        Me.Label8.Text = "HyperArp"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.DarkGreen
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label31.Font = New System.Drawing.Font("Verdana", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Gold
        Me.Label31.Location = New System.Drawing.Point(8, 310)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(221, 172)
        Me.Label31.TabIndex = 220
        Me.Label31.Text = "-----"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Répéter
        '
        Me.Répéter.AutoSize = True
        Me.Répéter.Checked = True
        Me.Répéter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Répéter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Répéter.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Répéter.ForeColor = System.Drawing.Color.Black
        Me.Répéter.Location = New System.Drawing.Point(1054, 19)
        Me.Répéter.Name = "Répéter"
        Me.Répéter.Size = New System.Drawing.Size(61, 17)
        Me.Répéter.TabIndex = 186
        Me.Répéter.TabStop = False
        Me.Répéter.Text = "Répéter"
        Me.Répéter.UseVisualStyleBackColor = True
        Me.Répéter.Visible = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.DarkGreen
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Yellow
        Me.Label6.Location = New System.Drawing.Point(544, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 25)
        Me.Label6.TabIndex = 255
        Me.Label6.Text = "-"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(477, 36)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(28, 13)
        Me.Label26.TabIndex = 183
        Me.Label26.Text = "Stop"
        '
        'PlayMidi
        '
        Me.PlayMidi.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PlayMidi.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.PlayMidi.Image = My.Resources.Resources.Play
        Me.PlayMidi.Location = New System.Drawing.Point(507, 12)
        Me.PlayMidi.Name = "PlayMidi"
        Me.PlayMidi.Size = New System.Drawing.Size(30, 24)
        Me.PlayMidi.TabIndex = 179
        Me.PlayMidi.TabStop = False
        Me.PlayMidi.UseVisualStyleBackColor = True
        '
        'Terme
        '
        Me.Terme.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Terme.Location = New System.Drawing.Point(417, 14)
        Me.Terme.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Terme.Name = "Terme"
        Me.Terme.Size = New System.Drawing.Size(41, 21)
        Me.Terme.TabIndex = 174
        Me.Terme.TabStop = False
        Me.Terme.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(509, 36)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(27, 13)
        Me.Label25.TabIndex = 182
        Me.Label25.Text = "Play"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(374, 37)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 13)
        Me.Label9.TabIndex = 176
        Me.Label9.Text = "Début"
        '
        'StopMidi
        '
        Me.StopMidi.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.StopMidi.Image = My.Resources.Resources.stop_
        Me.StopMidi.Location = New System.Drawing.Point(472, 12)
        Me.StopMidi.Name = "StopMidi"
        Me.StopMidi.Size = New System.Drawing.Size(30, 24)
        Me.StopMidi.TabIndex = 181
        Me.StopMidi.TabStop = False
        Me.StopMidi.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(422, 37)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(21, 13)
        Me.Label10.TabIndex = 177
        Me.Label10.Text = "Fin"
        '
        'Tempo
        '
        Me.Tempo.BackColor = System.Drawing.Color.DarkKhaki
        Me.Tempo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Tempo.Location = New System.Drawing.Point(314, 14)
        Me.Tempo.Name = "Tempo"
        Me.Tempo.Size = New System.Drawing.Size(52, 21)
        Me.Tempo.TabIndex = 175
        Me.Tempo.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(314, 37)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(38, 13)
        Me.Label11.TabIndex = 178
        Me.Label11.Text = "Tempo"
        '
        'Début
        '
        Me.Début.BackColor = System.Drawing.Color.White
        Me.Début.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Début.Location = New System.Drawing.Point(374, 14)
        Me.Début.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Début.Name = "Début"
        Me.Début.Size = New System.Drawing.Size(43, 21)
        Me.Début.TabIndex = 173
        Me.Début.TabStop = False
        Me.Début.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button32
        '
        Me.Button32.BackColor = System.Drawing.Color.PapayaWhip
        Me.Button32.Image = My.Resources.Resources.Interrog
        Me.Button32.Location = New System.Drawing.Point(961, 12)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(39, 39)
        Me.Button32.TabIndex = 256
        Me.Button32.TabStop = False
        Me.Button32.UseVisualStyleBackColor = False
        '
        'ComboBox1
        '
        Me.ComboBox1.Font = New System.Drawing.Font("Corbel", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(6, 11)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(97, 26)
        Me.ComboBox1.TabIndex = 45
        Me.ComboBox1.TabStop = False
        '
        'ComboBox2
        '
        Me.ComboBox2.Font = New System.Drawing.Font("Corbel", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(109, 11)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(97, 26)
        Me.ComboBox2.TabIndex = 46
        Me.ComboBox2.TabStop = False
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(82, 38)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(45, 13)
        Me.Label48.TabIndex = 72
        Me.Label48.Text = "Tonalité"
        Me.Label48.UseWaitCursor = True
        '
        'Métrique
        '
        Me.Métrique.BackColor = System.Drawing.Color.Tan
        Me.Métrique.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Métrique.Font = New System.Drawing.Font("Corbel", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Métrique.Location = New System.Drawing.Point(213, 12)
        Me.Métrique.Name = "Métrique"
        Me.Métrique.Size = New System.Drawing.Size(80, 25)
        Me.Métrique.TabIndex = 87
        Me.Métrique.Text = "4/4"
        Me.Métrique.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(223, 39)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 56
        Me.Label5.Text = "Métrique"
        Me.Label5.UseWaitCursor = True
        Me.Label5.Visible = False
        '
        'Button28
        '
        Me.Button28.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button28.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button28.Image = My.Resources.Resources.UNGROUP_png1
        Me.Button28.Location = New System.Drawing.Point(10, 4)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(32, 32)
        Me.Button28.TabIndex = 86
        Me.Button28.TabStop = False
        Me.Button28.UseVisualStyleBackColor = True
        Me.Button28.Visible = False
        '
        'Button29
        '
        Me.Button29.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button29.Location = New System.Drawing.Point(711, 12)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(35, 26)
        Me.Button29.TabIndex = 88
        Me.Button29.TabStop = False
        Me.Button29.Text = "Midi"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Accord1, Me.Accords, Me.ToolStripMenuItem7, Me.ToolStripSeparator4, Me.Renversements, Me.ToolStripSeparator5, Me.OctaveToolStripMenuItem, Me.EtebdreToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(142, 148)
        '
        'Accord1
        '
        Me.Accord1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Accord11_1, Me.Accord12_1, Me.Accord13_1, Me.Accord14_1, Me.Accord15_1, Me.Accord16_1, Me.Accord17_1, Me.Accord18_1})
        Me.Accord1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord1.Name = "Accord1"
        Me.Accord1.Size = New System.Drawing.Size(141, 22)
        Me.Accord1.Text = "Accord"
        '
        'Accord11_1
        '
        Me.Accord11_1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord11_1.Name = "Accord11_1"
        Me.Accord11_1.Size = New System.Drawing.Size(125, 22)
        Me.Accord11_1.Text = "Accord1"
        '
        'Accord12_1
        '
        Me.Accord12_1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord12_1.Name = "Accord12_1"
        Me.Accord12_1.Size = New System.Drawing.Size(125, 22)
        Me.Accord12_1.Text = "Accord2"
        '
        'Accord13_1
        '
        Me.Accord13_1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord13_1.Name = "Accord13_1"
        Me.Accord13_1.Size = New System.Drawing.Size(125, 22)
        Me.Accord13_1.Text = "Accord3"
        '
        'Accord14_1
        '
        Me.Accord14_1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord14_1.Name = "Accord14_1"
        Me.Accord14_1.Size = New System.Drawing.Size(125, 22)
        Me.Accord14_1.Text = "Accord4"
        '
        'Accord15_1
        '
        Me.Accord15_1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord15_1.Name = "Accord15_1"
        Me.Accord15_1.Size = New System.Drawing.Size(125, 22)
        Me.Accord15_1.Text = "Accord5"
        '
        'Accord16_1
        '
        Me.Accord16_1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord16_1.Name = "Accord16_1"
        Me.Accord16_1.Size = New System.Drawing.Size(125, 22)
        Me.Accord16_1.Text = "Accord6"
        '
        'Accord17_1
        '
        Me.Accord17_1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord17_1.Name = "Accord17_1"
        Me.Accord17_1.Size = New System.Drawing.Size(125, 22)
        Me.Accord17_1.Text = "Accord7"
        '
        'Accord18_1
        '
        Me.Accord18_1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord18_1.Name = "Accord18_1"
        Me.Accord18_1.Size = New System.Drawing.Size(125, 22)
        Me.Accord18_1.Text = "Accord8"
        '
        'Accords
        '
        Me.Accords.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu3notes, Me.Menu4Notes, Me.MenuNotes9, Me.MenuNotes11})
        Me.Accords.Name = "Accords"
        Me.Accords.Size = New System.Drawing.Size(141, 22)
        Me.Accords.Text = "Accords basiques"
        Me.Accords.Visible = False
        '
        'Menu3notes
        '
        Me.Menu3notes.Name = "Menu3notes"
        Me.Menu3notes.Size = New System.Drawing.Size(161, 22)
        Me.Menu3notes.Text = "3 Notes"
        '
        'Menu4Notes
        '
        Me.Menu4Notes.Name = "Menu4Notes"
        Me.Menu4Notes.Size = New System.Drawing.Size(161, 22)
        Me.Menu4Notes.Text = "3 Notes +  7e"
        '
        'MenuNotes9
        '
        Me.MenuNotes9.Name = "MenuNotes9"
        Me.MenuNotes9.Size = New System.Drawing.Size(161, 22)
        Me.MenuNotes9.Text = "3, 4 Notes +  9e"
        Me.MenuNotes9.Visible = False
        '
        'MenuNotes11
        '
        Me.MenuNotes11.Name = "MenuNotes11"
        Me.MenuNotes11.Size = New System.Drawing.Size(161, 22)
        Me.MenuNotes11.Text = "3, 4 Notes  + 11e"
        Me.MenuNotes11.Visible = False
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EToolStripMenuItem, Me.EToolStripMenuItem1})
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(141, 22)
        Me.ToolStripMenuItem7.Text = "Enrichissements"
        Me.ToolStripMenuItem7.Visible = False
        '
        'EToolStripMenuItem
        '
        Me.EToolStripMenuItem.Name = "EToolStripMenuItem"
        Me.EToolStripMenuItem.Size = New System.Drawing.Size(104, 22)
        Me.EToolStripMenuItem.Text = "9e"
        '
        'EToolStripMenuItem1
        '
        Me.EToolStripMenuItem1.Name = "EToolStripMenuItem1"
        Me.EToolStripMenuItem1.Size = New System.Drawing.Size(104, 22)
        Me.EToolStripMenuItem1.Text = "4, 11e"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(138, 6)
        Me.ToolStripSeparator4.Visible = False
        '
        'Renversements
        '
        Me.Renversements.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Renversement1, Me.Renversement2, Me.Renversement3, Me.Renversement4, Me.Renversement5})
        Me.Renversements.Name = "Renversements"
        Me.Renversements.Size = New System.Drawing.Size(141, 22)
        Me.Renversements.Text = "Renversements"
        Me.Renversements.Visible = False
        '
        'Renversement1
        '
        Me.Renversement1.Name = "Renversement1"
        Me.Renversement1.Size = New System.Drawing.Size(155, 22)
        Me.Renversement1.Text = "Renversement1"
        '
        'Renversement2
        '
        Me.Renversement2.Name = "Renversement2"
        Me.Renversement2.Size = New System.Drawing.Size(155, 22)
        Me.Renversement2.Text = "Renversement2"
        '
        'Renversement3
        '
        Me.Renversement3.Name = "Renversement3"
        Me.Renversement3.Size = New System.Drawing.Size(155, 22)
        Me.Renversement3.Text = "Renversement3"
        '
        'Renversement4
        '
        Me.Renversement4.Name = "Renversement4"
        Me.Renversement4.Size = New System.Drawing.Size(155, 22)
        Me.Renversement4.Text = "Renversement4"
        '
        'Renversement5
        '
        Me.Renversement5.Name = "Renversement5"
        Me.Renversement5.Size = New System.Drawing.Size(155, 22)
        Me.Renversement5.Text = "Renversement5"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(138, 6)
        Me.ToolStripSeparator5.Visible = False
        '
        'OctaveToolStripMenuItem
        '
        Me.OctaveToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OctavePlus1, Me.Octave0, Me.OctaveMoins1, Me.OctaveMoins2})
        Me.OctaveToolStripMenuItem.Name = "OctaveToolStripMenuItem"
        Me.OctaveToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.OctaveToolStripMenuItem.Text = "Octave"
        Me.OctaveToolStripMenuItem.Visible = False
        '
        'OctavePlus1
        '
        Me.OctavePlus1.Name = "OctavePlus1"
        Me.OctavePlus1.Size = New System.Drawing.Size(88, 22)
        Me.OctavePlus1.Text = "+1"
        '
        'Octave0
        '
        Me.Octave0.Name = "Octave0"
        Me.Octave0.Size = New System.Drawing.Size(88, 22)
        Me.Octave0.Text = "  0"
        '
        'OctaveMoins1
        '
        Me.OctaveMoins1.Name = "OctaveMoins1"
        Me.OctaveMoins1.Size = New System.Drawing.Size(88, 22)
        Me.OctaveMoins1.Text = "-1"
        '
        'OctaveMoins2
        '
        Me.OctaveMoins2.Name = "OctaveMoins2"
        Me.OctaveMoins2.Size = New System.Drawing.Size(88, 22)
        Me.OctaveMoins2.Text = "-2"
        '
        'EtebdreToolStripMenuItem
        '
        Me.EtebdreToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EtendreNote1, Me.EtendreNote2, Me.EtendreNote3, Me.EtendreNote4, Me.EtendreNote5})
        Me.EtebdreToolStripMenuItem.Name = "EtebdreToolStripMenuItem"
        Me.EtebdreToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.EtebdreToolStripMenuItem.Text = "Etendre"
        Me.EtebdreToolStripMenuItem.Visible = False
        '
        'EtendreNote1
        '
        Me.EtendreNote1.Name = "EtendreNote1"
        Me.EtendreNote1.Size = New System.Drawing.Size(146, 22)
        Me.EtendreNote1.Text = "EtendreNote1"
        '
        'EtendreNote2
        '
        Me.EtendreNote2.Name = "EtendreNote2"
        Me.EtendreNote2.Size = New System.Drawing.Size(146, 22)
        Me.EtendreNote2.Text = "EtendreNote2"
        '
        'EtendreNote3
        '
        Me.EtendreNote3.Name = "EtendreNote3"
        Me.EtendreNote3.Size = New System.Drawing.Size(146, 22)
        Me.EtendreNote3.Text = "EtendreNote3"
        '
        'EtendreNote4
        '
        Me.EtendreNote4.Name = "EtendreNote4"
        Me.EtendreNote4.Size = New System.Drawing.Size(146, 22)
        Me.EtendreNote4.Text = "EtendreNote4"
        '
        'EtendreNote5
        '
        Me.EtendreNote5.Name = "EtendreNote5"
        Me.EtendreNote5.Size = New System.Drawing.Size(146, 22)
        Me.EtendreNote5.Text = "EtendreNote5"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "VOLUME01.bmp")
        Me.ImageList1.Images.SetKeyName(1, "VOLUME02.bmp")
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContextMenuStrip3.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenu3Accord, Me.ToolStripSeparator7, Me.Transpo, Me.ToolStripSeparator6, Me.CouperToolStripMenuItem1, Me.CopierToolStripMenuItem1, Me.CollerToolStripMenuItem1})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip3"
        Me.ContextMenuStrip3.Size = New System.Drawing.Size(118, 126)
        '
        'ContextMenu3Accord
        '
        Me.ContextMenu3Accord.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Accord11, Me.Accord12, Me.Accord13, Me.Accord14, Me.Accord15, Me.Accord16, Me.Accord17, Me.Accord18})
        Me.ContextMenu3Accord.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContextMenu3Accord.Name = "ContextMenu3Accord"
        Me.ContextMenu3Accord.Size = New System.Drawing.Size(117, 22)
        Me.ContextMenu3Accord.Text = "Accord"
        Me.ContextMenu3Accord.Visible = False
        '
        'Accord11
        '
        Me.Accord11.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord11.Name = "Accord11"
        Me.Accord11.Size = New System.Drawing.Size(125, 22)
        Me.Accord11.Text = "Accord1"
        '
        'Accord12
        '
        Me.Accord12.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord12.Name = "Accord12"
        Me.Accord12.Size = New System.Drawing.Size(125, 22)
        Me.Accord12.Text = "Accord2"
        '
        'Accord13
        '
        Me.Accord13.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord13.Name = "Accord13"
        Me.Accord13.Size = New System.Drawing.Size(125, 22)
        Me.Accord13.Text = "Accord3"
        '
        'Accord14
        '
        Me.Accord14.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord14.Name = "Accord14"
        Me.Accord14.Size = New System.Drawing.Size(125, 22)
        Me.Accord14.Text = "Accord4"
        '
        'Accord15
        '
        Me.Accord15.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord15.Name = "Accord15"
        Me.Accord15.Size = New System.Drawing.Size(125, 22)
        Me.Accord15.Text = "Accord5"
        '
        'Accord16
        '
        Me.Accord16.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord16.Name = "Accord16"
        Me.Accord16.Size = New System.Drawing.Size(125, 22)
        Me.Accord16.Text = "Accord6"
        '
        'Accord17
        '
        Me.Accord17.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord17.Name = "Accord17"
        Me.Accord17.Size = New System.Drawing.Size(125, 22)
        Me.Accord17.Text = "Accord7"
        '
        'Accord18
        '
        Me.Accord18.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord18.Name = "Accord18"
        Me.Accord18.Size = New System.Drawing.Size(125, 22)
        Me.Accord18.Text = "Accord8"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(114, 6)
        Me.ToolStripSeparator7.Visible = False
        '
        'Transpo
        '
        Me.Transpo.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Transpo.Name = "Transpo"
        Me.Transpo.Size = New System.Drawing.Size(117, 22)
        Me.Transpo.Text = "Transp"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(114, 6)
        '
        'CouperToolStripMenuItem1
        '
        Me.CouperToolStripMenuItem1.Name = "CouperToolStripMenuItem1"
        Me.CouperToolStripMenuItem1.Size = New System.Drawing.Size(117, 22)
        Me.CouperToolStripMenuItem1.Text = "Couper"
        '
        'CopierToolStripMenuItem1
        '
        Me.CopierToolStripMenuItem1.Name = "CopierToolStripMenuItem1"
        Me.CopierToolStripMenuItem1.Size = New System.Drawing.Size(117, 22)
        Me.CopierToolStripMenuItem1.Text = "Copier"
        '
        'CollerToolStripMenuItem1
        '
        Me.CollerToolStripMenuItem1.Name = "CollerToolStripMenuItem1"
        Me.CollerToolStripMenuItem1.Size = New System.Drawing.Size(117, 22)
        Me.CollerToolStripMenuItem1.Text = "Coller"
        '
        'ContextMenuStrip4
        '
        Me.ContextMenuStrip4.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CAD_Accord, Me.CAD_Renversements, Me.OctaveToolStripMenuItem2, Me.EtendreToolStripMenuItem})
        Me.ContextMenuStrip4.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
        Me.ContextMenuStrip4.Name = "ContextMenuStrip4"
        Me.ContextMenuStrip4.Size = New System.Drawing.Size(155, 92)
        '
        'CAD_Accord
        '
        Me.CAD_Accord.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Accord11_2, Me.Accord12_2, Me.Accord13_2, Me.Accord14_2, Me.Accord15_2, Me.Accord16_2, Me.Accord17_2, Me.Accord18_2})
        Me.CAD_Accord.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CAD_Accord.Name = "CAD_Accord"
        Me.CAD_Accord.Size = New System.Drawing.Size(154, 22)
        Me.CAD_Accord.Text = "Accord"
        '
        'Accord11_2
        '
        Me.Accord11_2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord11_2.Name = "Accord11_2"
        Me.Accord11_2.Size = New System.Drawing.Size(132, 22)
        Me.Accord11_2.Text = "Accord11"
        '
        'Accord12_2
        '
        Me.Accord12_2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord12_2.Name = "Accord12_2"
        Me.Accord12_2.Size = New System.Drawing.Size(132, 22)
        Me.Accord12_2.Text = "Accord12"
        '
        'Accord13_2
        '
        Me.Accord13_2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord13_2.Name = "Accord13_2"
        Me.Accord13_2.Size = New System.Drawing.Size(132, 22)
        Me.Accord13_2.Text = "Accord13"
        '
        'Accord14_2
        '
        Me.Accord14_2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord14_2.Name = "Accord14_2"
        Me.Accord14_2.Size = New System.Drawing.Size(132, 22)
        Me.Accord14_2.Text = "Accord14"
        '
        'Accord15_2
        '
        Me.Accord15_2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord15_2.Name = "Accord15_2"
        Me.Accord15_2.Size = New System.Drawing.Size(132, 22)
        Me.Accord15_2.Text = "Accord15"
        '
        'Accord16_2
        '
        Me.Accord16_2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord16_2.Name = "Accord16_2"
        Me.Accord16_2.Size = New System.Drawing.Size(132, 22)
        Me.Accord16_2.Text = "Accord16"
        '
        'Accord17_2
        '
        Me.Accord17_2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord17_2.Name = "Accord17_2"
        Me.Accord17_2.Size = New System.Drawing.Size(132, 22)
        Me.Accord17_2.Text = "Accord17"
        '
        'Accord18_2
        '
        Me.Accord18_2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Accord18_2.Name = "Accord18_2"
        Me.Accord18_2.Size = New System.Drawing.Size(132, 22)
        Me.Accord18_2.Text = "Accord18"
        '
        'CAD_Renversements
        '
        Me.CAD_Renversements.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CAD_Renversement1, Me.CAD_Renversement2, Me.CAD_Renversement3, Me.CAD_Renversement4, Me.CAD_Renversement5})
        Me.CAD_Renversements.Name = "CAD_Renversements"
        Me.CAD_Renversements.Size = New System.Drawing.Size(154, 22)
        Me.CAD_Renversements.Text = "Renversements"
        Me.CAD_Renversements.Visible = False
        '
        'CAD_Renversement1
        '
        Me.CAD_Renversement1.Name = "CAD_Renversement1"
        Me.CAD_Renversement1.Size = New System.Drawing.Size(155, 22)
        Me.CAD_Renversement1.Text = "Renversement1"
        '
        'CAD_Renversement2
        '
        Me.CAD_Renversement2.Name = "CAD_Renversement2"
        Me.CAD_Renversement2.Size = New System.Drawing.Size(155, 22)
        Me.CAD_Renversement2.Text = "Renversement2"
        '
        'CAD_Renversement3
        '
        Me.CAD_Renversement3.Name = "CAD_Renversement3"
        Me.CAD_Renversement3.Size = New System.Drawing.Size(155, 22)
        Me.CAD_Renversement3.Text = "Renversement3"
        '
        'CAD_Renversement4
        '
        Me.CAD_Renversement4.Name = "CAD_Renversement4"
        Me.CAD_Renversement4.Size = New System.Drawing.Size(155, 22)
        Me.CAD_Renversement4.Text = "Renversement4"
        '
        'CAD_Renversement5
        '
        Me.CAD_Renversement5.Name = "CAD_Renversement5"
        Me.CAD_Renversement5.Size = New System.Drawing.Size(155, 22)
        Me.CAD_Renversement5.Text = "Renversement5"
        '
        'OctaveToolStripMenuItem2
        '
        Me.OctaveToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CAD_OctavePlus1, Me.CAD_Octave0, Me.CAD_OctaveMoins1, Me.CAD_OctaveMoins2})
        Me.OctaveToolStripMenuItem2.Name = "OctaveToolStripMenuItem2"
        Me.OctaveToolStripMenuItem2.Size = New System.Drawing.Size(154, 22)
        Me.OctaveToolStripMenuItem2.Text = "Octave"
        Me.OctaveToolStripMenuItem2.Visible = False
        '
        'CAD_OctavePlus1
        '
        Me.CAD_OctavePlus1.Name = "CAD_OctavePlus1"
        Me.CAD_OctavePlus1.Size = New System.Drawing.Size(88, 22)
        Me.CAD_OctavePlus1.Text = "+1"
        '
        'CAD_Octave0
        '
        Me.CAD_Octave0.Name = "CAD_Octave0"
        Me.CAD_Octave0.Size = New System.Drawing.Size(88, 22)
        Me.CAD_Octave0.Text = "0"
        '
        'CAD_OctaveMoins1
        '
        Me.CAD_OctaveMoins1.Name = "CAD_OctaveMoins1"
        Me.CAD_OctaveMoins1.Size = New System.Drawing.Size(88, 22)
        Me.CAD_OctaveMoins1.Text = "-1"
        '
        'CAD_OctaveMoins2
        '
        Me.CAD_OctaveMoins2.Name = "CAD_OctaveMoins2"
        Me.CAD_OctaveMoins2.Size = New System.Drawing.Size(88, 22)
        Me.CAD_OctaveMoins2.Text = "-2"
        '
        'EtendreToolStripMenuItem
        '
        Me.EtendreToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CAD_EtendreNote1, Me.CAD_EtendreNote2, Me.CAD_EtendreNote3, Me.CAD_EtendreNote4, Me.CAD_EtendreNote5})
        Me.EtendreToolStripMenuItem.Name = "EtendreToolStripMenuItem"
        Me.EtendreToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.EtendreToolStripMenuItem.Text = "Etendre"
        Me.EtendreToolStripMenuItem.Visible = False
        '
        'CAD_EtendreNote1
        '
        Me.CAD_EtendreNote1.Name = "CAD_EtendreNote1"
        Me.CAD_EtendreNote1.Size = New System.Drawing.Size(146, 22)
        Me.CAD_EtendreNote1.Text = "EtendreNote1"
        '
        'CAD_EtendreNote2
        '
        Me.CAD_EtendreNote2.Name = "CAD_EtendreNote2"
        Me.CAD_EtendreNote2.Size = New System.Drawing.Size(146, 22)
        Me.CAD_EtendreNote2.Text = "EtendreNote2"
        '
        'CAD_EtendreNote3
        '
        Me.CAD_EtendreNote3.Name = "CAD_EtendreNote3"
        Me.CAD_EtendreNote3.Size = New System.Drawing.Size(146, 22)
        Me.CAD_EtendreNote3.Text = "EtendreNote3"
        '
        'CAD_EtendreNote4
        '
        Me.CAD_EtendreNote4.Name = "CAD_EtendreNote4"
        Me.CAD_EtendreNote4.Size = New System.Drawing.Size(146, 22)
        Me.CAD_EtendreNote4.Text = "EtendreNote4"
        '
        'CAD_EtendreNote5
        '
        Me.CAD_EtendreNote5.Name = "CAD_EtendreNote5"
        Me.CAD_EtendreNote5.Size = New System.Drawing.Size(146, 22)
        Me.CAD_EtendreNote5.Text = "EtendreNote5"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'TabControl4
        '
        Me.TabControl4.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl4.Controls.Add(Me.Tab_HyperArp)
        Me.TabControl4.Controls.Add(Me.Tab_PianoRoll1)
        Me.TabControl4.Controls.Add(Me.Tab_PianoRoll2)
        Me.TabControl4.Controls.Add(Me.Tab_PianoRoll3)
        Me.TabControl4.Controls.Add(Me.Tab_DrumEdit)
        Me.TabControl4.Controls.Add(Me.Tab_PianoRoll4)
        Me.TabControl4.Controls.Add(Me.Tab_PianoRoll5)
        Me.TabControl4.Controls.Add(Me.Tab_ChordRoll1)
        Me.TabControl4.Controls.Add(Me.Tab_ChordRoll2)
        Me.TabControl4.Controls.Add(Me.Tab_Mix)
        Me.TabControl4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl4.Location = New System.Drawing.Point(1, 88)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.SelectedIndex = 0
        Me.TabControl4.Size = New System.Drawing.Size(1374, 580)
        Me.TabControl4.TabIndex = 5
        Me.TabControl4.Tag = "2"
        '
        'Tab_HyperArp
        '
        Me.Tab_HyperArp.BackColor = System.Drawing.Color.White
        Me.Tab_HyperArp.Controls.Add(Me.Button28)
        Me.Tab_HyperArp.Controls.Add(Me.SplitContainer7)
        Me.Tab_HyperArp.Location = New System.Drawing.Point(4, 25)
        Me.Tab_HyperArp.Name = "Tab_HyperArp"
        Me.Tab_HyperArp.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_HyperArp.Size = New System.Drawing.Size(1366, 551)
        Me.Tab_HyperArp.TabIndex = 0
        Me.Tab_HyperArp.Tag = "0"
        Me.Tab_HyperArp.Text = "1...6 - HyperArp"
        '
        'Tab_PianoRoll1
        '
        Me.Tab_PianoRoll1.BackColor = System.Drawing.Color.White
        Me.Tab_PianoRoll1.Location = New System.Drawing.Point(4, 25)
        Me.Tab_PianoRoll1.Name = "Tab_PianoRoll1"
        Me.Tab_PianoRoll1.Size = New System.Drawing.Size(1366, 551)
        Me.Tab_PianoRoll1.TabIndex = 1
        Me.Tab_PianoRoll1.Tag = "1"
        Me.Tab_PianoRoll1.Text = "7 - PianoRoll1 "
        '
        'Tab_PianoRoll2
        '
        Me.Tab_PianoRoll2.BackColor = System.Drawing.Color.White
        Me.Tab_PianoRoll2.Location = New System.Drawing.Point(4, 25)
        Me.Tab_PianoRoll2.Name = "Tab_PianoRoll2"
        Me.Tab_PianoRoll2.Size = New System.Drawing.Size(1366, 551)
        Me.Tab_PianoRoll2.TabIndex = 2
        Me.Tab_PianoRoll2.Tag = "2"
        Me.Tab_PianoRoll2.Text = "8 - PianoRoll2"
        '
        'Tab_PianoRoll3
        '
        Me.Tab_PianoRoll3.BackColor = System.Drawing.Color.White
        Me.Tab_PianoRoll3.Location = New System.Drawing.Point(4, 25)
        Me.Tab_PianoRoll3.Name = "Tab_PianoRoll3"
        Me.Tab_PianoRoll3.Size = New System.Drawing.Size(1366, 551)
        Me.Tab_PianoRoll3.TabIndex = 4
        Me.Tab_PianoRoll3.Text = "9 - PianoRoll3"
        '
        'Tab_DrumEdit
        '
        Me.Tab_DrumEdit.BackColor = System.Drawing.Color.White
        Me.Tab_DrumEdit.Location = New System.Drawing.Point(4, 25)
        Me.Tab_DrumEdit.Name = "Tab_DrumEdit"
        Me.Tab_DrumEdit.Size = New System.Drawing.Size(1366, 551)
        Me.Tab_DrumEdit.TabIndex = 3
        Me.Tab_DrumEdit.Text = "10 - DrumEdit"
        '
        'Tab_PianoRoll4
        '
        Me.Tab_PianoRoll4.Location = New System.Drawing.Point(4, 25)
        Me.Tab_PianoRoll4.Name = "Tab_PianoRoll4"
        Me.Tab_PianoRoll4.Size = New System.Drawing.Size(1366, 551)
        Me.Tab_PianoRoll4.TabIndex = 6
        Me.Tab_PianoRoll4.Text = "11 - PianoRoll4"
        Me.Tab_PianoRoll4.UseVisualStyleBackColor = True
        '
        'Tab_PianoRoll5
        '
        Me.Tab_PianoRoll5.Location = New System.Drawing.Point(4, 25)
        Me.Tab_PianoRoll5.Name = "Tab_PianoRoll5"
        Me.Tab_PianoRoll5.Size = New System.Drawing.Size(1366, 551)
        Me.Tab_PianoRoll5.TabIndex = 7
        Me.Tab_PianoRoll5.Text = "12 - PianoRoll5"
        Me.Tab_PianoRoll5.UseVisualStyleBackColor = True
        '
        'Tab_ChordRoll1
        '
        Me.Tab_ChordRoll1.Location = New System.Drawing.Point(4, 25)
        Me.Tab_ChordRoll1.Name = "Tab_ChordRoll1"
        Me.Tab_ChordRoll1.Size = New System.Drawing.Size(1366, 551)
        Me.Tab_ChordRoll1.TabIndex = 8
        Me.Tab_ChordRoll1.Text = "13 - ChordRoll1"
        Me.Tab_ChordRoll1.UseVisualStyleBackColor = True
        '
        'Tab_ChordRoll2
        '
        Me.Tab_ChordRoll2.Location = New System.Drawing.Point(4, 25)
        Me.Tab_ChordRoll2.Name = "Tab_ChordRoll2"
        Me.Tab_ChordRoll2.Size = New System.Drawing.Size(1366, 551)
        Me.Tab_ChordRoll2.TabIndex = 9
        Me.Tab_ChordRoll2.Text = "14 - ChordRoll2"
        Me.Tab_ChordRoll2.UseVisualStyleBackColor = True
        '
        'Tab_Mix
        '
        Me.Tab_Mix.BackColor = System.Drawing.Color.White
        Me.Tab_Mix.Location = New System.Drawing.Point(4, 25)
        Me.Tab_Mix.Name = "Tab_Mix"
        Me.Tab_Mix.Size = New System.Drawing.Size(1366, 551)
        Me.Tab_Mix.TabIndex = 5
        Me.Tab_Mix.Text = "Mix"
        '
        'PanelBarreOutil
        '
        Me.PanelBarreOutil.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelBarreOutil.Controls.Add(Me.Label30)
        Me.PanelBarreOutil.Controls.Add(Me.Label23)
        Me.PanelBarreOutil.Controls.Add(Me.Button13)
        Me.PanelBarreOutil.Controls.Add(Me.Button12)
        Me.PanelBarreOutil.Controls.Add(Me.Button11)
        Me.PanelBarreOutil.Controls.Add(Me.Button8)
        Me.PanelBarreOutil.Controls.Add(Me.TextBox2)
        Me.PanelBarreOutil.Controls.Add(Me.Label3)
        Me.PanelBarreOutil.Controls.Add(Me.Bassemoins1)
        Me.PanelBarreOutil.Controls.Add(Me.Fournotes)
        Me.PanelBarreOutil.Controls.Add(Me.Remote)
        Me.PanelBarreOutil.Controls.Add(Me.FiltreUni)
        Me.PanelBarreOutil.Controls.Add(Me.GroupBox6)
        Me.PanelBarreOutil.Controls.Add(Me.Label1)
        Me.PanelBarreOutil.Controls.Add(Me.Button9)
        Me.PanelBarreOutil.Controls.Add(Me.Button7)
        Me.PanelBarreOutil.Controls.Add(Me.Label27)
        Me.PanelBarreOutil.Controls.Add(Me.NbBoucles)
        Me.PanelBarreOutil.Controls.Add(Me.Label22)
        Me.PanelBarreOutil.Controls.Add(Me.Label21)
        Me.PanelBarreOutil.Controls.Add(Me.Label20)
        Me.PanelBarreOutil.Controls.Add(Me.Label19)
        Me.PanelBarreOutil.Controls.Add(Me.RejeuDirect)
        Me.PanelBarreOutil.Controls.Add(Me.Button19)
        Me.PanelBarreOutil.Controls.Add(Me.Répéter)
        Me.PanelBarreOutil.Controls.Add(Me.Button32)
        Me.PanelBarreOutil.Controls.Add(Me.ComboBox1)
        Me.PanelBarreOutil.Controls.Add(Me.Label26)
        Me.PanelBarreOutil.Controls.Add(Me.Label48)
        Me.PanelBarreOutil.Controls.Add(Me.Label25)
        Me.PanelBarreOutil.Controls.Add(Me.PlayMidi)
        Me.PanelBarreOutil.Controls.Add(Me.StopMidi)
        Me.PanelBarreOutil.Controls.Add(Me.Label6)
        Me.PanelBarreOutil.Controls.Add(Me.ComboBox2)
        Me.PanelBarreOutil.Controls.Add(Me.Terme)
        Me.PanelBarreOutil.Controls.Add(Me.Label10)
        Me.PanelBarreOutil.Controls.Add(Me.Label9)
        Me.PanelBarreOutil.Controls.Add(Me.Button29)
        Me.PanelBarreOutil.Controls.Add(Me.Tempo)
        Me.PanelBarreOutil.Controls.Add(Me.Début)
        Me.PanelBarreOutil.Controls.Add(Me.Label11)
        Me.PanelBarreOutil.Controls.Add(Me.Métrique)
        Me.PanelBarreOutil.Controls.Add(Me.Label5)
        Me.PanelBarreOutil.Location = New System.Drawing.Point(1, 29)
        Me.PanelBarreOutil.Name = "PanelBarreOutil"
        Me.PanelBarreOutil.Size = New System.Drawing.Size(1374, 60)
        Me.PanelBarreOutil.TabIndex = 5
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.DarkKhaki
        Me.Label30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label30.Location = New System.Drawing.Point(1036, 14)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(150, 19)
        Me.Label30.TabIndex = 290
        Me.Label30.Visible = False
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Cornsilk
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label23.Location = New System.Drawing.Point(1036, 23)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(221, 21)
        Me.Label23.TabIndex = 289
        Me.Label23.Visible = False
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(1054, 3)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(61, 40)
        Me.Button13.TabIndex = 288
        Me.Button13.Text = "Pitch 127"
        Me.Button13.UseVisualStyleBackColor = True
        Me.Button13.Visible = False
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(1176, 6)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(54, 40)
        Me.Button12.TabIndex = 287
        Me.Button12.Text = "Note Off"
        Me.Button12.UseVisualStyleBackColor = True
        Me.Button12.Visible = False
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(1116, 5)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(54, 40)
        Me.Button11.TabIndex = 286
        Me.Button11.Text = "Pitch 64"
        Me.Button11.UseVisualStyleBackColor = True
        Me.Button11.Visible = False
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(997, 7)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(54, 40)
        Me.Button8.TabIndex = 285
        Me.Button8.Text = "Note On"
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button8.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.IndianRed
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.ForeColor = System.Drawing.Color.Black
        Me.TextBox2.Location = New System.Drawing.Point(817, 37)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(43, 14)
        Me.TextBox2.TabIndex = 284
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(863, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 283
        Me.Label3.Text = "secondes"
        '
        'Bassemoins1
        '
        Me.Bassemoins1.AutoSize = True
        Me.Bassemoins1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bassemoins1.Location = New System.Drawing.Point(756, 12)
        Me.Bassemoins1.Name = "Bassemoins1"
        Me.Bassemoins1.Size = New System.Drawing.Size(83, 17)
        Me.Bassemoins1.TabIndex = 282
        Me.Bassemoins1.Text = "Basse -12"
        Me.Bassemoins1.UseVisualStyleBackColor = True
        '
        'Fournotes
        '
        Me.Fournotes.AutoSize = True
        Me.Fournotes.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fournotes.Location = New System.Drawing.Point(756, 35)
        Me.Fournotes.Name = "Fournotes"
        Me.Fournotes.Size = New System.Drawing.Size(65, 17)
        Me.Fournotes.TabIndex = 281
        Me.Fournotes.Text = "4Notes"
        Me.Fournotes.UseVisualStyleBackColor = True
        '
        'Remote
        '
        Me.Remote.AutoSize = True
        Me.Remote.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Remote.Location = New System.Drawing.Point(1017, 3)
        Me.Remote.Name = "Remote"
        Me.Remote.Size = New System.Drawing.Size(113, 17)
        Me.Remote.TabIndex = 279
        Me.Remote.Text = "Télécommande"
        Me.Remote.UseVisualStyleBackColor = True
        Me.Remote.Visible = False
        '
        'FiltreUni
        '
        Me.FiltreUni.AutoSize = True
        Me.FiltreUni.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FiltreUni.ForeColor = System.Drawing.Color.Black
        Me.FiltreUni.Location = New System.Drawing.Point(844, 12)
        Me.FiltreUni.Name = "FiltreUni"
        Me.FiltreUni.Size = New System.Drawing.Size(102, 17)
        Me.FiltreUni.TabIndex = 280
        Me.FiltreUni.Text = "Filtre Unisson"
        Me.FiltreUni.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Button6)
        Me.GroupBox6.Controls.Add(Me.Button10)
        Me.GroupBox6.Location = New System.Drawing.Point(1136, 30)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(165, 48)
        Me.GroupBox6.TabIndex = 278
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Remote"
        Me.GroupBox6.Visible = False
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(22, 16)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(59, 25)
        Me.Button6.TabIndex = 275
        Me.Button6.Text = "REC"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(87, 15)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(59, 25)
        Me.Button10.TabIndex = 277
        Me.Button10.Text = "STOP"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(604, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 15)
        Me.Label1.TabIndex = 274
        Me.Label1.Text = "Loops"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(1136, 31)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(65, 22)
        Me.Button9.TabIndex = 273
        Me.Button9.Text = "Web Site "
        Me.Button9.UseVisualStyleBackColor = True
        Me.Button9.Visible = False
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(1136, 7)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(65, 22)
        Me.Button7.TabIndex = 272
        Me.Button7.Text = "Site Web"
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(712, 39)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(33, 13)
        Me.Label27.TabIndex = 271
        Me.Label27.Text = "Panic"
        '
        'NbBoucles
        '
        Me.NbBoucles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NbBoucles.FormattingEnabled = True
        Me.NbBoucles.Location = New System.Drawing.Point(616, 12)
        Me.NbBoucles.Name = "NbBoucles"
        Me.NbBoucles.Size = New System.Drawing.Size(40, 21)
        Me.NbBoucles.TabIndex = 270
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(1338, 17)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(34, 13)
        Me.Label22.TabIndex = 268
        Me.Label22.Text = "Canal"
        Me.Label22.Visible = False
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.DarkKhaki
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label21.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.DarkRed
        Me.Label21.Location = New System.Drawing.Point(1283, 18)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(50, 24)
        Me.Label21.TabIndex = 267
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label21.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(1280, 5)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(102, 13)
        Me.Label20.TabIndex = 266
        Me.Label20.Text = "Dernière note jouée"
        Me.Label20.Visible = False
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.DarkKhaki
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label19.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.DarkRed
        Me.Label19.Location = New System.Drawing.Point(1227, 9)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(94, 24)
        Me.Label19.TabIndex = 265
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label19.Visible = False
        '
        'RejeuDirect
        '
        Me.RejeuDirect.AutoSize = True
        Me.RejeuDirect.Checked = True
        Me.RejeuDirect.CheckState = System.Windows.Forms.CheckState.Checked
        Me.RejeuDirect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RejeuDirect.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RejeuDirect.ForeColor = System.Drawing.Color.Black
        Me.RejeuDirect.Location = New System.Drawing.Point(1054, 35)
        Me.RejeuDirect.Name = "RejeuDirect"
        Me.RejeuDirect.Size = New System.Drawing.Size(80, 17)
        Me.RejeuDirect.TabIndex = 264
        Me.RejeuDirect.TabStop = False
        Me.RejeuDirect.Text = "Rejeu direct"
        Me.RejeuDirect.UseVisualStyleBackColor = True
        Me.RejeuDirect.Visible = False
        '
        'Button19
        '
        Me.Button19.AutoSize = True
        Me.Button19.Image = My.Resources.Resources.NOTEBOOK
        Me.Button19.Location = New System.Drawing.Point(672, 12)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(33, 32)
        Me.Button19.TabIndex = 263
        Me.Button19.TabStop = False
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.DarkKhaki
        Me.Button5.Enabled = False
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button5.Location = New System.Drawing.Point(754, 82)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(2, 24)
        Me.Button5.TabIndex = 259
        Me.Button5.Text = "Button5"
        Me.Button5.UseVisualStyleBackColor = False
        Me.Button5.Visible = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.DarkKhaki
        Me.Button4.Enabled = False
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button4.Location = New System.Drawing.Point(579, 83)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(2, 24)
        Me.Button4.TabIndex = 258
        Me.Button4.Text = "Button4"
        Me.Button4.UseVisualStyleBackColor = False
        Me.Button4.Visible = False
        '
        'TabPage4
        '
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(552, 270)
        Me.TabPage4.TabIndex = 6
        Me.TabPage4.Tag = "6"
        Me.TabPage4.Text = "Automation"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage16
        '
        Me.TabPage16.Controls.Add(Me.TabControl1)
        Me.TabPage16.Location = New System.Drawing.Point(4, 25)
        Me.TabPage16.Name = "TabPage16"
        Me.TabPage16.Size = New System.Drawing.Size(552, 270)
        Me.TabPage16.TabIndex = 5
        Me.TabPage16.Tag = "5"
        Me.TabPage16.Text = "Perso"
        Me.TabPage16.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage10)
        Me.TabControl1.Controls.Add(Me.TabPage11)
        Me.TabControl1.Controls.Add(Me.TabPage12)
        Me.TabControl1.Controls.Add(Me.TabPage13)
        Me.TabControl1.Controls.Add(Me.TabPage14)
        Me.TabControl1.Controls.Add(Me.TabPage15)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(552, 289)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage15
        '
        Me.TabPage15.Location = New System.Drawing.Point(4, 22)
        Me.TabPage15.Name = "TabPage15"
        Me.TabPage15.Size = New System.Drawing.Size(544, 263)
        Me.TabPage15.TabIndex = 5
        Me.TabPage15.Text = "Perso 6"
        Me.TabPage15.UseVisualStyleBackColor = True
        '
        'TabPage14
        '
        Me.TabPage14.Location = New System.Drawing.Point(4, 22)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Size = New System.Drawing.Size(544, 263)
        Me.TabPage14.TabIndex = 4
        Me.TabPage14.Text = "Perso 5"
        Me.TabPage14.UseVisualStyleBackColor = True
        '
        'TabPage13
        '
        Me.TabPage13.Location = New System.Drawing.Point(4, 22)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Size = New System.Drawing.Size(544, 263)
        Me.TabPage13.TabIndex = 3
        Me.TabPage13.Text = "Perso 4"
        Me.TabPage13.UseVisualStyleBackColor = True
        '
        'TabPage12
        '
        Me.TabPage12.Location = New System.Drawing.Point(4, 22)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Size = New System.Drawing.Size(544, 263)
        Me.TabPage12.TabIndex = 2
        Me.TabPage12.Text = "Perso 3"
        Me.TabPage12.UseVisualStyleBackColor = True
        '
        'TabPage11
        '
        Me.TabPage11.Location = New System.Drawing.Point(4, 22)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage11.Size = New System.Drawing.Size(544, 263)
        Me.TabPage11.TabIndex = 1
        Me.TabPage11.Text = "Perso 2"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'TabPage10
        '
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(544, 263)
        Me.TabPage10.TabIndex = 0
        Me.TabPage10.Text = "Perso1"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Window
        Me.TabPage3.Controls.Add(Me.Panel1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(552, 270)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Tag = "4"
        Me.TabPage3.Text = "Vue Notes"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(552, 270)
        Me.Panel1.TabIndex = 2
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Grid7)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(550, 268)
        Me.Panel5.TabIndex = 229
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.SplitContainer5)
        Me.TabPage6.Location = New System.Drawing.Point(4, 25)
        Me.TabPage6.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(552, 270)
        Me.TabPage6.TabIndex = 8
        Me.TabPage6.Tag = "3"
        Me.TabPage6.Text = "Modulations"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.SplitContainer5.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.Label36)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Label35)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Label33)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Label32)
        Me.SplitContainer5.Panel1.Controls.Add(Me.ComboBox9)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Label29)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.SplitContainer8)
        Me.SplitContainer5.Size = New System.Drawing.Size(552, 270)
        Me.SplitContainer5.SplitterDistance = 31
        Me.SplitContainer5.TabIndex = 48
        '
        'SplitContainer8
        '
        Me.SplitContainer8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer8.IsSplitterFixed = True
        Me.SplitContainer8.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer8.Name = "SplitContainer8"
        Me.SplitContainer8.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer8.Panel1
        '
        Me.SplitContainer8.Panel1.Controls.Add(Me.Grid5)
        '
        'SplitContainer8.Panel2
        '
        Me.SplitContainer8.Panel2.BackColor = System.Drawing.Color.Linen
        Me.SplitContainer8.Panel2.Controls.Add(Me.Label40)
        Me.SplitContainer8.Panel2.Controls.Add(Me.Label24)
        Me.SplitContainer8.Panel2.Controls.Add(Me.Label34)
        Me.SplitContainer8.Panel2.Controls.Add(Me.ComboBox13)
        Me.SplitContainer8.Panel2.Controls.Add(Me.Label80)
        Me.SplitContainer8.Panel2.Controls.Add(Me.Label79)
        Me.SplitContainer8.Panel2.Controls.Add(Me.Label78)
        Me.SplitContainer8.Panel2.Controls.Add(Me.Panel9)
        Me.SplitContainer8.Panel2.Controls.Add(Me.Panel6)
        Me.SplitContainer8.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer8.Panel2.Controls.Add(Me.Label200)
        Me.SplitContainer8.Panel2.Controls.Add(Me.Label7)
        Me.SplitContainer8.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer8.Size = New System.Drawing.Size(552, 235)
        Me.SplitContainer8.SplitterDistance = 121
        Me.SplitContainer8.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Peru
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Location = New System.Drawing.Point(4, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(135, 33)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Label4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label4.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Location = New System.Drawing.Point(332, 59)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 33)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Label7"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label7.Visible = False
        '
        'Label200
        '
        Me.Label200.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Label200.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label200.Location = New System.Drawing.Point(434, 59)
        Me.Label200.Name = "Label200"
        Me.Label200.Size = New System.Drawing.Size(98, 33)
        Me.Label200.TabIndex = 2
        Me.Label200.Text = "Label20"
        Me.Label200.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(31, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Accord pivot"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Goldenrod
        Me.Panel6.Location = New System.Drawing.Point(190, 59)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(7, 29)
        Me.Panel6.TabIndex = 4
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.Goldenrod
        Me.Panel9.Location = New System.Drawing.Point(179, 70)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(29, 7)
        Me.Panel9.TabIndex = 5
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.Location = New System.Drawing.Point(400, 45)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(48, 13)
        Me.Label78.TabIndex = 56
        Me.Label78.Text = "Cadence"
        '
        'Label79
        '
        Me.Label79.BackColor = System.Drawing.Color.Moccasin
        Me.Label79.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label79.Location = New System.Drawing.Point(4, 15)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(528, 26)
        Me.Label79.TabIndex = 57
        Me.Label79.Text = "Label79"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.Location = New System.Drawing.Point(219, 1)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(89, 13)
        Me.Label80.TabIndex = 58
        Me.Label80.Text = "Nouvelle tonalité"
        '
        'ComboBox13
        '
        Me.ComboBox13.BackColor = System.Drawing.Color.Moccasin
        Me.ComboBox13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox13.ForeColor = System.Drawing.Color.Black
        Me.ComboBox13.FormattingEnabled = True
        Me.ComboBox13.Location = New System.Drawing.Point(332, 40)
        Me.ComboBox13.Name = "ComboBox13"
        Me.ComboBox13.Size = New System.Drawing.Size(200, 21)
        Me.ComboBox13.TabIndex = 53
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.BurlyWood
        Me.Label34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label34.Location = New System.Drawing.Point(230, 59)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(96, 33)
        Me.Label34.TabIndex = 59
        Me.Label34.Text = "Label34"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label34.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(259, 45)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(53, 13)
        Me.Label24.TabIndex = 60
        Me.Label24.Text = "2e Accord"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(14, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(0, 13)
        Me.Label29.TabIndex = 54
        '
        'ComboBox9
        '
        Me.ComboBox9.BackColor = System.Drawing.Color.Tan
        Me.ComboBox9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox9.ForeColor = System.Drawing.Color.Black
        Me.ComboBox9.FormattingEnabled = True
        Me.ComboBox9.Location = New System.Drawing.Point(4, 5)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(154, 21)
        Me.ComboBox9.TabIndex = 45
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.SplitContainer10)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(552, 270)
        Me.TabPage5.TabIndex = 7
        Me.TabPage5.Tag = "2"
        Me.TabPage5.Text = "Substitutions"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'SplitContainer10
        '
        Me.SplitContainer10.BackColor = System.Drawing.Color.White
        Me.SplitContainer10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer10.IsSplitterFixed = True
        Me.SplitContainer10.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer10.Name = "SplitContainer10"
        Me.SplitContainer10.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer10.Panel1
        '
        Me.SplitContainer10.Panel1.BackColor = System.Drawing.Color.Beige
        Me.SplitContainer10.Panel1.Controls.Add(Me.Label67)
        '
        'SplitContainer10.Panel2
        '
        Me.SplitContainer10.Panel2.BackColor = System.Drawing.Color.Linen
        Me.SplitContainer10.Panel2.Controls.Add(Me.Panel14)
        Me.SplitContainer10.Size = New System.Drawing.Size(552, 270)
        Me.SplitContainer10.SplitterDistance = 55
        Me.SplitContainer10.TabIndex = 1
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.Linen
        Me.Panel14.Controls.Add(Me.Label73)
        Me.Panel14.Controls.Add(Me.Label72)
        Me.Panel14.Controls.Add(Me.Label71)
        Me.Panel14.Controls.Add(Me.Label70)
        Me.Panel14.Controls.Add(Me.Label69)
        Me.Panel14.Controls.Add(Me.Label68)
        Me.Panel14.Controls.Add(Me.Label66)
        Me.Panel14.Controls.Add(Me.Label65)
        Me.Panel14.Controls.Add(Me.Label49)
        Me.Panel14.Controls.Add(Me.Label47)
        Me.Panel14.Controls.Add(Me.Label46)
        Me.Panel14.Controls.Add(Me.Label39)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel14.Location = New System.Drawing.Point(0, 0)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(552, 211)
        Me.Panel14.TabIndex = 11
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Goldenrod
        Me.Label39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label39.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(376, 40)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(175, 131)
        Me.Label39.TabIndex = 12
        Me.Label39.Text = "Label39"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.Goldenrod
        Me.Label46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label46.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(2, 40)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(175, 131)
        Me.Label46.TabIndex = 11
        Me.Label46.Text = "Label46"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.Goldenrod
        Me.Label47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label47.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Black
        Me.Label47.Location = New System.Drawing.Point(191, 40)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(175, 60)
        Me.Label47.TabIndex = 13
        Me.Label47.Text = "Label47"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.Goldenrod
        Me.Label49.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label49.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Black
        Me.Label49.Location = New System.Drawing.Point(191, 112)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(175, 60)
        Me.Label49.TabIndex = 14
        Me.Label49.Text = "Label49"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(39, 3)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(99, 18)
        Me.Label65.TabIndex = 15
        Me.Label65.Text = "Subsitution"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.Transparent
        Me.Label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(414, 4)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(99, 18)
        Me.Label66.TabIndex = 16
        Me.Label66.Text = "Extension"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.Transparent
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(164, 6)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(147, 18)
        Me.Label68.TabIndex = 17
        Me.Label68.Text = "Substitutions"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.Color.Transparent
        Me.Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(280, 6)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(102, 18)
        Me.Label69.TabIndex = 18
        Me.Label69.Text = "Extensions"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.Transparent
        Me.Label70.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(2, 22)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(175, 18)
        Me.Label70.TabIndex = 19
        Me.Label70.Text = "Ton mineur"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(191, 24)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(175, 18)
        Me.Label71.TabIndex = 20
        Me.Label71.Text = "Diatonique"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label72
        '
        Me.Label72.BackColor = System.Drawing.Color.Transparent
        Me.Label72.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(376, 22)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(175, 18)
        Me.Label72.TabIndex = 21
        Me.Label72.Text = "V de Tonique"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.Linen
        Me.Label73.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label73.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.Color.DarkRed
        Me.Label73.Location = New System.Drawing.Point(4, 175)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(547, 20)
        Me.Label73.TabIndex = 22
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.Color.White
        Me.Label67.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label67.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label67.Font = New System.Drawing.Font("Microsoft PhagsPa", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.Color.Black
        Me.Label67.Location = New System.Drawing.Point(0, 0)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(552, 55)
        Me.Label67.TabIndex = 0
        Me.Label67.Text = "Accord"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Window
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(552, 270)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Tag = "1"
        Me.TabPage2.Text = "Progressions"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Beige
        Me.Panel4.Controls.Add(Me.Label28)
        Me.Panel4.Controls.Add(Me.ComboBox6)
        Me.Panel4.Controls.Add(Me.Label38)
        Me.Panel4.Controls.Add(Me.Label37)
        Me.Panel4.Controls.Add(Me.Button3)
        Me.Panel4.Controls.Add(Me.ComboBox4)
        Me.Panel4.Controls.Add(Me.ComboBox3)
        Me.Panel4.Location = New System.Drawing.Point(3, 3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(546, 248)
        Me.Panel4.TabIndex = 1
        '
        'ComboBox3
        '
        Me.ComboBox3.BackColor = System.Drawing.Color.IndianRed
        Me.ComboBox3.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox3.ForeColor = System.Drawing.Color.Black
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(18, 13)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(120, 23)
        Me.ComboBox3.TabIndex = 48
        Me.ComboBox3.TabStop = False
        '
        'ComboBox4
        '
        Me.ComboBox4.BackColor = System.Drawing.Color.SkyBlue
        Me.ComboBox4.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox4.ForeColor = System.Drawing.Color.Black
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(158, 13)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(120, 23)
        Me.ComboBox4.TabIndex = 49
        Me.ComboBox4.TabStop = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.DarkOrange
        Me.Button3.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(273, 7)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(38, 28)
        Me.Button3.TabIndex = 46
        Me.Button3.TabStop = False
        Me.Button3.Text = "Sel"
        Me.Button3.UseVisualStyleBackColor = False
        Me.Button3.Visible = False
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(19, -2)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(52, 13)
        Me.Label37.TabIndex = 52
        Me.Label37.Text = "Majeures"
        Me.Label37.Visible = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(125, -2)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(52, 13)
        Me.Label38.TabIndex = 53
        Me.Label38.Text = "Mineures"
        Me.Label38.Visible = False
        '
        'ComboBox6
        '
        Me.ComboBox6.BackColor = System.Drawing.Color.Tan
        Me.ComboBox6.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox6.ForeColor = System.Drawing.Color.Black
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Location = New System.Drawing.Point(333, 8)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(166, 23)
        Me.ComboBox6.TabIndex = 55
        Me.ComboBox6.TabStop = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(26, 59)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(57, 18)
        Me.Label28.TabIndex = 56
        Me.Label28.Text = "Gaston"
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Window
        Me.TabPage1.Controls.Add(Me.Panel8)
        Me.TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(552, 270)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Tag = "0"
        Me.TabPage1.Text = "Gammes d'Accords"
        '
        'Panel8
        '
        Me.Panel8.AutoScroll = True
        Me.Panel8.BackColor = System.Drawing.Color.Beige
        Me.Panel8.Controls.Add(Me.TextBox3)
        Me.Panel8.Controls.Add(Me.ComboBox23)
        Me.Panel8.Controls.Add(Me.Button17)
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(590, 270)
        Me.Panel8.TabIndex = 45
        '
        'Button17
        '
        Me.Button17.BackColor = System.Drawing.Color.Tan
        Me.Button17.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button17.Location = New System.Drawing.Point(9, 4)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(125, 20)
        Me.Button17.TabIndex = 45
        Me.Button17.TabStop = False
        Me.Button17.UseVisualStyleBackColor = False
        Me.Button17.Visible = False
        '
        'ComboBox23
        '
        Me.ComboBox23.BackColor = System.Drawing.Color.Tan
        Me.ComboBox23.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox23.ForeColor = System.Drawing.Color.Black
        Me.ComboBox23.FormattingEnabled = True
        Me.ComboBox23.Location = New System.Drawing.Point(140, 8)
        Me.ComboBox23.Name = "ComboBox23"
        Me.ComboBox23.Size = New System.Drawing.Size(166, 23)
        Me.ComboBox23.TabIndex = 44
        Me.ComboBox23.TabStop = False
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.Font = New System.Drawing.Font("MS Reference Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(414, 7)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(119, 22)
        Me.TextBox3.TabIndex = 46
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TabControl2
        '
        Me.TabControl2.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl2.Controls.Add(Me.TabPage1)
        Me.TabControl2.Controls.Add(Me.TabPage2)
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Controls.Add(Me.TabPage16)
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(560, 299)
        Me.TabControl2.TabIndex = 46
        '
        'Grid7
        '
        Me.Grid7.CheckedImage = Nothing
        Me.Grid7.DefaultRowHeight = CType(24, Short)
        Me.Grid7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid7.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Grid7.Location = New System.Drawing.Point(0, 0)
        Me.Grid7.Name = "Grid7"
        Me.Grid7.ScrollBars = FlexCell.ScrollBarsEnum.Horizontal
        Me.Grid7.Size = New System.Drawing.Size(550, 268)
        Me.Grid7.TabIndex = 5
        Me.Grid7.UncheckedImage = Nothing
        '
        'Grid5
        '
        Me.Grid5.CheckedImage = Nothing
        Me.Grid5.DefaultRowHeight = CType(24, Short)
        Me.Grid5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid5.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Grid5.Location = New System.Drawing.Point(0, 0)
        Me.Grid5.Name = "Grid5"
        Me.Grid5.Size = New System.Drawing.Size(552, 121)
        Me.Grid5.TabIndex = 0
        Me.Grid5.UncheckedImage = Nothing
        '
        'Label32
        '
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label32.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(220, 3)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(88, 16)
        Me.Label32.TabIndex = 55
        Me.Label32.Text = "C Maj"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label33
        '
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label33.Font = New System.Drawing.Font("MS Reference Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(311, 3)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(88, 16)
        Me.Label33.TabIndex = 56
        Me.Label33.Text = "C"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("MS Reference Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(228, 20)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(67, 12)
        Me.Label35.TabIndex = 57
        Me.Label35.Text = "Mode départ"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("MS Reference Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(320, 20)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(75, 12)
        Me.Label36.TabIndex = 58
        Me.Label36.Text = "Accords pivot"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("MS Reference Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(249, 95)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(52, 12)
        Me.Label40.TabIndex = 61
        Me.Label40.Text = "Facultatif"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1375, 701)
        Me.Controls.Add(Me.TabControl4)
        Me.Controls.Add(Me.PanelBarreOutil)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button5)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HyperArp"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.SplitContainer7.Panel1.ResumeLayout(False)
        Me.SplitContainer7.Panel1.PerformLayout()
        Me.SplitContainer7.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer7.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.TabControl5.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.OctaveEcoute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VéloEcoute, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Terme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Tempo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Début, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip3.ResumeLayout(False)
        Me.ContextMenuStrip4.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl4.ResumeLayout(False)
        Me.Tab_HyperArp.ResumeLayout(False)
        Me.PanelBarreOutil.ResumeLayout(False)
        Me.PanelBarreOutil.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.TabPage16.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel1.PerformLayout()
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.ResumeLayout(False)
        Me.SplitContainer8.Panel1.ResumeLayout(False)
        Me.SplitContainer8.Panel2.ResumeLayout(False)
        Me.SplitContainer8.Panel2.PerformLayout()
        CType(Me.SplitContainer8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer8.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.SplitContainer10.Panel1.ResumeLayout(False)
        Me.SplitContainer10.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer10.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
