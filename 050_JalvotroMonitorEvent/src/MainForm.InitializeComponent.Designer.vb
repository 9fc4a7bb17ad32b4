Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim PercorsoOrigineLabel As System.Windows.Forms.Label
        Dim PercorsoTemporaneoLabel As System.Windows.Forms.Label
        Dim Label10 As System.Windows.Forms.Label
        Dim Label9 As System.Windows.Forms.Label
        Dim PercorsoDestinazioneLabel As System.Windows.Forms.Label
        Dim Label11 As System.Windows.Forms.Label
        Dim Label28 As System.Windows.Forms.Label
        Dim Label29 As System.Windows.Forms.Label
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Parametri di connessione", 3, 3)
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Impostazioni", 2, 2)
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("DataBase", 3, 3)
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Log Applicazione", 5, 5)
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Log Errori", 5, 5)
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Log ", 5, 5, New System.Windows.Forms.TreeNode() {TreeNode7, TreeNode8})
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("JalvotroMonitorEventService", 0, -2, New System.Windows.Forms.TreeNode() {TreeNode5, TreeNode6, TreeNode9})
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Impostazioni", 2, 2)
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Log", 5, 5)
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("DrameliaService", 13, 13, New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2})
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Impostazioni", 2, 2)
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Log", 5, 5)
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("InterceptorService", 11, 11, New System.Windows.Forms.TreeNode() {TreeNode11, TreeNode12})
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.mnuService = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AvviaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InterrompiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.panelSettings = New System.Windows.Forms.Panel()
        Me.lblAvvio = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.btnRegistra = New System.Windows.Forms.Button()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabConnessione = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnInfo = New System.Windows.Forms.Button()
        Me.lstDatabaseName = New System.Windows.Forms.ListView()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.txbDatabase = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txbPassword = New System.Windows.Forms.TextBox()
        Me.txbUtente = New System.Windows.Forms.TextBox()
        Me.txbServer = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.TabEventi = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lblMin2 = New System.Windows.Forms.Label()
        Me.txbLastExecGroup = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txbMinutesGroup = New System.Windows.Forms.TextBox()
        Me.txbHoursGroup = New System.Windows.Forms.TextBox()
        Me.txbIntGroup = New System.Windows.Forms.TextBox()
        Me.rbtnDayGroup = New System.Windows.Forms.RadioButton()
        Me.rbtnIntGroup = New System.Windows.Forms.RadioButton()
        Me.rbtnDisableGroup = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblSec1 = New System.Windows.Forms.Label()
        Me.txbIntSingle2 = New System.Windows.Forms.TextBox()
        Me.lblMin1 = New System.Windows.Forms.Label()
        Me.txbLastExecSingle = New System.Windows.Forms.TextBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txbMinutesSingle = New System.Windows.Forms.TextBox()
        Me.txbHoursSingle = New System.Windows.Forms.TextBox()
        Me.txbIntSingle = New System.Windows.Forms.TextBox()
        Me.rbtnDaySingle = New System.Windows.Forms.RadioButton()
        Me.rbtnIntSingle = New System.Windows.Forms.RadioButton()
        Me.rbtnDisableSingle = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkDelFilesEventi = New System.Windows.Forms.CheckBox()
        Me.txtMesiToPreserveEventi = New System.Windows.Forms.TextBox()
        Me.btnOpenFileDialog = New System.Windows.Forms.Button()
        Me.txbFilelog = New System.Windows.Forms.TextBox()
        Me.TabDramelia = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.btnOpenFileDialogDramelia = New System.Windows.Forms.Button()
        Me.txtLogDramelia = New System.Windows.Forms.TextBox()
        Me.GroupBoxAcqDramelia = New System.Windows.Forms.GroupBox()
        Me.btnTestAcqDramelia = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtLastExecAcqDramelia = New System.Windows.Forms.TextBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtMinuteAcqDramelia = New System.Windows.Forms.TextBox()
        Me.txtHourAcqDramelia = New System.Windows.Forms.TextBox()
        Me.txtIntAcqDramelia = New System.Windows.Forms.TextBox()
        Me.rbtnDayAcqDramelia = New System.Windows.Forms.RadioButton()
        Me.rbtnIntAcqDramelia = New System.Windows.Forms.RadioButton()
        Me.rbtnDisableAcqDramelia = New System.Windows.Forms.RadioButton()
        Me.TabInterceptor = New System.Windows.Forms.TabPage()
        Me.bntInterceptor = New System.Windows.Forms.Button()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.grdElencoControllori = New System.Windows.Forms.DataGridView()
        Me.DescrizioneDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txtFileLog = New System.Windows.Forms.TextBox()
        Me.txtPercorsoTemporaneo = New System.Windows.Forms.TextBox()
        Me.chkDelFiles = New System.Windows.Forms.CheckBox()
        Me.txtPercorsoOrigine = New System.Windows.Forms.TextBox()
        Me.txtMesiToPreserve = New System.Windows.Forms.TextBox()
        Me.txtPercorsoDestinazione = New System.Windows.Forms.TextBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.gbxTest = New System.Windows.Forms.GroupBox()
        Me.btnTestDoTest = New System.Windows.Forms.Button()
        Me.txtTestReply = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtTestCorpo = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtTestOggetto = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtTestDest = New System.Windows.Forms.TextBox()
        Me.lblTestDest = New System.Windows.Forms.Label()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.ovlTestShape = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.txtTPUrlEndPoint = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cbxTPAbilitaNotifiche = New System.Windows.Forms.CheckBox()
        Me.TabSB = New System.Windows.Forms.TabPage()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.SBLogFolderBtn = New System.Windows.Forms.Button()
        Me.SBLogFolderTxt = New System.Windows.Forms.TextBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.SBUltimaEsecTxt = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.SBOgniGiornoMinTxt = New System.Windows.Forms.TextBox()
        Me.SBOgniGiornoOreTxt = New System.Windows.Forms.TextBox()
        Me.SBOgniMinutiTxt = New System.Windows.Forms.TextBox()
        Me.SBOgniGiornoRb = New System.Windows.Forms.RadioButton()
        Me.SBOgniMinRb = New System.Windows.Forms.RadioButton()
        Me.SBDisabilitataRB = New System.Windows.Forms.RadioButton()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.SBPasswordJalvotroTxt = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.SBUserJalvotroTxt = New System.Windows.Forms.TextBox()
        Me.SBHelpBtn = New System.Windows.Forms.Button()
        Me.SBList = New System.Windows.Forms.ListView()
        Me.SBRemoveBtn = New System.Windows.Forms.Button()
        Me.SBAddBtn = New System.Windows.Forms.Button()
        Me.SBDatabaseTxt = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.SBPasswordTxt = New System.Windows.Forms.TextBox()
        Me.SBUserTxt = New System.Windows.Forms.TextBox()
        Me.SBServerTxt = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.cmnuDataGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EliminaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.mnuLog = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EliminaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EliminaTuttiTranneIlNodoSelezionatoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDbase = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel_Banner = New System.Windows.Forms.Panel()
        Me.Pic_LogoBanner = New System.Windows.Forms.PictureBox()
        Me.lblProduct = New System.Windows.Forms.Label()
        Me.mnuConfigura = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.modConf = New System.Windows.Forms.ToolStripMenuItem()
        Me.recConf = New System.Windows.Forms.ToolStripMenuItem()
        PercorsoOrigineLabel = New System.Windows.Forms.Label()
        PercorsoTemporaneoLabel = New System.Windows.Forms.Label()
        Label10 = New System.Windows.Forms.Label()
        Label9 = New System.Windows.Forms.Label()
        PercorsoDestinazioneLabel = New System.Windows.Forms.Label()
        Label11 = New System.Windows.Forms.Label()
        Label28 = New System.Windows.Forms.Label()
        Label29 = New System.Windows.Forms.Label()
        Me.mnuService.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.panelSettings.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabConnessione.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabEventi.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.TabDramelia.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBoxAcqDramelia.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabInterceptor.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.grdElencoControllori, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.gbxTest.SuspendLayout()
        Me.TabSB.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuDataGrid.SuspendLayout()
        Me.mnuLog.SuspendLayout()
        Me.mnuDbase.SuspendLayout()
        Me.Panel_Banner.SuspendLayout()
        CType(Me.Pic_LogoBanner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuConfigura.SuspendLayout()
        Me.SuspendLayout()
        '
        'PercorsoOrigineLabel
        '
        PercorsoOrigineLabel.AutoSize = True
        PercorsoOrigineLabel.ForeColor = System.Drawing.Color.Black
        PercorsoOrigineLabel.Location = New System.Drawing.Point(6, 53)
        PercorsoOrigineLabel.Name = "PercorsoOrigineLabel"
        PercorsoOrigineLabel.Size = New System.Drawing.Size(96, 13)
        PercorsoOrigineLabel.TabIndex = 15
        PercorsoOrigineLabel.Text = "Percorso Origine:"
        '
        'PercorsoTemporaneoLabel
        '
        PercorsoTemporaneoLabel.AutoSize = True
        PercorsoTemporaneoLabel.ForeColor = System.Drawing.Color.Black
        PercorsoTemporaneoLabel.Location = New System.Drawing.Point(6, 81)
        PercorsoTemporaneoLabel.Name = "PercorsoTemporaneoLabel"
        PercorsoTemporaneoLabel.Size = New System.Drawing.Size(120, 13)
        PercorsoTemporaneoLabel.TabIndex = 17
        PercorsoTemporaneoLabel.Text = "Percorso Temporaneo:"
        '
        'Label10
        '
        Label10.AutoSize = True
        Label10.ForeColor = System.Drawing.Color.Black
        Label10.Location = New System.Drawing.Point(6, 133)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(118, 13)
        Label10.TabIndex = 21
        Label10.Text = "Cancella file trasferiti:"
        '
        'Label9
        '
        Label9.AutoSize = True
        Label9.ForeColor = System.Drawing.Color.Black
        Label9.Location = New System.Drawing.Point(188, 133)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(168, 13)
        Label9.TabIndex = 22
        Label9.Text = "preserva file per periodo (mesi):"
        '
        'PercorsoDestinazioneLabel
        '
        PercorsoDestinazioneLabel.AutoSize = True
        PercorsoDestinazioneLabel.ForeColor = System.Drawing.Color.Black
        PercorsoDestinazioneLabel.Location = New System.Drawing.Point(6, 25)
        PercorsoDestinazioneLabel.Name = "PercorsoDestinazioneLabel"
        PercorsoDestinazioneLabel.Size = New System.Drawing.Size(124, 13)
        PercorsoDestinazioneLabel.TabIndex = 13
        PercorsoDestinazioneLabel.Text = "Percorso Destinazione:"
        '
        'Label11
        '
        Label11.AutoSize = True
        Label11.ForeColor = System.Drawing.Color.Black
        Label11.Location = New System.Drawing.Point(6, 107)
        Label11.Name = "Label11"
        Label11.Size = New System.Drawing.Size(110, 13)
        Label11.TabIndex = 23
        Label11.Text = "Percorso File di Log:"
        '
        'Label28
        '
        Label28.AutoSize = True
        Label28.ForeColor = System.Drawing.Color.Black
        Label28.Location = New System.Drawing.Point(224, 53)
        Label28.Name = "Label28"
        Label28.Size = New System.Drawing.Size(168, 13)
        Label28.TabIndex = 23
        Label28.Text = "preserva file per periodo (mesi):"
        '
        'Label29
        '
        Label29.AutoSize = True
        Label29.ForeColor = System.Drawing.Color.Black
        Label29.Location = New System.Drawing.Point(6, 53)
        Label29.Name = "Label29"
        Label29.Size = New System.Drawing.Size(161, 13)
        Label29.TabIndex = 26
        Label29.Text = "Cancellazione automatica log:"
        '
        'mnuService
        '
        Me.mnuService.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AvviaToolStripMenuItem, Me.InterrompiToolStripMenuItem})
        Me.mnuService.Name = "mnuService"
        Me.mnuService.Size = New System.Drawing.Size(131, 48)
        '
        'AvviaToolStripMenuItem
        '
        Me.AvviaToolStripMenuItem.Name = "AvviaToolStripMenuItem"
        Me.AvviaToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.AvviaToolStripMenuItem.Text = "Avvia"
        '
        'InterrompiToolStripMenuItem
        '
        Me.InterrompiToolStripMenuItem.Name = "InterrompiToolStripMenuItem"
        Me.InterrompiToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.InterrompiToolStripMenuItem.Text = "Interrompi"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel1MinSize = 200
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridView2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridView1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.StatusBar1)
        Me.SplitContainer1.Panel2MinSize = 100
        Me.SplitContainer1.Size = New System.Drawing.Size(963, 602)
        Me.SplitContainer1.SplitterDistance = 498
        Me.SplitContainer1.SplitterWidth = 2
        Me.SplitContainer1.TabIndex = 1
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 59)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.AutoScroll = True
        Me.SplitContainer2.Panel1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.SplitContainer2.Panel1.Controls.Add(Me.TreeView1)
        Me.SplitContainer2.Panel1MinSize = 0
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.AutoScroll = True
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer2.Panel2.Controls.Add(Me.panelSettings)
        Me.SplitContainer2.Panel2.Controls.Add(Me.RichTextBox1)
        Me.SplitContainer2.Panel2MinSize = 0
        Me.SplitContainer2.Size = New System.Drawing.Size(960, 439)
        Me.SplitContainer2.SplitterDistance = 385
        Me.SplitContainer2.SplitterWidth = 2
        Me.SplitContainer2.TabIndex = 0
        '
        'TreeView1
        '
        Me.TreeView1.BackColor = System.Drawing.SystemColors.Window
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.ImageList = Me.ImageList1
        Me.TreeView1.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TreeView1.Indent = 23
        Me.TreeView1.ItemHeight = 23
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        TreeNode4.ImageIndex = 3
        TreeNode4.Name = "nodeRootConnection"
        TreeNode4.SelectedImageIndex = 3
        TreeNode4.Text = "Parametri di connessione"
        TreeNode5.ImageIndex = 2
        TreeNode5.Name = "nodeSettings"
        TreeNode5.SelectedImageIndex = 2
        TreeNode5.Text = "Impostazioni"
        TreeNode6.ImageIndex = 3
        TreeNode6.Name = "nodeDatabases"
        TreeNode6.SelectedImageIndex = 3
        TreeNode6.Text = "DataBase"
        TreeNode7.ImageIndex = 5
        TreeNode7.Name = "nodeLogApplication"
        TreeNode7.SelectedImageIndex = 5
        TreeNode7.Text = "Log Applicazione"
        TreeNode8.ImageIndex = 5
        TreeNode8.Name = "nodeLogError"
        TreeNode8.SelectedImageIndex = 5
        TreeNode8.Text = "Log Errori"
        TreeNode9.ImageIndex = 5
        TreeNode9.Name = "nodeLog"
        TreeNode9.SelectedImageIndex = 5
        TreeNode9.StateImageKey = "(nessuno)"
        TreeNode9.Text = "Log "
        TreeNode10.ContextMenuStrip = Me.mnuService
        TreeNode10.ImageIndex = 0
        TreeNode10.Name = "nodeRoot"
        TreeNode10.SelectedImageIndex = -2
        TreeNode10.Text = "JalvotroMonitorEventService"
        TreeNode1.ImageIndex = 2
        TreeNode1.Name = "nodeSettingsDramelia"
        TreeNode1.SelectedImageIndex = 2
        TreeNode1.Text = "Impostazioni"
        TreeNode2.ImageIndex = 5
        TreeNode2.Name = "nodeLogDramelia"
        TreeNode2.SelectedImageIndex = 5
        TreeNode2.Text = "Log"
        TreeNode3.ImageIndex = 13
        TreeNode3.Name = "nodeRootDramelia"
        TreeNode3.SelectedImageIndex = 13
        TreeNode3.Text = "DrameliaService"
        TreeNode11.ImageIndex = 2
        TreeNode11.Name = "nodeSettingsInt"
        TreeNode11.SelectedImageIndex = 2
        TreeNode11.Text = "Impostazioni"
        TreeNode12.ImageIndex = 5
        TreeNode12.Name = "nodeLogInt"
        TreeNode12.SelectedImageIndex = 5
        TreeNode12.Text = "Log"
        TreeNode13.ImageIndex = 11
        TreeNode13.Name = "nodeRootInt"
        TreeNode13.SelectedImageIndex = 11
        TreeNode13.Text = "InterceptorService"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode4, TreeNode10, TreeNode3, TreeNode13})
        Me.TreeView1.SelectedImageIndex = 0
        Me.TreeView1.Size = New System.Drawing.Size(383, 437)
        Me.TreeView1.TabIndex = 1
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "066_pos.png")
        Me.ImageList1.Images.SetKeyName(1, "monitorevent_no.ico")
        Me.ImageList1.Images.SetKeyName(2, "057_pos.png")
        Me.ImageList1.Images.SetKeyName(3, "071_pos.png")
        Me.ImageList1.Images.SetKeyName(4, "server_no.ico")
        Me.ImageList1.Images.SetKeyName(5, "092b_pos.png")
        Me.ImageList1.Images.SetKeyName(6, "005_pos.ico")
        Me.ImageList1.Images.SetKeyName(7, "025a_pos.png")
        Me.ImageList1.Images.SetKeyName(8, "025f_pos.png")
        Me.ImageList1.Images.SetKeyName(9, "databaseView.png")
        Me.ImageList1.Images.SetKeyName(10, "myGrid.png")
        Me.ImageList1.Images.SetKeyName(11, "interceptor.ico")
        Me.ImageList1.Images.SetKeyName(12, "intertceptor_no.ico")
        Me.ImageList1.Images.SetKeyName(13, "dramelia3.png")
        Me.ImageList1.Images.SetKeyName(14, "dramelia_no.ico")
        Me.ImageList1.Images.SetKeyName(15, "075_pos.png")
        Me.ImageList1.Images.SetKeyName(16, "servicebus.ico")
        Me.ImageList1.Images.SetKeyName(17, "Interceptor.ico")
        Me.ImageList1.Images.SetKeyName(18, "InterceptorNot.bmp")
        '
        'panelSettings
        '
        Me.panelSettings.AutoScroll = True
        Me.panelSettings.BackColor = System.Drawing.SystemColors.Window
        Me.panelSettings.Controls.Add(Me.lblAvvio)
        Me.panelSettings.Controls.Add(Me.ComboBox1)
        Me.panelSettings.Controls.Add(Me.lblInfo)
        Me.panelSettings.Controls.Add(Me.btnRegistra)
        Me.panelSettings.Controls.Add(Me.btnAnnulla)
        Me.panelSettings.Controls.Add(Me.btnStart)
        Me.panelSettings.Controls.Add(Me.btnStop)
        Me.panelSettings.Controls.Add(Me.TabControl1)
        Me.panelSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelSettings.Location = New System.Drawing.Point(0, 0)
        Me.panelSettings.Name = "panelSettings"
        Me.panelSettings.Size = New System.Drawing.Size(571, 437)
        Me.panelSettings.TabIndex = 3
        '
        'lblAvvio
        '
        Me.lblAvvio.AutoSize = True
        Me.lblAvvio.Location = New System.Drawing.Point(304, 381)
        Me.lblAvvio.Name = "lblAvvio"
        Me.lblAvvio.Size = New System.Drawing.Size(71, 13)
        Me.lblAvvio.TabIndex = 28
        Me.lblAvvio.Text = "Tipo di avvio"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Automatico", "Manuale", "Disabilitato"})
        Me.ComboBox1.Location = New System.Drawing.Point(378, 378)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(90, 21)
        Me.ComboBox1.TabIndex = 27
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Location = New System.Drawing.Point(-1, 403)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(0, 13)
        Me.lblInfo.TabIndex = 26
        '
        'btnRegistra
        '
        Me.btnRegistra.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnRegistra.Enabled = False
        Me.btnRegistra.Image = My.Resources.Resources._035_pos
        Me.btnRegistra.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRegistra.Location = New System.Drawing.Point(3, 375)
        Me.btnRegistra.Name = "btnRegistra"
        Me.btnRegistra.Size = New System.Drawing.Size(70, 25)
        Me.btnRegistra.TabIndex = 10
        Me.btnRegistra.Text = "Applica"
        Me.btnRegistra.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnRegistra, "Applica modifiche")
        Me.btnRegistra.UseVisualStyleBackColor = False
        '
        'btnAnnulla
        '
        Me.btnAnnulla.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnAnnulla.Image = My.Resources.Resources._031a_pos
        Me.btnAnnulla.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnnulla.Location = New System.Drawing.Point(79, 375)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(70, 25)
        Me.btnAnnulla.TabIndex = 11
        Me.btnAnnulla.Text = "Annulla"
        Me.btnAnnulla.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnAnnulla, "Annulla modifiche")
        Me.btnAnnulla.UseVisualStyleBackColor = False
        '
        'btnStart
        '
        Me.btnStart.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnStart.Image = My.Resources.Resources._033a_pos
        Me.btnStart.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStart.Location = New System.Drawing.Point(155, 375)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(70, 25)
        Me.btnStart.TabIndex = 25
        Me.btnStart.Text = "Avvia"
        Me.btnStart.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnStart, "Avvia il servizio")
        Me.btnStart.UseVisualStyleBackColor = False
        '
        'btnStop
        '
        Me.btnStop.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnStop.Image = My.Resources.Resources._089a_pos
        Me.btnStop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStop.Location = New System.Drawing.Point(231, 375)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(70, 25)
        Me.btnStop.TabIndex = 24
        Me.btnStop.Text = "Arresta"
        Me.btnStop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnStop, "Arresta il servizo")
        Me.btnStop.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabConnessione)
        Me.TabControl1.Controls.Add(Me.TabEventi)
        Me.TabControl1.Controls.Add(Me.TabDramelia)
        Me.TabControl1.Controls.Add(Me.TabInterceptor)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabSB)
        Me.TabControl1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(-1, 2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(571, 370)
        Me.TabControl1.TabIndex = 7
        '
        'TabConnessione
        '
        Me.TabConnessione.BackColor = System.Drawing.SystemColors.Window
        Me.TabConnessione.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TabConnessione.Controls.Add(Me.GroupBox2)
        Me.TabConnessione.Controls.Add(Me.GroupBox1)
        Me.TabConnessione.Location = New System.Drawing.Point(4, 22)
        Me.TabConnessione.Name = "TabConnessione"
        Me.TabConnessione.Padding = New System.Windows.Forms.Padding(3)
        Me.TabConnessione.Size = New System.Drawing.Size(563, 344)
        Me.TabConnessione.TabIndex = 0
        Me.TabConnessione.Text = "Parametri di connessione"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GroupBox2.Controls.Add(Me.btnInfo)
        Me.GroupBox2.Controls.Add(Me.lstDatabaseName)
        Me.GroupBox2.Controls.Add(Me.btnRemove)
        Me.GroupBox2.Controls.Add(Me.btnAdd)
        Me.GroupBox2.Controls.Add(Me.txbDatabase)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 153)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(437, 172)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Database monitorati"
        '
        'btnInfo
        '
        Me.btnInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInfo.Image = My.Resources.Resources._019_pos
        Me.btnInfo.Location = New System.Drawing.Point(373, 111)
        Me.btnInfo.Name = "btnInfo"
        Me.btnInfo.Size = New System.Drawing.Size(40, 40)
        Me.btnInfo.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.btnInfo, "Test connessione database")
        Me.btnInfo.UseVisualStyleBackColor = True
        '
        'lstDatabaseName
        '
        Me.lstDatabaseName.BackColor = System.Drawing.SystemColors.Window
        Me.lstDatabaseName.HideSelection = False
        Me.lstDatabaseName.Location = New System.Drawing.Point(76, 53)
        Me.lstDatabaseName.Name = "lstDatabaseName"
        Me.lstDatabaseName.Size = New System.Drawing.Size(291, 100)
        Me.lstDatabaseName.TabIndex = 5
        Me.lstDatabaseName.UseCompatibleStateImageBehavior = False
        Me.lstDatabaseName.View = System.Windows.Forms.View.List
        '
        'btnRemove
        '
        Me.btnRemove.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemove.Image = My.Resources.Resources._073_pos
        Me.btnRemove.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnRemove.Location = New System.Drawing.Point(373, 65)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(40, 40)
        Me.btnRemove.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.btnRemove, "Rimuovi database")
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.Image = My.Resources.Resources._016_pos1
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnAdd.Location = New System.Drawing.Point(373, 19)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(40, 40)
        Me.btnAdd.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnAdd, "Aggiungi database")
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'txbDatabase
        '
        Me.txbDatabase.BackColor = System.Drawing.SystemColors.Window
        Me.txbDatabase.Location = New System.Drawing.Point(76, 19)
        Me.txbDatabase.Name = "txbDatabase"
        Me.txbDatabase.Size = New System.Drawing.Size(291, 22)
        Me.txbDatabase.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Database"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txbPassword)
        Me.GroupBox1.Controls.Add(Me.txbUtente)
        Me.GroupBox1.Controls.Add(Me.txbServer)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.PictureBox3)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(437, 141)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Server monitorato"
        '
        'txbPassword
        '
        Me.txbPassword.BackColor = System.Drawing.SystemColors.Window
        Me.txbPassword.Location = New System.Drawing.Point(77, 89)
        Me.txbPassword.Name = "txbPassword"
        Me.txbPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txbPassword.Size = New System.Drawing.Size(290, 22)
        Me.txbPassword.TabIndex = 2
        '
        'txbUtente
        '
        Me.txbUtente.BackColor = System.Drawing.SystemColors.Window
        Me.txbUtente.Location = New System.Drawing.Point(77, 62)
        Me.txbUtente.Name = "txbUtente"
        Me.txbUtente.Size = New System.Drawing.Size(290, 22)
        Me.txbUtente.TabIndex = 1
        '
        'txbServer
        '
        Me.txbServer.BackColor = System.Drawing.SystemColors.Window
        Me.txbServer.Location = New System.Drawing.Point(77, 34)
        Me.txbServer.Name = "txbServer"
        Me.txbServer.Size = New System.Drawing.Size(290, 22)
        Me.txbServer.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 89)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Password"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Utente SQL"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Server"
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox3.Image = My.Resources.Resources._071_pos
        Me.PictureBox3.Location = New System.Drawing.Point(373, 34)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Padding = New System.Windows.Forms.Padding(4)
        Me.PictureBox3.Size = New System.Drawing.Size(40, 32)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox3.TabIndex = 23
        Me.PictureBox3.TabStop = False
        '
        'TabEventi
        '
        Me.TabEventi.BackColor = System.Drawing.SystemColors.Window
        Me.TabEventi.Controls.Add(Me.GroupBox4)
        Me.TabEventi.Controls.Add(Me.GroupBox3)
        Me.TabEventi.Controls.Add(Me.GroupBox5)
        Me.TabEventi.Location = New System.Drawing.Point(4, 22)
        Me.TabEventi.Name = "TabEventi"
        Me.TabEventi.Padding = New System.Windows.Forms.Padding(3)
        Me.TabEventi.Size = New System.Drawing.Size(563, 344)
        Me.TabEventi.TabIndex = 1
        Me.TabEventi.Text = "Eventi"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox4.Controls.Add(Me.lblMin2)
        Me.GroupBox4.Controls.Add(Me.txbLastExecGroup)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.txbMinutesGroup)
        Me.GroupBox4.Controls.Add(Me.txbHoursGroup)
        Me.GroupBox4.Controls.Add(Me.txbIntGroup)
        Me.GroupBox4.Controls.Add(Me.rbtnDayGroup)
        Me.GroupBox4.Controls.Add(Me.rbtnIntGroup)
        Me.GroupBox4.Controls.Add(Me.rbtnDisableGroup)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 132)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(520, 120)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Notifiche raggruppate (solo per notifiche eventi)"
        '
        'lblMin2
        '
        Me.lblMin2.AutoSize = True
        Me.lblMin2.Location = New System.Drawing.Point(211, 61)
        Me.lblMin2.Name = "lblMin2"
        Me.lblMin2.Size = New System.Drawing.Size(32, 13)
        Me.lblMin2.TabIndex = 18
        Me.lblMin2.Text = "(min)"
        '
        'txbLastExecGroup
        '
        Me.txbLastExecGroup.Location = New System.Drawing.Point(307, 81)
        Me.txbLastExecGroup.Name = "txbLastExecGroup"
        Me.txbLastExecGroup.Size = New System.Drawing.Size(72, 22)
        Me.txbLastExecGroup.TabIndex = 17
        Me.txbLastExecGroup.Text = "GG/MM/AA"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(209, 85)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(93, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Ultima esecuzione"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(166, 80)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(15, 22)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = ":"
        '
        'txbMinutesGroup
        '
        Me.txbMinutesGroup.Location = New System.Drawing.Point(184, 82)
        Me.txbMinutesGroup.Name = "txbMinutesGroup"
        Me.txbMinutesGroup.Size = New System.Drawing.Size(24, 22)
        Me.txbMinutesGroup.TabIndex = 14
        Me.txbMinutesGroup.Text = "00"
        '
        'txbHoursGroup
        '
        Me.txbHoursGroup.Location = New System.Drawing.Point(141, 82)
        Me.txbHoursGroup.Name = "txbHoursGroup"
        Me.txbHoursGroup.Size = New System.Drawing.Size(24, 22)
        Me.txbHoursGroup.TabIndex = 13
        '
        'txbIntGroup
        '
        Me.txbIntGroup.Location = New System.Drawing.Point(141, 58)
        Me.txbIntGroup.Name = "txbIntGroup"
        Me.txbIntGroup.Size = New System.Drawing.Size(67, 22)
        Me.txbIntGroup.TabIndex = 12
        Me.txbIntGroup.Text = "1"
        '
        'rbtnDayGroup
        '
        Me.rbtnDayGroup.AutoSize = True
        Me.rbtnDayGroup.Location = New System.Drawing.Point(8, 82)
        Me.rbtnDayGroup.Name = "rbtnDayGroup"
        Me.rbtnDayGroup.Size = New System.Drawing.Size(130, 17)
        Me.rbtnDayGroup.TabIndex = 11
        Me.rbtnDayGroup.TabStop = True
        Me.rbtnDayGroup.Text = "Ogni giorno alle ore"
        Me.rbtnDayGroup.UseVisualStyleBackColor = True
        '
        'rbtnIntGroup
        '
        Me.rbtnIntGroup.AutoSize = True
        Me.rbtnIntGroup.Location = New System.Drawing.Point(8, 59)
        Me.rbtnIntGroup.Name = "rbtnIntGroup"
        Me.rbtnIntGroup.Size = New System.Drawing.Size(136, 17)
        Me.rbtnIntGroup.TabIndex = 10
        Me.rbtnIntGroup.TabStop = True
        Me.rbtnIntGroup.Text = "Intervallo di controllo"
        Me.rbtnIntGroup.UseVisualStyleBackColor = True
        '
        'rbtnDisableGroup
        '
        Me.rbtnDisableGroup.AutoSize = True
        Me.rbtnDisableGroup.Checked = True
        Me.rbtnDisableGroup.Location = New System.Drawing.Point(8, 36)
        Me.rbtnDisableGroup.Name = "rbtnDisableGroup"
        Me.rbtnDisableGroup.Size = New System.Drawing.Size(83, 17)
        Me.rbtnDisableGroup.TabIndex = 9
        Me.rbtnDisableGroup.TabStop = True
        Me.rbtnDisableGroup.Text = "Disabilitata"
        Me.rbtnDisableGroup.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblSec1)
        Me.GroupBox3.Controls.Add(Me.txbIntSingle2)
        Me.GroupBox3.Controls.Add(Me.lblMin1)
        Me.GroupBox3.Controls.Add(Me.txbLastExecSingle)
        Me.GroupBox3.Controls.Add(Me.PictureBox5)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.txbMinutesSingle)
        Me.GroupBox3.Controls.Add(Me.txbHoursSingle)
        Me.GroupBox3.Controls.Add(Me.txbIntSingle)
        Me.GroupBox3.Controls.Add(Me.rbtnDaySingle)
        Me.GroupBox3.Controls.Add(Me.rbtnIntSingle)
        Me.GroupBox3.Controls.Add(Me.rbtnDisableSingle)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(520, 120)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Notifiche singole / InterDoc / Workflow"
        '
        'lblSec1
        '
        Me.lblSec1.AutoSize = True
        Me.lblSec1.Location = New System.Drawing.Point(298, 55)
        Me.lblSec1.Name = "lblSec1"
        Me.lblSec1.Size = New System.Drawing.Size(29, 13)
        Me.lblSec1.TabIndex = 24
        Me.lblSec1.Text = "(sec)"
        '
        'txbIntSingle2
        '
        Me.txbIntSingle2.Location = New System.Drawing.Point(262, 52)
        Me.txbIntSingle2.Name = "txbIntSingle2"
        Me.txbIntSingle2.Size = New System.Drawing.Size(30, 22)
        Me.txbIntSingle2.TabIndex = 23
        Me.txbIntSingle2.Text = "0"
        '
        'lblMin1
        '
        Me.lblMin1.AutoSize = True
        Me.lblMin1.Location = New System.Drawing.Point(214, 55)
        Me.lblMin1.Name = "lblMin1"
        Me.lblMin1.Size = New System.Drawing.Size(32, 13)
        Me.lblMin1.TabIndex = 19
        Me.lblMin1.Text = "(min)"
        '
        'txbLastExecSingle
        '
        Me.txbLastExecSingle.Location = New System.Drawing.Point(307, 75)
        Me.txbLastExecSingle.Name = "txbLastExecSingle"
        Me.txbLastExecSingle.Size = New System.Drawing.Size(71, 22)
        Me.txbLastExecSingle.TabIndex = 8
        Me.txbLastExecSingle.Text = "GG/MM/AA"
        '
        'PictureBox5
        '
        Me.PictureBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox5.Image = My.Resources.Resources._066_pos
        Me.PictureBox5.Location = New System.Drawing.Point(481, 15)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox5.TabIndex = 22
        Me.PictureBox5.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(211, 80)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Ultima esecuzione"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(167, 74)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(15, 22)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = ":"
        '
        'txbMinutesSingle
        '
        Me.txbMinutesSingle.Location = New System.Drawing.Point(184, 75)
        Me.txbMinutesSingle.Name = "txbMinutesSingle"
        Me.txbMinutesSingle.Size = New System.Drawing.Size(24, 22)
        Me.txbMinutesSingle.TabIndex = 5
        Me.txbMinutesSingle.Text = "00"
        '
        'txbHoursSingle
        '
        Me.txbHoursSingle.Location = New System.Drawing.Point(141, 76)
        Me.txbHoursSingle.Name = "txbHoursSingle"
        Me.txbHoursSingle.Size = New System.Drawing.Size(24, 22)
        Me.txbHoursSingle.TabIndex = 4
        '
        'txbIntSingle
        '
        Me.txbIntSingle.Location = New System.Drawing.Point(141, 52)
        Me.txbIntSingle.Name = "txbIntSingle"
        Me.txbIntSingle.Size = New System.Drawing.Size(67, 22)
        Me.txbIntSingle.TabIndex = 3
        Me.txbIntSingle.Text = "1"
        '
        'rbtnDaySingle
        '
        Me.rbtnDaySingle.AutoSize = True
        Me.rbtnDaySingle.Location = New System.Drawing.Point(8, 78)
        Me.rbtnDaySingle.Name = "rbtnDaySingle"
        Me.rbtnDaySingle.Size = New System.Drawing.Size(130, 17)
        Me.rbtnDaySingle.TabIndex = 2
        Me.rbtnDaySingle.TabStop = True
        Me.rbtnDaySingle.Text = "Ogni giorno alle ore"
        Me.rbtnDaySingle.UseVisualStyleBackColor = True
        '
        'rbtnIntSingle
        '
        Me.rbtnIntSingle.AutoSize = True
        Me.rbtnIntSingle.Location = New System.Drawing.Point(8, 53)
        Me.rbtnIntSingle.Name = "rbtnIntSingle"
        Me.rbtnIntSingle.Size = New System.Drawing.Size(136, 17)
        Me.rbtnIntSingle.TabIndex = 1
        Me.rbtnIntSingle.TabStop = True
        Me.rbtnIntSingle.Text = "Intervallo di controllo"
        Me.rbtnIntSingle.UseVisualStyleBackColor = True
        '
        'rbtnDisableSingle
        '
        Me.rbtnDisableSingle.AutoSize = True
        Me.rbtnDisableSingle.Checked = True
        Me.rbtnDisableSingle.Location = New System.Drawing.Point(8, 30)
        Me.rbtnDisableSingle.Name = "rbtnDisableSingle"
        Me.rbtnDisableSingle.Size = New System.Drawing.Size(83, 17)
        Me.rbtnDisableSingle.TabIndex = 0
        Me.rbtnDisableSingle.TabStop = True
        Me.rbtnDisableSingle.Text = "Disabilitata"
        Me.rbtnDisableSingle.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox5.Controls.Add(Label29)
        Me.GroupBox5.Controls.Add(Me.chkDelFilesEventi)
        Me.GroupBox5.Controls.Add(Me.txtMesiToPreserveEventi)
        Me.GroupBox5.Controls.Add(Label28)
        Me.GroupBox5.Controls.Add(Me.btnOpenFileDialog)
        Me.GroupBox5.Controls.Add(Me.txbFilelog)
        Me.GroupBox5.Location = New System.Drawing.Point(5, 258)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(520, 78)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Cartella File di log"
        '
        'chkDelFilesEventi
        '
        Me.chkDelFilesEventi.AutoSize = True
        Me.chkDelFilesEventi.Location = New System.Drawing.Point(175, 52)
        Me.chkDelFilesEventi.Name = "chkDelFilesEventi"
        Me.chkDelFilesEventi.Size = New System.Drawing.Size(15, 14)
        Me.chkDelFilesEventi.TabIndex = 25
        Me.chkDelFilesEventi.UseVisualStyleBackColor = True
        '
        'txtMesiToPreserveEventi
        '
        Me.txtMesiToPreserveEventi.BackColor = System.Drawing.SystemColors.Window
        Me.txtMesiToPreserveEventi.Enabled = False
        Me.txtMesiToPreserveEventi.Location = New System.Drawing.Point(393, 48)
        Me.txtMesiToPreserveEventi.Name = "txtMesiToPreserveEventi"
        Me.txtMesiToPreserveEventi.Size = New System.Drawing.Size(37, 22)
        Me.txtMesiToPreserveEventi.TabIndex = 24
        '
        'btnOpenFileDialog
        '
        Me.btnOpenFileDialog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenFileDialog.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnOpenFileDialog.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOpenFileDialog.Image = My.Resources.Resources._005_pos1
        Me.btnOpenFileDialog.Location = New System.Drawing.Point(467, 22)
        Me.btnOpenFileDialog.Name = "btnOpenFileDialog"
        Me.btnOpenFileDialog.Size = New System.Drawing.Size(47, 22)
        Me.btnOpenFileDialog.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.btnOpenFileDialog, "Seleziona la cartella dei file di log")
        Me.btnOpenFileDialog.UseVisualStyleBackColor = True
        '
        'txbFilelog
        '
        Me.txbFilelog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txbFilelog.Location = New System.Drawing.Point(9, 24)
        Me.txbFilelog.Name = "txbFilelog"
        Me.txbFilelog.Size = New System.Drawing.Size(451, 22)
        Me.txbFilelog.TabIndex = 18
        '
        'TabDramelia
        '
        Me.TabDramelia.BackColor = System.Drawing.SystemColors.Window
        Me.TabDramelia.Controls.Add(Me.GroupBox9)
        Me.TabDramelia.Controls.Add(Me.GroupBoxAcqDramelia)
        Me.TabDramelia.Location = New System.Drawing.Point(4, 22)
        Me.TabDramelia.Name = "TabDramelia"
        Me.TabDramelia.Size = New System.Drawing.Size(563, 344)
        Me.TabDramelia.TabIndex = 4
        Me.TabDramelia.Text = "Dramelia"
        '
        'GroupBox9
        '
        Me.GroupBox9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox9.Controls.Add(Me.btnOpenFileDialogDramelia)
        Me.GroupBox9.Controls.Add(Me.txtLogDramelia)
        Me.GroupBox9.Location = New System.Drawing.Point(6, 162)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(520, 65)
        Me.GroupBox9.TabIndex = 3
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Cartella File di log"
        '
        'btnOpenFileDialogDramelia
        '
        Me.btnOpenFileDialogDramelia.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenFileDialogDramelia.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnOpenFileDialogDramelia.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOpenFileDialogDramelia.Image = My.Resources.Resources._005_pos1
        Me.btnOpenFileDialogDramelia.Location = New System.Drawing.Point(469, 24)
        Me.btnOpenFileDialogDramelia.Name = "btnOpenFileDialogDramelia"
        Me.btnOpenFileDialogDramelia.Size = New System.Drawing.Size(44, 22)
        Me.btnOpenFileDialogDramelia.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.btnOpenFileDialogDramelia, "Seleziona la cartella dei file di log")
        Me.btnOpenFileDialogDramelia.UseVisualStyleBackColor = True
        '
        'txtLogDramelia
        '
        Me.txtLogDramelia.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLogDramelia.BackColor = System.Drawing.SystemColors.Window
        Me.txtLogDramelia.Location = New System.Drawing.Point(9, 24)
        Me.txtLogDramelia.Name = "txtLogDramelia"
        Me.txtLogDramelia.Size = New System.Drawing.Size(450, 22)
        Me.txtLogDramelia.TabIndex = 18
        '
        'GroupBoxAcqDramelia
        '
        Me.GroupBoxAcqDramelia.Controls.Add(Me.btnTestAcqDramelia)
        Me.GroupBoxAcqDramelia.Controls.Add(Me.Label16)
        Me.GroupBoxAcqDramelia.Controls.Add(Me.txtLastExecAcqDramelia)
        Me.GroupBoxAcqDramelia.Controls.Add(Me.PictureBox2)
        Me.GroupBoxAcqDramelia.Controls.Add(Me.Label17)
        Me.GroupBoxAcqDramelia.Controls.Add(Me.Label18)
        Me.GroupBoxAcqDramelia.Controls.Add(Me.txtMinuteAcqDramelia)
        Me.GroupBoxAcqDramelia.Controls.Add(Me.txtHourAcqDramelia)
        Me.GroupBoxAcqDramelia.Controls.Add(Me.txtIntAcqDramelia)
        Me.GroupBoxAcqDramelia.Controls.Add(Me.rbtnDayAcqDramelia)
        Me.GroupBoxAcqDramelia.Controls.Add(Me.rbtnIntAcqDramelia)
        Me.GroupBoxAcqDramelia.Controls.Add(Me.rbtnDisableAcqDramelia)
        Me.GroupBoxAcqDramelia.Location = New System.Drawing.Point(6, 6)
        Me.GroupBoxAcqDramelia.Name = "GroupBoxAcqDramelia"
        Me.GroupBoxAcqDramelia.Size = New System.Drawing.Size(520, 150)
        Me.GroupBoxAcqDramelia.TabIndex = 1
        Me.GroupBoxAcqDramelia.TabStop = False
        Me.GroupBoxAcqDramelia.Text = "Acquisto e verifica"
        '
        'btnTestAcqDramelia
        '
        Me.btnTestAcqDramelia.Location = New System.Drawing.Point(469, 117)
        Me.btnTestAcqDramelia.Name = "btnTestAcqDramelia"
        Me.btnTestAcqDramelia.Size = New System.Drawing.Size(44, 25)
        Me.btnTestAcqDramelia.TabIndex = 23
        Me.btnTestAcqDramelia.Text = "Test"
        Me.btnTestAcqDramelia.UseVisualStyleBackColor = True
        Me.btnTestAcqDramelia.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(215, 70)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(32, 13)
        Me.Label16.TabIndex = 19
        Me.Label16.Text = "(min)"
        '
        'txtLastExecAcqDramelia
        '
        Me.txtLastExecAcqDramelia.BackColor = System.Drawing.SystemColors.Window
        Me.txtLastExecAcqDramelia.Location = New System.Drawing.Point(315, 93)
        Me.txtLastExecAcqDramelia.Name = "txtLastExecAcqDramelia"
        Me.txtLastExecAcqDramelia.Size = New System.Drawing.Size(71, 22)
        Me.txtLastExecAcqDramelia.TabIndex = 8
        Me.txtLastExecAcqDramelia.Text = "GG/MM/AA"
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox2.Image = My.Resources.Resources.dramelia_cs_logo
        Me.PictureBox2.Location = New System.Drawing.Point(384, 9)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(129, 48)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 22
        Me.PictureBox2.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(216, 97)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(93, 13)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "Ultima esecuzione"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(171, 91)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(15, 22)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = ":"
        '
        'txtMinuteAcqDramelia
        '
        Me.txtMinuteAcqDramelia.BackColor = System.Drawing.SystemColors.Window
        Me.txtMinuteAcqDramelia.Location = New System.Drawing.Point(189, 93)
        Me.txtMinuteAcqDramelia.Name = "txtMinuteAcqDramelia"
        Me.txtMinuteAcqDramelia.Size = New System.Drawing.Size(24, 22)
        Me.txtMinuteAcqDramelia.TabIndex = 5
        Me.txtMinuteAcqDramelia.Text = "00"
        '
        'txtHourAcqDramelia
        '
        Me.txtHourAcqDramelia.BackColor = System.Drawing.SystemColors.Window
        Me.txtHourAcqDramelia.Location = New System.Drawing.Point(146, 93)
        Me.txtHourAcqDramelia.Name = "txtHourAcqDramelia"
        Me.txtHourAcqDramelia.Size = New System.Drawing.Size(24, 22)
        Me.txtHourAcqDramelia.TabIndex = 4
        '
        'txtIntAcqDramelia
        '
        Me.txtIntAcqDramelia.BackColor = System.Drawing.SystemColors.Window
        Me.txtIntAcqDramelia.Location = New System.Drawing.Point(146, 67)
        Me.txtIntAcqDramelia.Name = "txtIntAcqDramelia"
        Me.txtIntAcqDramelia.Size = New System.Drawing.Size(67, 22)
        Me.txtIntAcqDramelia.TabIndex = 3
        Me.txtIntAcqDramelia.Text = "1"
        '
        'rbtnDayAcqDramelia
        '
        Me.rbtnDayAcqDramelia.AutoSize = True
        Me.rbtnDayAcqDramelia.Location = New System.Drawing.Point(8, 95)
        Me.rbtnDayAcqDramelia.Name = "rbtnDayAcqDramelia"
        Me.rbtnDayAcqDramelia.Size = New System.Drawing.Size(130, 17)
        Me.rbtnDayAcqDramelia.TabIndex = 2
        Me.rbtnDayAcqDramelia.TabStop = True
        Me.rbtnDayAcqDramelia.Text = "Ogni giorno alle ore"
        Me.rbtnDayAcqDramelia.UseVisualStyleBackColor = True
        '
        'rbtnIntAcqDramelia
        '
        Me.rbtnIntAcqDramelia.AutoSize = True
        Me.rbtnIntAcqDramelia.Location = New System.Drawing.Point(8, 68)
        Me.rbtnIntAcqDramelia.Name = "rbtnIntAcqDramelia"
        Me.rbtnIntAcqDramelia.Size = New System.Drawing.Size(136, 17)
        Me.rbtnIntAcqDramelia.TabIndex = 1
        Me.rbtnIntAcqDramelia.TabStop = True
        Me.rbtnIntAcqDramelia.Text = "Intervallo di controllo"
        Me.rbtnIntAcqDramelia.UseVisualStyleBackColor = True
        '
        'rbtnDisableAcqDramelia
        '
        Me.rbtnDisableAcqDramelia.AutoSize = True
        Me.rbtnDisableAcqDramelia.Checked = True
        Me.rbtnDisableAcqDramelia.Location = New System.Drawing.Point(8, 40)
        Me.rbtnDisableAcqDramelia.Name = "rbtnDisableAcqDramelia"
        Me.rbtnDisableAcqDramelia.Size = New System.Drawing.Size(83, 17)
        Me.rbtnDisableAcqDramelia.TabIndex = 0
        Me.rbtnDisableAcqDramelia.TabStop = True
        Me.rbtnDisableAcqDramelia.Text = "Disabilitata"
        Me.rbtnDisableAcqDramelia.UseVisualStyleBackColor = True
        '
        'TabInterceptor
        '
        Me.TabInterceptor.Controls.Add(Me.bntInterceptor)
        Me.TabInterceptor.Controls.Add(Me.GroupBox7)
        Me.TabInterceptor.Controls.Add(Me.GroupBox6)
        Me.TabInterceptor.Location = New System.Drawing.Point(4, 22)
        Me.TabInterceptor.Name = "TabInterceptor"
        Me.TabInterceptor.Size = New System.Drawing.Size(563, 344)
        Me.TabInterceptor.TabIndex = 2
        Me.TabInterceptor.Text = "Interceptor"
        Me.TabInterceptor.UseVisualStyleBackColor = True
        '
        'bntInterceptor
        '
        Me.bntInterceptor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bntInterceptor.Location = New System.Drawing.Point(6, 313)
        Me.bntInterceptor.Name = "bntInterceptor"
        Me.bntInterceptor.Size = New System.Drawing.Size(75, 25)
        Me.bntInterceptor.TabIndex = 25
        Me.bntInterceptor.Text = "Configura"
        Me.ToolTip1.SetToolTip(Me.bntInterceptor, "Applica modifiche")
        Me.bntInterceptor.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GroupBox7.Controls.Add(Me.grdElencoControllori)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 168)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(520, 142)
        Me.GroupBox7.TabIndex = 24
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Regole di intercettazione"
        '
        'grdElencoControllori
        '
        Me.grdElencoControllori.AllowUserToAddRows = False
        Me.grdElencoControllori.AllowUserToDeleteRows = False
        Me.grdElencoControllori.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdElencoControllori.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DescrizioneDataGridViewTextBoxColumn})
        Me.grdElencoControllori.Location = New System.Drawing.Point(6, 19)
        Me.grdElencoControllori.Name = "grdElencoControllori"
        Me.grdElencoControllori.ReadOnly = True
        Me.grdElencoControllori.RowHeadersWidth = 25
        Me.grdElencoControllori.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.grdElencoControllori.Size = New System.Drawing.Size(494, 106)
        Me.grdElencoControllori.TabIndex = 1
        '
        'DescrizioneDataGridViewTextBoxColumn
        '
        Me.DescrizioneDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DescrizioneDataGridViewTextBoxColumn.HeaderText = "Regola"
        Me.DescrizioneDataGridViewTextBoxColumn.Name = "DescrizioneDataGridViewTextBoxColumn"
        Me.DescrizioneDataGridViewTextBoxColumn.ReadOnly = True
        Me.DescrizioneDataGridViewTextBoxColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DescrizioneDataGridViewTextBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'GroupBox6
        '
        Me.GroupBox6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GroupBox6.Controls.Add(Me.txtFileLog)
        Me.GroupBox6.Controls.Add(Label11)
        Me.GroupBox6.Controls.Add(PercorsoDestinazioneLabel)
        Me.GroupBox6.Controls.Add(Label9)
        Me.GroupBox6.Controls.Add(Me.txtPercorsoTemporaneo)
        Me.GroupBox6.Controls.Add(Label10)
        Me.GroupBox6.Controls.Add(PercorsoTemporaneoLabel)
        Me.GroupBox6.Controls.Add(Me.chkDelFiles)
        Me.GroupBox6.Controls.Add(Me.txtPercorsoOrigine)
        Me.GroupBox6.Controls.Add(Me.txtMesiToPreserve)
        Me.GroupBox6.Controls.Add(PercorsoOrigineLabel)
        Me.GroupBox6.Controls.Add(Me.txtPercorsoDestinazione)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(520, 156)
        Me.GroupBox6.TabIndex = 23
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Definizione contesti"
        '
        'txtFileLog
        '
        Me.txtFileLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileLog.BackColor = System.Drawing.SystemColors.Window
        Me.txtFileLog.Location = New System.Drawing.Point(140, 104)
        Me.txtFileLog.Name = "txtFileLog"
        Me.txtFileLog.ReadOnly = True
        Me.txtFileLog.Size = New System.Drawing.Size(360, 22)
        Me.txtFileLog.TabIndex = 24
        '
        'txtPercorsoTemporaneo
        '
        Me.txtPercorsoTemporaneo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPercorsoTemporaneo.BackColor = System.Drawing.SystemColors.Window
        Me.txtPercorsoTemporaneo.Location = New System.Drawing.Point(140, 78)
        Me.txtPercorsoTemporaneo.Name = "txtPercorsoTemporaneo"
        Me.txtPercorsoTemporaneo.ReadOnly = True
        Me.txtPercorsoTemporaneo.Size = New System.Drawing.Size(360, 22)
        Me.txtPercorsoTemporaneo.TabIndex = 18
        '
        'chkDelFiles
        '
        Me.chkDelFiles.AutoSize = True
        Me.chkDelFiles.Enabled = False
        Me.chkDelFiles.Location = New System.Drawing.Point(140, 132)
        Me.chkDelFiles.Name = "chkDelFiles"
        Me.chkDelFiles.Size = New System.Drawing.Size(15, 14)
        Me.chkDelFiles.TabIndex = 20
        Me.chkDelFiles.UseVisualStyleBackColor = True
        '
        'txtPercorsoOrigine
        '
        Me.txtPercorsoOrigine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPercorsoOrigine.BackColor = System.Drawing.SystemColors.Window
        Me.txtPercorsoOrigine.Location = New System.Drawing.Point(140, 50)
        Me.txtPercorsoOrigine.Name = "txtPercorsoOrigine"
        Me.txtPercorsoOrigine.ReadOnly = True
        Me.txtPercorsoOrigine.Size = New System.Drawing.Size(360, 22)
        Me.txtPercorsoOrigine.TabIndex = 16
        '
        'txtMesiToPreserve
        '
        Me.txtMesiToPreserve.BackColor = System.Drawing.SystemColors.Window
        Me.txtMesiToPreserve.Location = New System.Drawing.Point(369, 130)
        Me.txtMesiToPreserve.Name = "txtMesiToPreserve"
        Me.txtMesiToPreserve.ReadOnly = True
        Me.txtMesiToPreserve.Size = New System.Drawing.Size(37, 22)
        Me.txtMesiToPreserve.TabIndex = 19
        '
        'txtPercorsoDestinazione
        '
        Me.txtPercorsoDestinazione.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPercorsoDestinazione.BackColor = System.Drawing.SystemColors.Window
        Me.txtPercorsoDestinazione.Location = New System.Drawing.Point(140, 22)
        Me.txtPercorsoDestinazione.Name = "txtPercorsoDestinazione"
        Me.txtPercorsoDestinazione.ReadOnly = True
        Me.txtPercorsoDestinazione.Size = New System.Drawing.Size(360, 22)
        Me.txtPercorsoDestinazione.TabIndex = 14
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox8)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(563, 344)
        Me.TabPage1.TabIndex = 3
        Me.TabPage1.Text = "Integrazione Team Portal"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox8.Controls.Add(Me.gbxTest)
        Me.GroupBox8.Controls.Add(Me.txtTPUrlEndPoint)
        Me.GroupBox8.Controls.Add(Me.Label12)
        Me.GroupBox8.Controls.Add(Me.cbxTPAbilitaNotifiche)
        Me.GroupBox8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox8.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(557, 338)
        Me.GroupBox8.TabIndex = 0
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Notifiche Team Portal"
        '
        'gbxTest
        '
        Me.gbxTest.Controls.Add(Me.btnTestDoTest)
        Me.gbxTest.Controls.Add(Me.txtTestReply)
        Me.gbxTest.Controls.Add(Me.Label15)
        Me.gbxTest.Controls.Add(Me.txtTestCorpo)
        Me.gbxTest.Controls.Add(Me.Label14)
        Me.gbxTest.Controls.Add(Me.txtTestOggetto)
        Me.gbxTest.Controls.Add(Me.Label13)
        Me.gbxTest.Controls.Add(Me.txtTestDest)
        Me.gbxTest.Controls.Add(Me.lblTestDest)
        Me.gbxTest.Controls.Add(Me.ShapeContainer1)
        Me.gbxTest.Location = New System.Drawing.Point(48, 102)
        Me.gbxTest.Name = "gbxTest"
        Me.gbxTest.Size = New System.Drawing.Size(506, 230)
        Me.gbxTest.TabIndex = 3
        Me.gbxTest.TabStop = False
        Me.gbxTest.Text = "TEST"
        '
        'btnTestDoTest
        '
        Me.btnTestDoTest.Location = New System.Drawing.Point(200, 134)
        Me.btnTestDoTest.Name = "btnTestDoTest"
        Me.btnTestDoTest.Size = New System.Drawing.Size(106, 23)
        Me.btnTestDoTest.TabIndex = 11
        Me.btnTestDoTest.Text = "TEST"
        Me.btnTestDoTest.UseVisualStyleBackColor = True
        '
        'txtTestReply
        '
        Me.txtTestReply.BackColor = System.Drawing.SystemColors.Window
        Me.txtTestReply.Location = New System.Drawing.Point(101, 163)
        Me.txtTestReply.Multiline = True
        Me.txtTestReply.Name = "txtTestReply"
        Me.txtTestReply.Size = New System.Drawing.Size(318, 56)
        Me.txtTestReply.TabIndex = 9
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(55, 180)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(35, 13)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "REPLY"
        '
        'txtTestCorpo
        '
        Me.txtTestCorpo.BackColor = System.Drawing.SystemColors.Window
        Me.txtTestCorpo.Location = New System.Drawing.Point(101, 90)
        Me.txtTestCorpo.Multiline = True
        Me.txtTestCorpo.Name = "txtTestCorpo"
        Me.txtTestCorpo.Size = New System.Drawing.Size(318, 37)
        Me.txtTestCorpo.TabIndex = 7
        Me.txtTestCorpo.Text = "test message body"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(60, 93)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(39, 13)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Corpo"
        '
        'txtTestOggetto
        '
        Me.txtTestOggetto.BackColor = System.Drawing.SystemColors.Window
        Me.txtTestOggetto.Location = New System.Drawing.Point(101, 54)
        Me.txtTestOggetto.Name = "txtTestOggetto"
        Me.txtTestOggetto.Size = New System.Drawing.Size(318, 22)
        Me.txtTestOggetto.TabIndex = 5
        Me.txtTestOggetto.Text = "test message"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(50, 57)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 13)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Oggetto"
        '
        'txtTestDest
        '
        Me.txtTestDest.BackColor = System.Drawing.SystemColors.Window
        Me.txtTestDest.Location = New System.Drawing.Point(101, 19)
        Me.txtTestDest.Name = "txtTestDest"
        Me.txtTestDest.Size = New System.Drawing.Size(318, 22)
        Me.txtTestDest.TabIndex = 3
        Me.txtTestDest.Text = "admin"
        '
        'lblTestDest
        '
        Me.lblTestDest.AutoSize = True
        Me.lblTestDest.Location = New System.Drawing.Point(32, 22)
        Me.lblTestDest.Name = "lblTestDest"
        Me.lblTestDest.Size = New System.Drawing.Size(70, 13)
        Me.lblTestDest.TabIndex = 4
        Me.lblTestDest.Text = "Destinatario"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(3, 18)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.ovlTestShape})
        Me.ShapeContainer1.Size = New System.Drawing.Size(500, 209)
        Me.ShapeContainer1.TabIndex = 12
        Me.ShapeContainer1.TabStop = False
        '
        'ovlTestShape
        '
        Me.ovlTestShape.BackColor = System.Drawing.Color.Silver
        Me.ovlTestShape.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.ovlTestShape.Location = New System.Drawing.Point(391, 118)
        Me.ovlTestShape.Name = "ovlTestShape"
        Me.ovlTestShape.Size = New System.Drawing.Size(21, 21)
        '
        'txtTPUrlEndPoint
        '
        Me.txtTPUrlEndPoint.Location = New System.Drawing.Point(132, 59)
        Me.txtTPUrlEndPoint.Name = "txtTPUrlEndPoint"
        Me.txtTPUrlEndPoint.Size = New System.Drawing.Size(419, 22)
        Me.txtTPUrlEndPoint.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(45, 66)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "URL EndPoint"
        '
        'cbxTPAbilitaNotifiche
        '
        Me.cbxTPAbilitaNotifiche.AutoSize = True
        Me.cbxTPAbilitaNotifiche.Location = New System.Drawing.Point(23, 30)
        Me.cbxTPAbilitaNotifiche.Name = "cbxTPAbilitaNotifiche"
        Me.cbxTPAbilitaNotifiche.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cbxTPAbilitaNotifiche.Size = New System.Drawing.Size(108, 17)
        Me.cbxTPAbilitaNotifiche.TabIndex = 0
        Me.cbxTPAbilitaNotifiche.Text = "Abilita notifiche"
        Me.cbxTPAbilitaNotifiche.UseVisualStyleBackColor = True
        '
        'TabSB
        '
        Me.TabSB.BackColor = System.Drawing.SystemColors.Window
        Me.TabSB.Controls.Add(Me.GroupBox12)
        Me.TabSB.Controls.Add(Me.GroupBox10)
        Me.TabSB.Controls.Add(Me.GroupBox11)
        Me.TabSB.Location = New System.Drawing.Point(4, 22)
        Me.TabSB.Name = "TabSB"
        Me.TabSB.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSB.Size = New System.Drawing.Size(563, 344)
        Me.TabSB.TabIndex = 5
        Me.TabSB.Text = "ServiceBus"
        '
        'GroupBox12
        '
        Me.GroupBox12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox12.Controls.Add(Me.SBLogFolderBtn)
        Me.GroupBox12.Controls.Add(Me.SBLogFolderTxt)
        Me.GroupBox12.Location = New System.Drawing.Point(6, 297)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(551, 41)
        Me.GroupBox12.TabIndex = 4
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Cartella File di log"
        '
        'SBLogFolderBtn
        '
        Me.SBLogFolderBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SBLogFolderBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.SBLogFolderBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SBLogFolderBtn.Image = My.Resources.Resources._005_pos1
        Me.SBLogFolderBtn.Location = New System.Drawing.Point(489, 14)
        Me.SBLogFolderBtn.Name = "SBLogFolderBtn"
        Me.SBLogFolderBtn.Size = New System.Drawing.Size(56, 24)
        Me.SBLogFolderBtn.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.SBLogFolderBtn, "Seleziona la cartella dei file di log")
        Me.SBLogFolderBtn.UseVisualStyleBackColor = True
        '
        'SBLogFolderTxt
        '
        Me.SBLogFolderTxt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SBLogFolderTxt.BackColor = System.Drawing.SystemColors.Window
        Me.SBLogFolderTxt.Location = New System.Drawing.Point(9, 16)
        Me.SBLogFolderTxt.Name = "SBLogFolderTxt"
        Me.SBLogFolderTxt.Size = New System.Drawing.Size(474, 22)
        Me.SBLogFolderTxt.TabIndex = 18
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label23)
        Me.GroupBox10.Controls.Add(Me.SBUltimaEsecTxt)
        Me.GroupBox10.Controls.Add(Me.Label24)
        Me.GroupBox10.Controls.Add(Me.Label25)
        Me.GroupBox10.Controls.Add(Me.SBOgniGiornoMinTxt)
        Me.GroupBox10.Controls.Add(Me.SBOgniGiornoOreTxt)
        Me.GroupBox10.Controls.Add(Me.SBOgniMinutiTxt)
        Me.GroupBox10.Controls.Add(Me.SBOgniGiornoRb)
        Me.GroupBox10.Controls.Add(Me.SBOgniMinRb)
        Me.GroupBox10.Controls.Add(Me.SBDisabilitataRB)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 203)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(551, 88)
        Me.GroupBox10.TabIndex = 3
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Pianificazione"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(219, 39)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(32, 13)
        Me.Label23.TabIndex = 19
        Me.Label23.Text = "(min)"
        '
        'SBUltimaEsecTxt
        '
        Me.SBUltimaEsecTxt.BackColor = System.Drawing.SystemColors.Window
        Me.SBUltimaEsecTxt.Location = New System.Drawing.Point(310, 59)
        Me.SBUltimaEsecTxt.Name = "SBUltimaEsecTxt"
        Me.SBUltimaEsecTxt.Size = New System.Drawing.Size(71, 22)
        Me.SBUltimaEsecTxt.TabIndex = 8
        Me.SBUltimaEsecTxt.Text = "GG/MM/AA"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(211, 63)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(93, 13)
        Me.Label24.TabIndex = 7
        Me.Label24.Text = "Ultima esecuzione"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(167, 57)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(15, 22)
        Me.Label25.TabIndex = 6
        Me.Label25.Text = ":"
        '
        'SBOgniGiornoMinTxt
        '
        Me.SBOgniGiornoMinTxt.BackColor = System.Drawing.SystemColors.Window
        Me.SBOgniGiornoMinTxt.Location = New System.Drawing.Point(184, 58)
        Me.SBOgniGiornoMinTxt.Name = "SBOgniGiornoMinTxt"
        Me.SBOgniGiornoMinTxt.Size = New System.Drawing.Size(24, 22)
        Me.SBOgniGiornoMinTxt.TabIndex = 5
        Me.SBOgniGiornoMinTxt.Text = "00"
        '
        'SBOgniGiornoOreTxt
        '
        Me.SBOgniGiornoOreTxt.BackColor = System.Drawing.SystemColors.Window
        Me.SBOgniGiornoOreTxt.Location = New System.Drawing.Point(141, 58)
        Me.SBOgniGiornoOreTxt.Name = "SBOgniGiornoOreTxt"
        Me.SBOgniGiornoOreTxt.Size = New System.Drawing.Size(24, 22)
        Me.SBOgniGiornoOreTxt.TabIndex = 4
        Me.SBOgniGiornoOreTxt.Text = "00"
        '
        'SBOgniMinutiTxt
        '
        Me.SBOgniMinutiTxt.BackColor = System.Drawing.SystemColors.Window
        Me.SBOgniMinutiTxt.Location = New System.Drawing.Point(141, 34)
        Me.SBOgniMinutiTxt.Name = "SBOgniMinutiTxt"
        Me.SBOgniMinutiTxt.Size = New System.Drawing.Size(67, 22)
        Me.SBOgniMinutiTxt.TabIndex = 3
        Me.SBOgniMinutiTxt.Text = "1"
        '
        'SBOgniGiornoRb
        '
        Me.SBOgniGiornoRb.AutoSize = True
        Me.SBOgniGiornoRb.Location = New System.Drawing.Point(8, 59)
        Me.SBOgniGiornoRb.Name = "SBOgniGiornoRb"
        Me.SBOgniGiornoRb.Size = New System.Drawing.Size(130, 17)
        Me.SBOgniGiornoRb.TabIndex = 2
        Me.SBOgniGiornoRb.TabStop = True
        Me.SBOgniGiornoRb.Text = "Ogni giorno alle ore"
        Me.SBOgniGiornoRb.UseVisualStyleBackColor = True
        '
        'SBOgniMinRb
        '
        Me.SBOgniMinRb.AutoSize = True
        Me.SBOgniMinRb.Location = New System.Drawing.Point(8, 37)
        Me.SBOgniMinRb.Name = "SBOgniMinRb"
        Me.SBOgniMinRb.Size = New System.Drawing.Size(136, 17)
        Me.SBOgniMinRb.TabIndex = 1
        Me.SBOgniMinRb.TabStop = True
        Me.SBOgniMinRb.Text = "Intervallo di controllo"
        Me.SBOgniMinRb.UseVisualStyleBackColor = True
        '
        'SBDisabilitataRB
        '
        Me.SBDisabilitataRB.AutoSize = True
        Me.SBDisabilitataRB.Checked = True
        Me.SBDisabilitataRB.Location = New System.Drawing.Point(8, 17)
        Me.SBDisabilitataRB.Name = "SBDisabilitataRB"
        Me.SBDisabilitataRB.Size = New System.Drawing.Size(83, 17)
        Me.SBDisabilitataRB.TabIndex = 0
        Me.SBDisabilitataRB.TabStop = True
        Me.SBDisabilitataRB.Text = "Disabilitata"
        Me.SBDisabilitataRB.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox11.Controls.Add(Me.Label27)
        Me.GroupBox11.Controls.Add(Me.SBPasswordJalvotroTxt)
        Me.GroupBox11.Controls.Add(Me.Label26)
        Me.GroupBox11.Controls.Add(Me.SBUserJalvotroTxt)
        Me.GroupBox11.Controls.Add(Me.SBHelpBtn)
        Me.GroupBox11.Controls.Add(Me.SBList)
        Me.GroupBox11.Controls.Add(Me.SBRemoveBtn)
        Me.GroupBox11.Controls.Add(Me.SBAddBtn)
        Me.GroupBox11.Controls.Add(Me.SBDatabaseTxt)
        Me.GroupBox11.Controls.Add(Me.Label19)
        Me.GroupBox11.Controls.Add(Me.SBPasswordTxt)
        Me.GroupBox11.Controls.Add(Me.SBUserTxt)
        Me.GroupBox11.Controls.Add(Me.SBServerTxt)
        Me.GroupBox11.Controls.Add(Me.Label20)
        Me.GroupBox11.Controls.Add(Me.Label21)
        Me.GroupBox11.Controls.Add(Me.Label22)
        Me.GroupBox11.Location = New System.Drawing.Point(6, 9)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(551, 188)
        Me.GroupBox11.TabIndex = 2
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Server monitorati"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Location = New System.Drawing.Point(3, 165)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(97, 13)
        Me.Label27.TabIndex = 17
        Me.Label27.Text = "Password Jalvotro"
        '
        'SBPasswordJalvotroTxt
        '
        Me.SBPasswordJalvotroTxt.BackColor = System.Drawing.SystemColors.Window
        Me.SBPasswordJalvotroTxt.Location = New System.Drawing.Point(103, 156)
        Me.SBPasswordJalvotroTxt.Name = "SBPasswordJalvotroTxt"
        Me.SBPasswordJalvotroTxt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.SBPasswordJalvotroTxt.Size = New System.Drawing.Size(189, 22)
        Me.SBPasswordJalvotroTxt.TabIndex = 10
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(3, 138)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(71, 13)
        Me.Label26.TabIndex = 15
        Me.Label26.Text = "User Jalvotro"
        '
        'SBUserJalvotroTxt
        '
        Me.SBUserJalvotroTxt.BackColor = System.Drawing.SystemColors.Window
        Me.SBUserJalvotroTxt.Location = New System.Drawing.Point(103, 130)
        Me.SBUserJalvotroTxt.Name = "SBUserJalvotroTxt"
        Me.SBUserJalvotroTxt.Size = New System.Drawing.Size(189, 22)
        Me.SBUserJalvotroTxt.TabIndex = 9
        '
        'SBHelpBtn
        '
        Me.SBHelpBtn.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.SBHelpBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SBHelpBtn.Image = My.Resources.Resources._019_pos
        Me.SBHelpBtn.Location = New System.Drawing.Point(293, 139)
        Me.SBHelpBtn.Name = "SBHelpBtn"
        Me.SBHelpBtn.Size = New System.Drawing.Size(40, 40)
        Me.SBHelpBtn.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.SBHelpBtn, "Test connessione database")
        Me.SBHelpBtn.UseVisualStyleBackColor = False
        '
        'SBList
        '
        Me.SBList.BackColor = System.Drawing.SystemColors.Window
        Me.SBList.HideSelection = False
        Me.SBList.Location = New System.Drawing.Point(334, 26)
        Me.SBList.Name = "SBList"
        Me.SBList.Size = New System.Drawing.Size(211, 153)
        Me.SBList.TabIndex = 11
        Me.SBList.UseCompatibleStateImageBehavior = False
        Me.SBList.View = System.Windows.Forms.View.List
        '
        'SBRemoveBtn
        '
        Me.SBRemoveBtn.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.SBRemoveBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.SBRemoveBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SBRemoveBtn.Image = My.Resources.Resources._073_pos
        Me.SBRemoveBtn.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.SBRemoveBtn.Location = New System.Drawing.Point(293, 82)
        Me.SBRemoveBtn.Name = "SBRemoveBtn"
        Me.SBRemoveBtn.Size = New System.Drawing.Size(40, 40)
        Me.SBRemoveBtn.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.SBRemoveBtn, "Rimuovi database")
        Me.SBRemoveBtn.UseVisualStyleBackColor = False
        '
        'SBAddBtn
        '
        Me.SBAddBtn.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.SBAddBtn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.SBAddBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SBAddBtn.Image = My.Resources.Resources._016_pos1
        Me.SBAddBtn.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.SBAddBtn.Location = New System.Drawing.Point(293, 26)
        Me.SBAddBtn.Name = "SBAddBtn"
        Me.SBAddBtn.Size = New System.Drawing.Size(40, 40)
        Me.SBAddBtn.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.SBAddBtn, "Aggiungi database")
        Me.SBAddBtn.UseVisualStyleBackColor = False
        '
        'SBDatabaseTxt
        '
        Me.SBDatabaseTxt.BackColor = System.Drawing.SystemColors.Window
        Me.SBDatabaseTxt.Location = New System.Drawing.Point(103, 104)
        Me.SBDatabaseTxt.Name = "SBDatabaseTxt"
        Me.SBDatabaseTxt.Size = New System.Drawing.Size(189, 22)
        Me.SBDatabaseTxt.TabIndex = 8
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(4, 112)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(55, 13)
        Me.Label19.TabIndex = 9
        Me.Label19.Text = "Database"
        '
        'SBPasswordTxt
        '
        Me.SBPasswordTxt.BackColor = System.Drawing.SystemColors.Window
        Me.SBPasswordTxt.Location = New System.Drawing.Point(103, 78)
        Me.SBPasswordTxt.Name = "SBPasswordTxt"
        Me.SBPasswordTxt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.SBPasswordTxt.Size = New System.Drawing.Size(189, 22)
        Me.SBPasswordTxt.TabIndex = 2
        '
        'SBUserTxt
        '
        Me.SBUserTxt.BackColor = System.Drawing.SystemColors.Window
        Me.SBUserTxt.Location = New System.Drawing.Point(103, 52)
        Me.SBUserTxt.Name = "SBUserTxt"
        Me.SBUserTxt.Size = New System.Drawing.Size(189, 22)
        Me.SBUserTxt.TabIndex = 1
        '
        'SBServerTxt
        '
        Me.SBServerTxt.BackColor = System.Drawing.SystemColors.Window
        Me.SBServerTxt.Location = New System.Drawing.Point(103, 26)
        Me.SBServerTxt.Name = "SBServerTxt"
        Me.SBServerTxt.Size = New System.Drawing.Size(189, 22)
        Me.SBServerTxt.TabIndex = 0
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(3, 86)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(78, 13)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "Password SQL"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(4, 59)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(52, 13)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "User SQL"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(3, 32)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(38, 13)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Server"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.BackColor = System.Drawing.Color.White
        Me.RichTextBox1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(-1, -1)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox1.Size = New System.Drawing.Size(575, 441)
        Me.RichTextBox1.TabIndex = 2
        Me.RichTextBox1.Text = ""
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToOrderColumns = True
        Me.DataGridView2.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Gainsboro
        Me.DataGridView2.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(963, 76)
        Me.DataGridView2.TabIndex = 25
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Gainsboro
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(963, 76)
        Me.DataGridView1.TabIndex = 1
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 76)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(963, 26)
        Me.StatusBar1.TabIndex = 24
        '
        'cmnuDataGrid
        '
        Me.cmnuDataGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EliminaToolStripMenuItem1})
        Me.cmnuDataGrid.Name = "cmnuDataGrid"
        Me.cmnuDataGrid.Size = New System.Drawing.Size(114, 26)
        '
        'EliminaToolStripMenuItem1
        '
        Me.EliminaToolStripMenuItem1.Name = "EliminaToolStripMenuItem1"
        Me.EliminaToolStripMenuItem1.Size = New System.Drawing.Size(113, 22)
        Me.EliminaToolStripMenuItem1.Text = "Elimina"
        '
        'mnuLog
        '
        Me.mnuLog.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EliminaToolStripMenuItem, Me.EliminaTuttiTranneIlNodoSelezionatoToolStripMenuItem})
        Me.mnuLog.Name = "mnuLog"
        Me.mnuLog.Size = New System.Drawing.Size(266, 48)
        '
        'EliminaToolStripMenuItem
        '
        Me.EliminaToolStripMenuItem.Name = "EliminaToolStripMenuItem"
        Me.EliminaToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.EliminaToolStripMenuItem.Text = "Elimina"
        '
        'EliminaTuttiTranneIlNodoSelezionatoToolStripMenuItem
        '
        Me.EliminaTuttiTranneIlNodoSelezionatoToolStripMenuItem.Name = "EliminaTuttiTranneIlNodoSelezionatoToolStripMenuItem"
        Me.EliminaTuttiTranneIlNodoSelezionatoToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.EliminaTuttiTranneIlNodoSelezionatoToolStripMenuItem.Text = "Elimina tutti tranne il file selezionato"
        '
        'mnuDbase
        '
        Me.mnuDbase.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.mnuDbase.Name = "mnuLog"
        Me.mnuDbase.Size = New System.Drawing.Size(259, 26)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(258, 22)
        Me.ToolStripMenuItem1.Text = "Elimina notifiche elaborate/escluse"
        '
        'Panel_Banner
        '
        Me.Panel_Banner.BackgroundImage = My.Resources.Resources.testata_jalvotro_azzurro
        Me.Panel_Banner.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel_Banner.Controls.Add(Me.Pic_LogoBanner)
        Me.Panel_Banner.Controls.Add(Me.lblProduct)
        Me.Panel_Banner.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel_Banner.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Banner.Name = "Panel_Banner"
        Me.Panel_Banner.Size = New System.Drawing.Size(963, 55)
        Me.Panel_Banner.TabIndex = 25
        '
        'Pic_LogoBanner
        '
        Me.Pic_LogoBanner.BackColor = System.Drawing.Color.Transparent
        Me.Pic_LogoBanner.Dock = System.Windows.Forms.DockStyle.Right
        Me.Pic_LogoBanner.Image = My.Resources.Resources.SolraDex_bianco_temaazzurro
        Me.Pic_LogoBanner.Location = New System.Drawing.Point(763, 0)
        Me.Pic_LogoBanner.Name = "Pic_LogoBanner"
        Me.Pic_LogoBanner.Size = New System.Drawing.Size(200, 55)
        Me.Pic_LogoBanner.TabIndex = 25
        Me.Pic_LogoBanner.TabStop = False
        '
        'lblProduct
        '
        Me.lblProduct.AutoSize = True
        Me.lblProduct.BackColor = System.Drawing.Color.Transparent
        Me.lblProduct.Font = New System.Drawing.Font("Segoe UI", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProduct.ForeColor = System.Drawing.Color.White
        Me.lblProduct.Location = New System.Drawing.Point(12, 9)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(338, 40)
        Me.lblProduct.TabIndex = 24
        Me.lblProduct.Text = "Jalvotro Monitor Console"
        '
        'mnuConfigura
        '
        Me.mnuConfigura.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.modConf, Me.recConf})
        Me.mnuConfigura.Name = "mnuConfigura"
        Me.mnuConfigura.Size = New System.Drawing.Size(206, 48)
        '
        'modConf
        '
        Me.modConf.Name = "modConf"
        Me.modConf.Size = New System.Drawing.Size(205, 22)
        Me.modConf.Text = "Modifica configurazione"
        '
        'recConf
        '
        Me.recConf.Name = "recConf"
        Me.recConf.Size = New System.Drawing.Size(205, 22)
        Me.recConf.Text = "Recupera configurazione"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ClientSize = New System.Drawing.Size(963, 602)
        Me.Controls.Add(Me.Panel_Banner)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Jalvotro Monitor Console"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.mnuService.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.panelSettings.ResumeLayout(False)
        Me.panelSettings.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabConnessione.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabEventi.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.TabDramelia.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBoxAcqDramelia.ResumeLayout(False)
        Me.GroupBoxAcqDramelia.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabInterceptor.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.grdElencoControllori, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.gbxTest.ResumeLayout(False)
        Me.gbxTest.PerformLayout()
        Me.TabSB.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuDataGrid.ResumeLayout(False)
        Me.mnuLog.ResumeLayout(False)
        Me.mnuDbase.ResumeLayout(False)
        Me.Panel_Banner.ResumeLayout(False)
        Me.Panel_Banner.PerformLayout()
        CType(Me.Pic_LogoBanner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuConfigura.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
