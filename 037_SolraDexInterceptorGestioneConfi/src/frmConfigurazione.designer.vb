Imports System.ComponentModel
Imports System.Windows.Forms
Partial Class frmConfigurazione
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata utilizzando Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim PercorsoDestinazioneLabel As System.Windows.Forms.Label
        Dim PercorsoOrigineLabel As System.Windows.Forms.Label
        Dim PercorsoTemporaneoLabel As System.Windows.Forms.Label
        Dim RegolaLabel As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Dim Label4 As System.Windows.Forms.Label
        Dim NomeDbLabel As System.Windows.Forms.Label
        Dim ServerLabel As System.Windows.Forms.Label
        Dim UtenteSqlLabel As System.Windows.Forms.Label
        Dim SqlPasswordLabel As System.Windows.Forms.Label
        Dim Label5 As System.Windows.Forms.Label
        Dim Label6 As System.Windows.Forms.Label
        Dim Label7 As System.Windows.Forms.Label
        Dim Label8 As System.Windows.Forms.Label
        Dim Label1 As System.Windows.Forms.Label
        Dim FiltroLabel As System.Windows.Forms.Label
        Dim PercorsoLabel As System.Windows.Forms.Label
        Dim ModalitaRecuperoLabel As System.Windows.Forms.Label
        Dim TrattamentoLabel As System.Windows.Forms.Label
        Dim ConnessioneLabel As System.Windows.Forms.Label
        Dim Label2 As System.Windows.Forms.Label
        Dim Label9 As System.Windows.Forms.Label
        Dim Label10 As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigurazione))
        Me.cmdSave = New System.Windows.Forms.Button
        Me.ttip = New System.Windows.Forms.ToolTip(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.TabConfigurazione = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.cmdBrowseLog = New System.Windows.Forms.Button
        Me.txtFileLog = New System.Windows.Forms.TextBox
        Me.ConfigurazioneBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ChkDelFiles = New System.Windows.Forms.CheckBox
        Me.TxtMesiToPreserve = New System.Windows.Forms.TextBox
        Me.cmdBrowseTemp = New System.Windows.Forms.Button
        Me.cmdBrowseOrig = New System.Windows.Forms.Button
        Me.cmdBrowseDest = New System.Windows.Forms.Button
        Me.PercorsoDestinazioneTextBox = New System.Windows.Forms.TextBox
        Me.PercorsoOrigineTextBox = New System.Windows.Forms.TextBox
        Me.PercorsoTemporaneoTextBox = New System.Windows.Forms.TextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.ConnessioniBindingNavigator = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorAddNewItem = New System.Windows.Forms.ToolStripButton
        Me.ConnessioniBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel
        Me.BindingNavigatorDeleteItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ConnessioniBindingNavigatorSaveItem = New System.Windows.Forms.ToolStripButton
        Me.cmdTestConnection = New System.Windows.Forms.ToolStripButton
        Me.ConnessioniDataGridView = New System.Windows.Forms.DataGridView
        Me.CodiceDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ServerDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NomeDbDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UtenteSqlDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdCryptSqlPwd = New System.Windows.Forms.Button
        Me.SqlPasswordTextBox = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.CodiceTextBox = New System.Windows.Forms.TextBox
        Me.NomeDbTextBox = New System.Windows.Forms.TextBox
        Me.ServerTextBox = New System.Windows.Forms.TextBox
        Me.UtenteSqlTextBox = New System.Windows.Forms.TextBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.BindingNavigator1 = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorAddNewItem1 = New System.Windows.Forms.ToolStripButton
        Me.ElencoControlloriBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.BindingNavigatorCountItem1 = New System.Windows.Forms.ToolStripLabel
        Me.BindingNavigatorDeleteItem1 = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveFirstItem1 = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMovePreviousItem1 = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorPositionItem1 = New System.Windows.Forms.ToolStripTextBox
        Me.BindingNavigatorSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorMoveNextItem1 = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveLastItem1 = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.TabRegola = New System.Windows.Forms.TabControl
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lblOraPianificata = New System.Windows.Forms.Label
        Me.lblDataPianificata = New System.Windows.Forms.Label
        Me.dtpDataPianificata = New System.Windows.Forms.DateTimePicker
        Me.MinutoPianificatoTextBox = New System.Windows.Forms.TextBox
        Me.OraPianificataTextBox = New System.Windows.Forms.TextBox
        Me.DataPianificataTextBox = New System.Windows.Forms.TextBox
        Me.TrattamentoTextBox = New System.Windows.Forms.ComboBox
        Me.ConnessioneComboBox = New System.Windows.Forms.ComboBox
        Me.lbl2Punti = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.FiltroTextBox = New System.Windows.Forms.TextBox
        Me.PercorsoTextBox = New System.Windows.Forms.TextBox
        Me.StrutturaFileComboBox = New System.Windows.Forms.ComboBox
        Me.ModalitaRecuperoComboBox = New System.Windows.Forms.ComboBox
        Me.cmdBrowsePath = New System.Windows.Forms.Button
        Me.txtDescrizione = New System.Windows.Forms.TextBox
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.btnLkpTracciato = New System.Windows.Forms.Button
        Me.BindingNavigator2 = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorAddNewItem2 = New System.Windows.Forms.ToolStripButton
        Me.ProprietaTecnicheBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.BindingNavigatorCountItem2 = New System.Windows.Forms.ToolStripLabel
        Me.BindingNavigatorDeleteItem2 = New System.Windows.Forms.ToolStripButton
        Me.cmdCrypt = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorMoveFirstItem2 = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMovePreviousItem2 = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorPositionItem2 = New System.Windows.Forms.ToolStripTextBox
        Me.BindingNavigatorSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorMoveNextItem2 = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveLastItem2 = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.CodiceComboBox = New System.Windows.Forms.ComboBox
        Me.ProprietaTecnicheDataGridView = New System.Windows.Forms.DataGridView
        Me.Codice = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Valore = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CodiceDataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ValoreDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IsDirtyDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.IsSavingDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.IsLoadingDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.CollectionDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ValoreComboBox = New System.Windows.Forms.ComboBox
        Me.ValoreTextBox = New System.Windows.Forms.TextBox
        Me.ValoriAggiuntivi = New System.Windows.Forms.TabPage
        Me.BindingNavigator3 = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorAddNewItem3 = New System.Windows.Forms.ToolStripButton
        Me.ProprietaTipoControlloBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.BindingNavigatorCountItem3 = New System.Windows.Forms.ToolStripLabel
        Me.BindingNavigatorDeleteItem3 = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveFirstItem3 = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMovePreviousItem3 = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorPositionItem3 = New System.Windows.Forms.ToolStripTextBox
        Me.BindingNavigatorSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorMoveNextItem3 = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveLastItem3 = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.DescrizioneTextBox = New System.Windows.Forms.TextBox
        Me.CodiceComboBox1 = New System.Windows.Forms.ComboBox
        Me.ProprietaTipoControlloDataGridView = New System.Windows.Forms.DataGridView
        Me.CodiceDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ValoreDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ElencoControlloriDataGridView = New System.Windows.Forms.DataGridView
        Me.DescrizioneDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PercorsoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ModalitaRecuperoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.StrutturaFileDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.FiltroDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ConnessioneDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.Trattamento = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.DataGridViewComboBoxColumn1 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.DataGridViewComboBoxColumn2 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.DataGridViewComboBoxColumn3 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.DataGridViewComboBoxColumn4 = New System.Windows.Forms.DataGridViewComboBoxColumn
        PercorsoDestinazioneLabel = New System.Windows.Forms.Label
        PercorsoOrigineLabel = New System.Windows.Forms.Label
        PercorsoTemporaneoLabel = New System.Windows.Forms.Label
        RegolaLabel = New System.Windows.Forms.Label
        Label3 = New System.Windows.Forms.Label
        Label4 = New System.Windows.Forms.Label
        NomeDbLabel = New System.Windows.Forms.Label
        ServerLabel = New System.Windows.Forms.Label
        UtenteSqlLabel = New System.Windows.Forms.Label
        SqlPasswordLabel = New System.Windows.Forms.Label
        Label5 = New System.Windows.Forms.Label
        Label6 = New System.Windows.Forms.Label
        Label7 = New System.Windows.Forms.Label
        Label8 = New System.Windows.Forms.Label
        Label1 = New System.Windows.Forms.Label
        FiltroLabel = New System.Windows.Forms.Label
        PercorsoLabel = New System.Windows.Forms.Label
        ModalitaRecuperoLabel = New System.Windows.Forms.Label
        TrattamentoLabel = New System.Windows.Forms.Label
        ConnessioneLabel = New System.Windows.Forms.Label
        Label2 = New System.Windows.Forms.Label
        Label9 = New System.Windows.Forms.Label
        Label10 = New System.Windows.Forms.Label
        Me.TabConfigurazione.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.ConfigurazioneBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.ConnessioniBindingNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConnessioniBindingNavigator.SuspendLayout()
        CType(Me.ConnessioniBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConnessioniDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.BindingNavigator1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BindingNavigator1.SuspendLayout()
        CType(Me.ElencoControlloriBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabRegola.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        CType(Me.BindingNavigator2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BindingNavigator2.SuspendLayout()
        CType(Me.ProprietaTecnicheBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProprietaTecnicheDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ValoriAggiuntivi.SuspendLayout()
        CType(Me.BindingNavigator3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BindingNavigator3.SuspendLayout()
        CType(Me.ProprietaTipoControlloBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProprietaTipoControlloDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ElencoControlloriDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PercorsoDestinazioneLabel
        '
        PercorsoDestinazioneLabel.AutoSize = True
        PercorsoDestinazioneLabel.ForeColor = System.Drawing.Color.Navy
        PercorsoDestinazioneLabel.Location = New System.Drawing.Point(6, 15)
        PercorsoDestinazioneLabel.Name = "PercorsoDestinazioneLabel"
        PercorsoDestinazioneLabel.Size = New System.Drawing.Size(116, 13)
        PercorsoDestinazioneLabel.TabIndex = 0
        PercorsoDestinazioneLabel.Text = "Percorso Destinazione:"
        '
        'PercorsoOrigineLabel
        '
        PercorsoOrigineLabel.AutoSize = True
        PercorsoOrigineLabel.ForeColor = System.Drawing.Color.Navy
        PercorsoOrigineLabel.Location = New System.Drawing.Point(6, 43)
        PercorsoOrigineLabel.Name = "PercorsoOrigineLabel"
        PercorsoOrigineLabel.Size = New System.Drawing.Size(88, 13)
        PercorsoOrigineLabel.TabIndex = 3
        PercorsoOrigineLabel.Text = "Percorso Origine:"
        '
        'PercorsoTemporaneoLabel
        '
        PercorsoTemporaneoLabel.AutoSize = True
        PercorsoTemporaneoLabel.ForeColor = System.Drawing.Color.Navy
        PercorsoTemporaneoLabel.Location = New System.Drawing.Point(6, 71)
        PercorsoTemporaneoLabel.Name = "PercorsoTemporaneoLabel"
        PercorsoTemporaneoLabel.Size = New System.Drawing.Size(115, 13)
        PercorsoTemporaneoLabel.TabIndex = 6
        PercorsoTemporaneoLabel.Text = "Percorso Temporaneo:"
        '
        'RegolaLabel
        '
        RegolaLabel.AutoSize = True
        RegolaLabel.Location = New System.Drawing.Point(6, 12)
        RegolaLabel.Name = "RegolaLabel"
        RegolaLabel.Size = New System.Drawing.Size(67, 13)
        RegolaLabel.TabIndex = 0
        RegolaLabel.Text = "Identificativo"
        '
        'Label3
        '
        Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Label3.AutoSize = True
        Label3.Location = New System.Drawing.Point(28, 128)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(65, 13)
        Label3.TabIndex = 10
        Label3.Text = "Descrizione:"
        '
        'Label4
        '
        Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Label4.AutoSize = True
        Label4.ForeColor = System.Drawing.Color.Navy
        Label4.Location = New System.Drawing.Point(26, 24)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(67, 13)
        Label4.TabIndex = 0
        Label4.Text = "Identificativo"
        '
        'NomeDbLabel
        '
        NomeDbLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        NomeDbLabel.AutoSize = True
        NomeDbLabel.Location = New System.Drawing.Point(26, 76)
        NomeDbLabel.Name = "NomeDbLabel"
        NomeDbLabel.Size = New System.Drawing.Size(55, 13)
        NomeDbLabel.TabIndex = 4
        NomeDbLabel.Text = "Nome Db:"
        '
        'ServerLabel
        '
        ServerLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        ServerLabel.AutoSize = True
        ServerLabel.Location = New System.Drawing.Point(26, 50)
        ServerLabel.Name = "ServerLabel"
        ServerLabel.Size = New System.Drawing.Size(41, 13)
        ServerLabel.TabIndex = 2
        ServerLabel.Text = "Server:"
        '
        'UtenteSqlLabel
        '
        UtenteSqlLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        UtenteSqlLabel.AutoSize = True
        UtenteSqlLabel.Location = New System.Drawing.Point(26, 102)
        UtenteSqlLabel.Name = "UtenteSqlLabel"
        UtenteSqlLabel.Size = New System.Drawing.Size(60, 13)
        UtenteSqlLabel.TabIndex = 6
        UtenteSqlLabel.Text = "Utente Sql:"
        '
        'SqlPasswordLabel
        '
        SqlPasswordLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        SqlPasswordLabel.AutoSize = True
        SqlPasswordLabel.Location = New System.Drawing.Point(360, 102)
        SqlPasswordLabel.Name = "SqlPasswordLabel"
        SqlPasswordLabel.Size = New System.Drawing.Size(74, 13)
        SqlPasswordLabel.TabIndex = 8
        SqlPasswordLabel.Text = "Sql Password:"
        '
        'Label5
        '
        Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Label5.AutoSize = True
        Label5.Location = New System.Drawing.Point(8, 304)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(49, 13)
        Label5.TabIndex = 0
        Label5.Text = "Proprieta"
        '
        'Label6
        '
        Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Label6.AutoSize = True
        Label6.Location = New System.Drawing.Point(8, 331)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(37, 13)
        Label6.TabIndex = 2
        Label6.Text = "Valore"
        '
        'Label7
        '
        Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Label7.AutoSize = True
        Label7.Location = New System.Drawing.Point(8, 331)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(37, 13)
        Label7.TabIndex = 2
        Label7.Text = "Valore"
        '
        'Label8
        '
        Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Label8.AutoSize = True
        Label8.Location = New System.Drawing.Point(8, 304)
        Label8.Name = "Label8"
        Label8.Size = New System.Drawing.Size(40, 13)
        Label8.TabIndex = 0
        Label8.Text = "Codice"
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(12, 78)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(104, 13)
        Label1.TabIndex = 14
        Label1.Text = "Percorso / Nome file"
        '
        'FiltroLabel
        '
        FiltroLabel.AutoSize = True
        FiltroLabel.Location = New System.Drawing.Point(12, 105)
        FiltroLabel.Name = "FiltroLabel"
        FiltroLabel.Size = New System.Drawing.Size(92, 13)
        FiltroLabel.TabIndex = 16
        FiltroLabel.Text = "Filtro selezione file"
        '
        'PercorsoLabel
        '
        PercorsoLabel.AutoSize = True
        PercorsoLabel.Location = New System.Drawing.Point(12, 24)
        PercorsoLabel.Name = "PercorsoLabel"
        PercorsoLabel.Size = New System.Drawing.Size(92, 13)
        PercorsoLabel.TabIndex = 10
        PercorsoLabel.Text = "Modalità recupero"
        '
        'ModalitaRecuperoLabel
        '
        ModalitaRecuperoLabel.AutoSize = True
        ModalitaRecuperoLabel.Location = New System.Drawing.Point(12, 51)
        ModalitaRecuperoLabel.Name = "ModalitaRecuperoLabel"
        ModalitaRecuperoLabel.Size = New System.Drawing.Size(63, 13)
        ModalitaRecuperoLabel.TabIndex = 12
        ModalitaRecuperoLabel.Text = "Struttura file"
        '
        'TrattamentoLabel
        '
        TrattamentoLabel.AutoSize = True
        TrattamentoLabel.Location = New System.Drawing.Point(12, 51)
        TrattamentoLabel.Name = "TrattamentoLabel"
        TrattamentoLabel.Size = New System.Drawing.Size(64, 13)
        TrattamentoLabel.TabIndex = 23
        TrattamentoLabel.Text = "Trattamento"
        '
        'ConnessioneLabel
        '
        ConnessioneLabel.AutoSize = True
        ConnessioneLabel.Location = New System.Drawing.Point(12, 24)
        ConnessioneLabel.Name = "ConnessioneLabel"
        ConnessioneLabel.Size = New System.Drawing.Size(68, 13)
        ConnessioneLabel.TabIndex = 21
        ConnessioneLabel.Text = "Connessione"
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.ForeColor = System.Drawing.Color.Navy
        Label2.Location = New System.Drawing.Point(6, 125)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(106, 13)
        Label2.TabIndex = 11
        Label2.Text = "Cancella file trasferiti:"
        '
        'Label9
        '
        Label9.AutoSize = True
        Label9.ForeColor = System.Drawing.Color.Navy
        Label9.Location = New System.Drawing.Point(191, 126)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(153, 13)
        Label9.TabIndex = 12
        Label9.Text = "preserva file per periodo (mesi):"
        '
        'Label10
        '
        Label10.AutoSize = True
        Label10.ForeColor = System.Drawing.Color.Navy
        Label10.Location = New System.Drawing.Point(6, 100)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(103, 13)
        Label10.TabIndex = 13
        Label10.Text = "Percorso File di Log:"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdSave.Location = New System.Drawing.Point(640, 452)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(112, 25)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "Registra"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "Seleziona la cartella"
        Me.FolderBrowserDialog1.Tag = "Seleziona la cartella"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.CheckFileExists = False
        Me.OpenFileDialog1.DefaultExt = "txt"
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Tag = "Seleziona il file da controllare"
        Me.OpenFileDialog1.Title = "Seleziona il file da controllare"
        '
        'TabConfigurazione
        '
        Me.TabConfigurazione.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabConfigurazione.Controls.Add(Me.TabPage1)
        Me.TabConfigurazione.Controls.Add(Me.TabPage2)
        Me.TabConfigurazione.Controls.Add(Me.TabPage3)
        Me.TabConfigurazione.Location = New System.Drawing.Point(4, 5)
        Me.TabConfigurazione.Name = "TabConfigurazione"
        Me.TabConfigurazione.SelectedIndex = 0
        Me.TabConfigurazione.Size = New System.Drawing.Size(749, 441)
        Me.TabConfigurazione.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.Controls.Add(Me.cmdBrowseLog)
        Me.TabPage1.Controls.Add(Label10)
        Me.TabPage1.Controls.Add(Me.txtFileLog)
        Me.TabPage1.Controls.Add(Label9)
        Me.TabPage1.Controls.Add(Label2)
        Me.TabPage1.Controls.Add(Me.ChkDelFiles)
        Me.TabPage1.Controls.Add(Me.TxtMesiToPreserve)
        Me.TabPage1.Controls.Add(Me.cmdBrowseTemp)
        Me.TabPage1.Controls.Add(Me.cmdBrowseOrig)
        Me.TabPage1.Controls.Add(Me.cmdBrowseDest)
        Me.TabPage1.Controls.Add(PercorsoDestinazioneLabel)
        Me.TabPage1.Controls.Add(Me.PercorsoDestinazioneTextBox)
        Me.TabPage1.Controls.Add(PercorsoOrigineLabel)
        Me.TabPage1.Controls.Add(Me.PercorsoOrigineTextBox)
        Me.TabPage1.Controls.Add(PercorsoTemporaneoLabel)
        Me.TabPage1.Controls.Add(Me.PercorsoTemporaneoTextBox)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(741, 415)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Definizione contesti"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'cmdBrowseLog
        '
        Me.cmdBrowseLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBrowseLog.Image = CType(resources.GetObject("cmdBrowseLog.Image"), System.Drawing.Image)
        Me.cmdBrowseLog.Location = New System.Drawing.Point(699, 96)
        Me.cmdBrowseLog.Name = "cmdBrowseLog"
        Me.cmdBrowseLog.Size = New System.Drawing.Size(24, 20)
        Me.cmdBrowseLog.TabIndex = 15
        Me.cmdBrowseLog.Text = "..."
        Me.cmdBrowseLog.UseVisualStyleBackColor = True
        '
        'txtFileLog
        '
        Me.txtFileLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileLog.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ConfigurazioneBindingSource, "PercorsoFileLog", True))
        Me.txtFileLog.Location = New System.Drawing.Point(140, 96)
        Me.txtFileLog.Name = "txtFileLog"
        Me.txtFileLog.Size = New System.Drawing.Size(553, 20)
        Me.txtFileLog.TabIndex = 14
        '
        'ConfigurazioneBindingSource
        '
        Me.ConfigurazioneBindingSource.DataSource = GetType(SolraDex.Interceptor.PropertyCodes.Configurazione)
        '
        'ChkDelFiles
        '
        Me.ChkDelFiles.AutoSize = True
        Me.ChkDelFiles.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.ConfigurazioneBindingSource, "EliminaFileObsoleti", True))
        Me.ChkDelFiles.Location = New System.Drawing.Point(140, 125)
        Me.ChkDelFiles.Name = "ChkDelFiles"
        Me.ChkDelFiles.Size = New System.Drawing.Size(15, 14)
        Me.ChkDelFiles.TabIndex = 10
        Me.ChkDelFiles.UseVisualStyleBackColor = True
        '
        'TxtMesiToPreserve
        '
        Me.TxtMesiToPreserve.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ConfigurazioneBindingSource, "NumeroMesiEliminazionerecord", True))
        Me.TxtMesiToPreserve.Location = New System.Drawing.Point(372, 123)
        Me.TxtMesiToPreserve.Name = "TxtMesiToPreserve"
        Me.TxtMesiToPreserve.Size = New System.Drawing.Size(37, 20)
        Me.TxtMesiToPreserve.TabIndex = 9
        '
        'cmdBrowseTemp
        '
        Me.cmdBrowseTemp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBrowseTemp.Image = CType(resources.GetObject("cmdBrowseTemp.Image"), System.Drawing.Image)
        Me.cmdBrowseTemp.Location = New System.Drawing.Point(699, 68)
        Me.cmdBrowseTemp.Name = "cmdBrowseTemp"
        Me.cmdBrowseTemp.Size = New System.Drawing.Size(24, 20)
        Me.cmdBrowseTemp.TabIndex = 8
        Me.cmdBrowseTemp.Text = "..."
        Me.cmdBrowseTemp.UseVisualStyleBackColor = True
        '
        'cmdBrowseOrig
        '
        Me.cmdBrowseOrig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBrowseOrig.Image = CType(resources.GetObject("cmdBrowseOrig.Image"), System.Drawing.Image)
        Me.cmdBrowseOrig.Location = New System.Drawing.Point(699, 40)
        Me.cmdBrowseOrig.Name = "cmdBrowseOrig"
        Me.cmdBrowseOrig.Size = New System.Drawing.Size(24, 20)
        Me.cmdBrowseOrig.TabIndex = 5
        Me.cmdBrowseOrig.Text = "..."
        Me.cmdBrowseOrig.UseVisualStyleBackColor = True
        '
        'cmdBrowseDest
        '
        Me.cmdBrowseDest.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBrowseDest.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cmdBrowseDest.Image = CType(resources.GetObject("cmdBrowseDest.Image"), System.Drawing.Image)
        Me.cmdBrowseDest.Location = New System.Drawing.Point(699, 12)
        Me.cmdBrowseDest.Name = "cmdBrowseDest"
        Me.cmdBrowseDest.Size = New System.Drawing.Size(24, 20)
        Me.cmdBrowseDest.TabIndex = 2
        Me.cmdBrowseDest.Text = "..."
        Me.cmdBrowseDest.UseVisualStyleBackColor = True
        '
        'PercorsoDestinazioneTextBox
        '
        Me.PercorsoDestinazioneTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PercorsoDestinazioneTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ConfigurazioneBindingSource, "PercorsoDestinazione", True))
        Me.PercorsoDestinazioneTextBox.Location = New System.Drawing.Point(140, 12)
        Me.PercorsoDestinazioneTextBox.Name = "PercorsoDestinazioneTextBox"
        Me.PercorsoDestinazioneTextBox.Size = New System.Drawing.Size(553, 20)
        Me.PercorsoDestinazioneTextBox.TabIndex = 1
        '
        'PercorsoOrigineTextBox
        '
        Me.PercorsoOrigineTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PercorsoOrigineTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ConfigurazioneBindingSource, "PercorsoOrigine", True))
        Me.PercorsoOrigineTextBox.Location = New System.Drawing.Point(140, 40)
        Me.PercorsoOrigineTextBox.Name = "PercorsoOrigineTextBox"
        Me.PercorsoOrigineTextBox.Size = New System.Drawing.Size(553, 20)
        Me.PercorsoOrigineTextBox.TabIndex = 4
        '
        'PercorsoTemporaneoTextBox
        '
        Me.PercorsoTemporaneoTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PercorsoTemporaneoTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ConfigurazioneBindingSource, "PercorsoTemporaneo", True))
        Me.PercorsoTemporaneoTextBox.Location = New System.Drawing.Point(140, 68)
        Me.PercorsoTemporaneoTextBox.Name = "PercorsoTemporaneoTextBox"
        Me.PercorsoTemporaneoTextBox.Size = New System.Drawing.Size(553, 20)
        Me.PercorsoTemporaneoTextBox.TabIndex = 7
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Transparent
        Me.TabPage2.Controls.Add(Me.ConnessioniBindingNavigator)
        Me.TabPage2.Controls.Add(Me.ConnessioniDataGridView)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(741, 415)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Connessioni attive"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'ConnessioniBindingNavigator
        '
        Me.ConnessioniBindingNavigator.AddNewItem = Me.BindingNavigatorAddNewItem
        Me.ConnessioniBindingNavigator.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConnessioniBindingNavigator.BindingSource = Me.ConnessioniBindingSource
        Me.ConnessioniBindingNavigator.CountItem = Me.BindingNavigatorCountItem
        Me.ConnessioniBindingNavigator.DeleteItem = Me.BindingNavigatorDeleteItem
        Me.ConnessioniBindingNavigator.Dock = System.Windows.Forms.DockStyle.None
        Me.ConnessioniBindingNavigator.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ConnessioniBindingNavigator.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.BindingNavigatorAddNewItem, Me.BindingNavigatorDeleteItem, Me.ConnessioniBindingNavigatorSaveItem, Me.cmdTestConnection})
        Me.ConnessioniBindingNavigator.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ConnessioniBindingNavigator.Location = New System.Drawing.Point(368, 390)
        Me.ConnessioniBindingNavigator.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.ConnessioniBindingNavigator.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.ConnessioniBindingNavigator.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.ConnessioniBindingNavigator.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.ConnessioniBindingNavigator.Name = "ConnessioniBindingNavigator"
        Me.ConnessioniBindingNavigator.PositionItem = Me.BindingNavigatorPositionItem
        Me.ConnessioniBindingNavigator.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ConnessioniBindingNavigator.Size = New System.Drawing.Size(370, 25)
        Me.ConnessioniBindingNavigator.TabIndex = 2
        Me.ConnessioniBindingNavigator.Text = "BindingNavigator1"
        '
        'BindingNavigatorAddNewItem
        '
        Me.BindingNavigatorAddNewItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorAddNewItem.Image = CType(resources.GetObject("BindingNavigatorAddNewItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorAddNewItem.Name = "BindingNavigatorAddNewItem"
        Me.BindingNavigatorAddNewItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorAddNewItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorAddNewItem.Text = "Add new"
        '
        'ConnessioniBindingSource
        '
        Me.ConnessioniBindingSource.DataSource = GetType(SolraDex.Interceptor.PropertyCodes.Connessione)
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(35, 22)
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total number of items"
        '
        'BindingNavigatorDeleteItem
        '
        Me.BindingNavigatorDeleteItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorDeleteItem.Image = CType(resources.GetObject("BindingNavigatorDeleteItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorDeleteItem.Name = "BindingNavigatorDeleteItem"
        Me.BindingNavigatorDeleteItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorDeleteItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorDeleteItem.Text = "Delete"
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Move first"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "Move previous"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleName = "Position"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 21)
        Me.BindingNavigatorPositionItem.Text = "0"
        Me.BindingNavigatorPositionItem.ToolTipText = "Current position"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Move next"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "Move last"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ConnessioniBindingNavigatorSaveItem
        '
        Me.ConnessioniBindingNavigatorSaveItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ConnessioniBindingNavigatorSaveItem.Image = CType(resources.GetObject("ConnessioniBindingNavigatorSaveItem.Image"), System.Drawing.Image)
        Me.ConnessioniBindingNavigatorSaveItem.Name = "ConnessioniBindingNavigatorSaveItem"
        Me.ConnessioniBindingNavigatorSaveItem.Size = New System.Drawing.Size(23, 22)
        Me.ConnessioniBindingNavigatorSaveItem.Text = "Save Data"
        '
        'cmdTestConnection
        '
        Me.cmdTestConnection.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.cmdTestConnection.Image = CType(resources.GetObject("cmdTestConnection.Image"), System.Drawing.Image)
        Me.cmdTestConnection.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdTestConnection.Name = "cmdTestConnection"
        Me.cmdTestConnection.Size = New System.Drawing.Size(101, 22)
        Me.cmdTestConnection.Text = "Test connessione"
        '
        'ConnessioniDataGridView
        '
        Me.ConnessioniDataGridView.AllowUserToAddRows = False
        Me.ConnessioniDataGridView.AllowUserToDeleteRows = False
        Me.ConnessioniDataGridView.AllowUserToOrderColumns = True
        Me.ConnessioniDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConnessioniDataGridView.AutoGenerateColumns = False
        Me.ConnessioniDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodiceDataGridViewTextBoxColumn, Me.DataGridViewTextBoxColumn14, Me.ServerDataGridViewTextBoxColumn, Me.NomeDbDataGridViewTextBoxColumn, Me.UtenteSqlDataGridViewTextBoxColumn})
        Me.ConnessioniDataGridView.DataSource = Me.ConnessioniBindingSource
        Me.ConnessioniDataGridView.Location = New System.Drawing.Point(6, 6)
        Me.ConnessioniDataGridView.Name = "ConnessioniDataGridView"
        Me.ConnessioniDataGridView.ReadOnly = True
        Me.ConnessioniDataGridView.Size = New System.Drawing.Size(728, 225)
        Me.ConnessioniDataGridView.TabIndex = 0
        '
        'CodiceDataGridViewTextBoxColumn
        '
        Me.CodiceDataGridViewTextBoxColumn.DataPropertyName = "Codice"
        Me.CodiceDataGridViewTextBoxColumn.HeaderText = "Identificativo"
        Me.CodiceDataGridViewTextBoxColumn.Name = "CodiceDataGridViewTextBoxColumn"
        Me.CodiceDataGridViewTextBoxColumn.ReadOnly = True
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.DataPropertyName = "Descrizione"
        Me.DataGridViewTextBoxColumn14.HeaderText = "Descrizione estesa"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.Width = 200
        '
        'ServerDataGridViewTextBoxColumn
        '
        Me.ServerDataGridViewTextBoxColumn.DataPropertyName = "Server"
        Me.ServerDataGridViewTextBoxColumn.HeaderText = "Server"
        Me.ServerDataGridViewTextBoxColumn.Name = "ServerDataGridViewTextBoxColumn"
        Me.ServerDataGridViewTextBoxColumn.ReadOnly = True
        Me.ServerDataGridViewTextBoxColumn.Width = 120
        '
        'NomeDbDataGridViewTextBoxColumn
        '
        Me.NomeDbDataGridViewTextBoxColumn.DataPropertyName = "NomeDb"
        Me.NomeDbDataGridViewTextBoxColumn.HeaderText = "Nome base dati"
        Me.NomeDbDataGridViewTextBoxColumn.Name = "NomeDbDataGridViewTextBoxColumn"
        Me.NomeDbDataGridViewTextBoxColumn.ReadOnly = True
        Me.NomeDbDataGridViewTextBoxColumn.Width = 120
        '
        'UtenteSqlDataGridViewTextBoxColumn
        '
        Me.UtenteSqlDataGridViewTextBoxColumn.DataPropertyName = "UtenteSql"
        Me.UtenteSqlDataGridViewTextBoxColumn.HeaderText = "Utente sql"
        Me.UtenteSqlDataGridViewTextBoxColumn.Name = "UtenteSqlDataGridViewTextBoxColumn"
        Me.UtenteSqlDataGridViewTextBoxColumn.ReadOnly = True
        Me.UtenteSqlDataGridViewTextBoxColumn.Width = 120
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.cmdCryptSqlPwd)
        Me.GroupBox2.Controls.Add(SqlPasswordLabel)
        Me.GroupBox2.Controls.Add(Me.SqlPasswordTextBox)
        Me.GroupBox2.Controls.Add(Label3)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Label4)
        Me.GroupBox2.Controls.Add(Me.CodiceTextBox)
        Me.GroupBox2.Controls.Add(NomeDbLabel)
        Me.GroupBox2.Controls.Add(Me.NomeDbTextBox)
        Me.GroupBox2.Controls.Add(ServerLabel)
        Me.GroupBox2.Controls.Add(Me.ServerTextBox)
        Me.GroupBox2.Controls.Add(UtenteSqlLabel)
        Me.GroupBox2.Controls.Add(Me.UtenteSqlTextBox)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 229)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(728, 158)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'cmdCryptSqlPwd
        '
        Me.cmdCryptSqlPwd.CausesValidation = False
        Me.cmdCryptSqlPwd.Image = CType(resources.GetObject("cmdCryptSqlPwd.Image"), System.Drawing.Image)
        Me.cmdCryptSqlPwd.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdCryptSqlPwd.Location = New System.Drawing.Point(704, 97)
        Me.cmdCryptSqlPwd.Name = "cmdCryptSqlPwd"
        Me.cmdCryptSqlPwd.Size = New System.Drawing.Size(24, 23)
        Me.cmdCryptSqlPwd.TabIndex = 18
        Me.cmdCryptSqlPwd.Text = "..."
        Me.cmdCryptSqlPwd.UseVisualStyleBackColor = True
        Me.cmdCryptSqlPwd.Visible = False
        '
        'SqlPasswordTextBox
        '
        Me.SqlPasswordTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SqlPasswordTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ConnessioniBindingSource, "SqlPassword", True))
        Me.SqlPasswordTextBox.Location = New System.Drawing.Point(440, 99)
        Me.SqlPasswordTextBox.Name = "SqlPasswordTextBox"
        Me.SqlPasswordTextBox.Size = New System.Drawing.Size(260, 20)
        Me.SqlPasswordTextBox.TabIndex = 9
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ConnessioniBindingSource, "Descrizione", True))
        Me.TextBox1.Location = New System.Drawing.Point(106, 125)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(594, 20)
        Me.TextBox1.TabIndex = 11
        '
        'CodiceTextBox
        '
        Me.CodiceTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CodiceTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ConnessioniBindingSource, "Codice", True))
        Me.CodiceTextBox.Location = New System.Drawing.Point(106, 21)
        Me.CodiceTextBox.Name = "CodiceTextBox"
        Me.CodiceTextBox.Size = New System.Drawing.Size(226, 20)
        Me.CodiceTextBox.TabIndex = 1
        '
        'NomeDbTextBox
        '
        Me.NomeDbTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NomeDbTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ConnessioniBindingSource, "NomeDb", True))
        Me.NomeDbTextBox.Location = New System.Drawing.Point(106, 73)
        Me.NomeDbTextBox.Name = "NomeDbTextBox"
        Me.NomeDbTextBox.Size = New System.Drawing.Size(226, 20)
        Me.NomeDbTextBox.TabIndex = 5
        '
        'ServerTextBox
        '
        Me.ServerTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ServerTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ConnessioniBindingSource, "Server", True))
        Me.ServerTextBox.Location = New System.Drawing.Point(106, 47)
        Me.ServerTextBox.Name = "ServerTextBox"
        Me.ServerTextBox.Size = New System.Drawing.Size(226, 20)
        Me.ServerTextBox.TabIndex = 3
        '
        'UtenteSqlTextBox
        '
        Me.UtenteSqlTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UtenteSqlTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ConnessioniBindingSource, "UtenteSql", True))
        Me.UtenteSqlTextBox.Location = New System.Drawing.Point(106, 99)
        Me.UtenteSqlTextBox.Name = "UtenteSqlTextBox"
        Me.UtenteSqlTextBox.Size = New System.Drawing.Size(226, 20)
        Me.UtenteSqlTextBox.TabIndex = 7
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.BindingNavigator1)
        Me.TabPage3.Controls.Add(Me.TabRegola)
        Me.TabPage3.Controls.Add(Me.ElencoControlloriDataGridView)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(741, 415)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Regole di intercettazione"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'BindingNavigator1
        '
        Me.BindingNavigator1.AddNewItem = Me.BindingNavigatorAddNewItem1
        Me.BindingNavigator1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BindingNavigator1.AutoSize = False
        Me.BindingNavigator1.BindingSource = Me.ElencoControlloriBindingSource
        Me.BindingNavigator1.CountItem = Me.BindingNavigatorCountItem1
        Me.BindingNavigator1.DeleteItem = Me.BindingNavigatorDeleteItem1
        Me.BindingNavigator1.Dock = System.Windows.Forms.DockStyle.None
        Me.BindingNavigator1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.BindingNavigator1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem1, Me.BindingNavigatorMovePreviousItem1, Me.BindingNavigatorSeparator3, Me.BindingNavigatorPositionItem1, Me.BindingNavigatorCountItem1, Me.BindingNavigatorSeparator4, Me.BindingNavigatorMoveNextItem1, Me.BindingNavigatorMoveLastItem1, Me.BindingNavigatorSeparator5, Me.BindingNavigatorAddNewItem1, Me.BindingNavigatorDeleteItem1})
        Me.BindingNavigator1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.BindingNavigator1.Location = New System.Drawing.Point(0, 387)
        Me.BindingNavigator1.MoveFirstItem = Me.BindingNavigatorMoveFirstItem1
        Me.BindingNavigator1.MoveLastItem = Me.BindingNavigatorMoveLastItem1
        Me.BindingNavigator1.MoveNextItem = Me.BindingNavigatorMoveNextItem1
        Me.BindingNavigator1.MovePreviousItem = Me.BindingNavigatorMovePreviousItem1
        Me.BindingNavigator1.Name = "BindingNavigator1"
        Me.BindingNavigator1.PositionItem = Me.BindingNavigatorPositionItem1
        Me.BindingNavigator1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.BindingNavigator1.Size = New System.Drawing.Size(276, 25)
        Me.BindingNavigator1.TabIndex = 0
        Me.BindingNavigator1.Text = "BindingNavigator1"
        '
        'BindingNavigatorAddNewItem1
        '
        Me.BindingNavigatorAddNewItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorAddNewItem1.Image = CType(resources.GetObject("BindingNavigatorAddNewItem1.Image"), System.Drawing.Image)
        Me.BindingNavigatorAddNewItem1.Name = "BindingNavigatorAddNewItem1"
        Me.BindingNavigatorAddNewItem1.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorAddNewItem1.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorAddNewItem1.Text = "Add new"
        '
        'ElencoControlloriBindingSource
        '
        Me.ElencoControlloriBindingSource.DataMember = "ElencoControllori"
        Me.ElencoControlloriBindingSource.DataSource = Me.ConfigurazioneBindingSource
        '
        'BindingNavigatorCountItem1
        '
        Me.BindingNavigatorCountItem1.Name = "BindingNavigatorCountItem1"
        Me.BindingNavigatorCountItem1.Size = New System.Drawing.Size(35, 22)
        Me.BindingNavigatorCountItem1.Text = "of {0}"
        Me.BindingNavigatorCountItem1.ToolTipText = "Total number of items"
        '
        'BindingNavigatorDeleteItem1
        '
        Me.BindingNavigatorDeleteItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorDeleteItem1.Image = CType(resources.GetObject("BindingNavigatorDeleteItem1.Image"), System.Drawing.Image)
        Me.BindingNavigatorDeleteItem1.Name = "BindingNavigatorDeleteItem1"
        Me.BindingNavigatorDeleteItem1.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorDeleteItem1.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorDeleteItem1.Text = "Delete"
        '
        'BindingNavigatorMoveFirstItem1
        '
        Me.BindingNavigatorMoveFirstItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem1.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem1.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem1.Name = "BindingNavigatorMoveFirstItem1"
        Me.BindingNavigatorMoveFirstItem1.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem1.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem1.Text = "Move first"
        '
        'BindingNavigatorMovePreviousItem1
        '
        Me.BindingNavigatorMovePreviousItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem1.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem1.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem1.Name = "BindingNavigatorMovePreviousItem1"
        Me.BindingNavigatorMovePreviousItem1.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem1.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem1.Text = "Move previous"
        '
        'BindingNavigatorSeparator3
        '
        Me.BindingNavigatorSeparator3.Name = "BindingNavigatorSeparator3"
        Me.BindingNavigatorSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem1
        '
        Me.BindingNavigatorPositionItem1.AccessibleName = "Position"
        Me.BindingNavigatorPositionItem1.AutoSize = False
        Me.BindingNavigatorPositionItem1.Name = "BindingNavigatorPositionItem1"
        Me.BindingNavigatorPositionItem1.Size = New System.Drawing.Size(50, 21)
        Me.BindingNavigatorPositionItem1.Text = "0"
        Me.BindingNavigatorPositionItem1.ToolTipText = "Current position"
        '
        'BindingNavigatorSeparator4
        '
        Me.BindingNavigatorSeparator4.Name = "BindingNavigatorSeparator4"
        Me.BindingNavigatorSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem1
        '
        Me.BindingNavigatorMoveNextItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem1.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem1.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem1.Name = "BindingNavigatorMoveNextItem1"
        Me.BindingNavigatorMoveNextItem1.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem1.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem1.Text = "Move next"
        '
        'BindingNavigatorMoveLastItem1
        '
        Me.BindingNavigatorMoveLastItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem1.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem1.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem1.Name = "BindingNavigatorMoveLastItem1"
        Me.BindingNavigatorMoveLastItem1.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem1.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem1.Text = "Move last"
        '
        'BindingNavigatorSeparator5
        '
        Me.BindingNavigatorSeparator5.Name = "BindingNavigatorSeparator5"
        Me.BindingNavigatorSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'TabRegola
        '
        Me.TabRegola.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabRegola.Controls.Add(Me.TabPage4)
        Me.TabRegola.Controls.Add(Me.TabPage5)
        Me.TabRegola.Controls.Add(Me.ValoriAggiuntivi)
        Me.TabRegola.Location = New System.Drawing.Point(278, 6)
        Me.TabRegola.Name = "TabRegola"
        Me.TabRegola.SelectedIndex = 0
        Me.TabRegola.Size = New System.Drawing.Size(457, 406)
        Me.TabRegola.TabIndex = 0
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox3)
        Me.TabPage4.Controls.Add(Me.GroupBox1)
        Me.TabPage4.Controls.Add(RegolaLabel)
        Me.TabPage4.Controls.Add(Me.txtDescrizione)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(449, 380)
        Me.TabPage4.TabIndex = 0
        Me.TabPage4.Text = "Definizione regola"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblOraPianificata)
        Me.GroupBox3.Controls.Add(Me.lblDataPianificata)
        Me.GroupBox3.Controls.Add(Me.dtpDataPianificata)
        Me.GroupBox3.Controls.Add(Me.MinutoPianificatoTextBox)
        Me.GroupBox3.Controls.Add(Me.OraPianificataTextBox)
        Me.GroupBox3.Controls.Add(Me.DataPianificataTextBox)
        Me.GroupBox3.Controls.Add(TrattamentoLabel)
        Me.GroupBox3.Controls.Add(Me.TrattamentoTextBox)
        Me.GroupBox3.Controls.Add(ConnessioneLabel)
        Me.GroupBox3.Controls.Add(Me.ConnessioneComboBox)
        Me.GroupBox3.Controls.Add(Me.lbl2Punti)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 177)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(440, 139)
        Me.GroupBox3.TabIndex = 22
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Informazioni elaborazione di importazione o esportazione"
        '
        'lblOraPianificata
        '
        Me.lblOraPianificata.AutoSize = True
        Me.lblOraPianificata.Location = New System.Drawing.Point(12, 105)
        Me.lblOraPianificata.Name = "lblOraPianificata"
        Me.lblOraPianificata.Size = New System.Drawing.Size(75, 13)
        Me.lblOraPianificata.TabIndex = 27
        Me.lblOraPianificata.Text = "Ora pianificata"
        '
        'lblDataPianificata
        '
        Me.lblDataPianificata.AutoSize = True
        Me.lblDataPianificata.Location = New System.Drawing.Point(12, 78)
        Me.lblDataPianificata.Name = "lblDataPianificata"
        Me.lblDataPianificata.Size = New System.Drawing.Size(81, 13)
        Me.lblDataPianificata.TabIndex = 25
        Me.lblDataPianificata.Text = "Data pianificata"
        '
        'dtpDataPianificata
        '
        Me.dtpDataPianificata.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.ElencoControlloriBindingSource, "DataPianificata", True))
        Me.dtpDataPianificata.Location = New System.Drawing.Point(128, 74)
        Me.dtpDataPianificata.Name = "dtpDataPianificata"
        Me.dtpDataPianificata.Size = New System.Drawing.Size(180, 20)
        Me.dtpDataPianificata.TabIndex = 26
        Me.dtpDataPianificata.Value = New Date(2009, 11, 2, 0, 0, 0, 0)
        '
        'MinutoPianificatoTextBox
        '
        Me.MinutoPianificatoTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ElencoControlloriBindingSource, "MinutoPianificato", True))
        Me.MinutoPianificatoTextBox.Location = New System.Drawing.Point(171, 102)
        Me.MinutoPianificatoTextBox.Name = "MinutoPianificatoTextBox"
        Me.MinutoPianificatoTextBox.Size = New System.Drawing.Size(27, 20)
        Me.MinutoPianificatoTextBox.TabIndex = 29
        Me.MinutoPianificatoTextBox.Text = "0"
        '
        'OraPianificataTextBox
        '
        Me.OraPianificataTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ElencoControlloriBindingSource, "OraPianificata", True))
        Me.OraPianificataTextBox.Location = New System.Drawing.Point(128, 102)
        Me.OraPianificataTextBox.Name = "OraPianificataTextBox"
        Me.OraPianificataTextBox.Size = New System.Drawing.Size(27, 20)
        Me.OraPianificataTextBox.TabIndex = 28
        Me.OraPianificataTextBox.Text = "0"
        '
        'DataPianificataTextBox
        '
        Me.DataPianificataTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ElencoControlloriBindingSource, "DataPianificata", True))
        Me.DataPianificataTextBox.Location = New System.Drawing.Point(239, 102)
        Me.DataPianificataTextBox.Name = "DataPianificataTextBox"
        Me.DataPianificataTextBox.Size = New System.Drawing.Size(69, 20)
        Me.DataPianificataTextBox.TabIndex = 31
        Me.DataPianificataTextBox.Visible = False
        '
        'TrattamentoTextBox
        '
        Me.TrattamentoTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ElencoControlloriBindingSource, "Trattamento", True))
        Me.TrattamentoTextBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TrattamentoTextBox.FormattingEnabled = True
        Me.TrattamentoTextBox.Location = New System.Drawing.Point(128, 48)
        Me.TrattamentoTextBox.Name = "TrattamentoTextBox"
        Me.TrattamentoTextBox.Size = New System.Drawing.Size(180, 21)
        Me.TrattamentoTextBox.TabIndex = 24
        '
        'ConnessioneComboBox
        '
        Me.ConnessioneComboBox.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.ElencoControlloriBindingSource, "Connessione", True))
        Me.ConnessioneComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ConnessioneComboBox.FormattingEnabled = True
        Me.ConnessioneComboBox.Location = New System.Drawing.Point(128, 21)
        Me.ConnessioneComboBox.Name = "ConnessioneComboBox"
        Me.ConnessioneComboBox.Size = New System.Drawing.Size(300, 21)
        Me.ConnessioneComboBox.TabIndex = 22
        '
        'lbl2Punti
        '
        Me.lbl2Punti.AutoSize = True
        Me.lbl2Punti.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2Punti.Location = New System.Drawing.Point(158, 105)
        Me.lbl2Punti.Name = "lbl2Punti"
        Me.lbl2Punti.Size = New System.Drawing.Size(11, 13)
        Me.lbl2Punti.TabIndex = 30
        Me.lbl2Punti.Text = ":"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Label1)
        Me.GroupBox1.Controls.Add(FiltroLabel)
        Me.GroupBox1.Controls.Add(Me.FiltroTextBox)
        Me.GroupBox1.Controls.Add(PercorsoLabel)
        Me.GroupBox1.Controls.Add(Me.PercorsoTextBox)
        Me.GroupBox1.Controls.Add(Me.StrutturaFileComboBox)
        Me.GroupBox1.Controls.Add(ModalitaRecuperoLabel)
        Me.GroupBox1.Controls.Add(Me.ModalitaRecuperoComboBox)
        Me.GroupBox1.Controls.Add(Me.cmdBrowsePath)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 35)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(440, 136)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Intercettazione file"
        '
        'FiltroTextBox
        '
        Me.FiltroTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ElencoControlloriBindingSource, "Filtro", True))
        Me.FiltroTextBox.Location = New System.Drawing.Point(128, 102)
        Me.FiltroTextBox.Name = "FiltroTextBox"
        Me.FiltroTextBox.Size = New System.Drawing.Size(270, 20)
        Me.FiltroTextBox.TabIndex = 18
        '
        'PercorsoTextBox
        '
        Me.PercorsoTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ElencoControlloriBindingSource, "Percorso", True))
        Me.PercorsoTextBox.Location = New System.Drawing.Point(128, 75)
        Me.PercorsoTextBox.Name = "PercorsoTextBox"
        Me.PercorsoTextBox.Size = New System.Drawing.Size(270, 20)
        Me.PercorsoTextBox.TabIndex = 15
        '
        'StrutturaFileComboBox
        '
        Me.StrutturaFileComboBox.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.ElencoControlloriBindingSource, "StrutturaFile", True))
        Me.StrutturaFileComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StrutturaFileComboBox.FormattingEnabled = True
        Me.StrutturaFileComboBox.Location = New System.Drawing.Point(128, 48)
        Me.StrutturaFileComboBox.Name = "StrutturaFileComboBox"
        Me.StrutturaFileComboBox.Size = New System.Drawing.Size(180, 21)
        Me.StrutturaFileComboBox.TabIndex = 13
        '
        'ModalitaRecuperoComboBox
        '
        Me.ModalitaRecuperoComboBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ElencoControlloriBindingSource, "ModalitaRecupero", True))
        Me.ModalitaRecuperoComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ModalitaRecuperoComboBox.FormattingEnabled = True
        Me.ModalitaRecuperoComboBox.Location = New System.Drawing.Point(128, 21)
        Me.ModalitaRecuperoComboBox.Name = "ModalitaRecuperoComboBox"
        Me.ModalitaRecuperoComboBox.Size = New System.Drawing.Size(180, 21)
        Me.ModalitaRecuperoComboBox.TabIndex = 11
        '
        'cmdBrowsePath
        '
        Me.cmdBrowsePath.CausesValidation = False
        Me.cmdBrowsePath.Image = CType(resources.GetObject("cmdBrowsePath.Image"), System.Drawing.Image)
        Me.cmdBrowsePath.Location = New System.Drawing.Point(404, 75)
        Me.cmdBrowsePath.Name = "cmdBrowsePath"
        Me.cmdBrowsePath.Size = New System.Drawing.Size(24, 20)
        Me.cmdBrowsePath.TabIndex = 17
        Me.cmdBrowsePath.Text = "..."
        Me.cmdBrowsePath.UseVisualStyleBackColor = True
        '
        'txtDescrizione
        '
        Me.txtDescrizione.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ElencoControlloriBindingSource, "Descrizione", True))
        Me.txtDescrizione.Location = New System.Drawing.Point(79, 9)
        Me.txtDescrizione.Name = "txtDescrizione"
        Me.txtDescrizione.Size = New System.Drawing.Size(364, 20)
        Me.txtDescrizione.TabIndex = 1
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.btnLkpTracciato)
        Me.TabPage5.Controls.Add(Label6)
        Me.TabPage5.Controls.Add(Label5)
        Me.TabPage5.Controls.Add(Me.BindingNavigator2)
        Me.TabPage5.Controls.Add(Me.CodiceComboBox)
        Me.TabPage5.Controls.Add(Me.ProprietaTecnicheDataGridView)
        Me.TabPage5.Controls.Add(Me.ValoreComboBox)
        Me.TabPage5.Controls.Add(Me.ValoreTextBox)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(449, 380)
        Me.TabPage5.TabIndex = 1
        Me.TabPage5.Text = "Impostazioni di elaborazione"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'btnLkpTracciato
        '
        Me.btnLkpTracciato.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLkpTracciato.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.btnLkpTracciato.Location = New System.Drawing.Point(412, 328)
        Me.btnLkpTracciato.Name = "btnLkpTracciato"
        Me.btnLkpTracciato.Size = New System.Drawing.Size(24, 20)
        Me.btnLkpTracciato.TabIndex = 7
        Me.btnLkpTracciato.Text = "..."
        Me.btnLkpTracciato.UseVisualStyleBackColor = True
        '
        'BindingNavigator2
        '
        Me.BindingNavigator2.AddNewItem = Me.BindingNavigatorAddNewItem2
        Me.BindingNavigator2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BindingNavigator2.BindingSource = Me.ProprietaTecnicheBindingSource
        Me.BindingNavigator2.CountItem = Me.BindingNavigatorCountItem2
        Me.BindingNavigator2.DeleteItem = Me.BindingNavigatorDeleteItem2
        Me.BindingNavigator2.Dock = System.Windows.Forms.DockStyle.None
        Me.BindingNavigator2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.BindingNavigator2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdCrypt, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem2, Me.BindingNavigatorMovePreviousItem2, Me.BindingNavigatorSeparator6, Me.BindingNavigatorPositionItem2, Me.BindingNavigatorCountItem2, Me.BindingNavigatorSeparator7, Me.BindingNavigatorMoveNextItem2, Me.BindingNavigatorMoveLastItem2, Me.BindingNavigatorSeparator8, Me.BindingNavigatorAddNewItem2, Me.BindingNavigatorDeleteItem2})
        Me.BindingNavigator2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.BindingNavigator2.Location = New System.Drawing.Point(197, 352)
        Me.BindingNavigator2.MoveFirstItem = Me.BindingNavigatorMoveFirstItem2
        Me.BindingNavigator2.MoveLastItem = Me.BindingNavigatorMoveLastItem2
        Me.BindingNavigator2.MoveNextItem = Me.BindingNavigatorMoveNextItem2
        Me.BindingNavigator2.MovePreviousItem = Me.BindingNavigatorMovePreviousItem2
        Me.BindingNavigator2.Name = "BindingNavigator2"
        Me.BindingNavigator2.PositionItem = Me.BindingNavigatorPositionItem2
        Me.BindingNavigator2.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.BindingNavigator2.Size = New System.Drawing.Size(252, 25)
        Me.BindingNavigator2.TabIndex = 5
        Me.BindingNavigator2.Text = "15"
        '
        'BindingNavigatorAddNewItem2
        '
        Me.BindingNavigatorAddNewItem2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorAddNewItem2.Image = CType(resources.GetObject("BindingNavigatorAddNewItem2.Image"), System.Drawing.Image)
        Me.BindingNavigatorAddNewItem2.Name = "BindingNavigatorAddNewItem2"
        Me.BindingNavigatorAddNewItem2.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorAddNewItem2.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorAddNewItem2.Text = "Add new"
        '
        'ProprietaTecnicheBindingSource
        '
        Me.ProprietaTecnicheBindingSource.DataMember = "ProprietaTecniche"
        Me.ProprietaTecnicheBindingSource.DataSource = Me.ElencoControlloriBindingSource
        '
        'BindingNavigatorCountItem2
        '
        Me.BindingNavigatorCountItem2.Name = "BindingNavigatorCountItem2"
        Me.BindingNavigatorCountItem2.Size = New System.Drawing.Size(35, 22)
        Me.BindingNavigatorCountItem2.Text = "of {0}"
        Me.BindingNavigatorCountItem2.ToolTipText = "Total number of items"
        '
        'BindingNavigatorDeleteItem2
        '
        Me.BindingNavigatorDeleteItem2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorDeleteItem2.Image = CType(resources.GetObject("BindingNavigatorDeleteItem2.Image"), System.Drawing.Image)
        Me.BindingNavigatorDeleteItem2.Name = "BindingNavigatorDeleteItem2"
        Me.BindingNavigatorDeleteItem2.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorDeleteItem2.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorDeleteItem2.Text = "Delete"
        '
        'cmdCrypt
        '
        Me.cmdCrypt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdCrypt.Enabled = False
        Me.cmdCrypt.Image = CType(resources.GetObject("cmdCrypt.Image"), System.Drawing.Image)
        Me.cmdCrypt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdCrypt.Name = "cmdCrypt"
        Me.cmdCrypt.Size = New System.Drawing.Size(23, 22)
        Me.cmdCrypt.Text = "cmdCrypt"
        Me.cmdCrypt.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveFirstItem2
        '
        Me.BindingNavigatorMoveFirstItem2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem2.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem2.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem2.Name = "BindingNavigatorMoveFirstItem2"
        Me.BindingNavigatorMoveFirstItem2.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem2.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem2.Text = "Move first"
        '
        'BindingNavigatorMovePreviousItem2
        '
        Me.BindingNavigatorMovePreviousItem2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem2.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem2.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem2.Name = "BindingNavigatorMovePreviousItem2"
        Me.BindingNavigatorMovePreviousItem2.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem2.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem2.Text = "Move previous"
        '
        'BindingNavigatorSeparator6
        '
        Me.BindingNavigatorSeparator6.Name = "BindingNavigatorSeparator6"
        Me.BindingNavigatorSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem2
        '
        Me.BindingNavigatorPositionItem2.AccessibleName = "Position"
        Me.BindingNavigatorPositionItem2.AutoSize = False
        Me.BindingNavigatorPositionItem2.Name = "BindingNavigatorPositionItem2"
        Me.BindingNavigatorPositionItem2.Size = New System.Drawing.Size(50, 21)
        Me.BindingNavigatorPositionItem2.Text = "0"
        Me.BindingNavigatorPositionItem2.ToolTipText = "Current position"
        '
        'BindingNavigatorSeparator7
        '
        Me.BindingNavigatorSeparator7.Name = "BindingNavigatorSeparator7"
        Me.BindingNavigatorSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem2
        '
        Me.BindingNavigatorMoveNextItem2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem2.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem2.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem2.Name = "BindingNavigatorMoveNextItem2"
        Me.BindingNavigatorMoveNextItem2.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem2.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem2.Text = "Move next"
        '
        'BindingNavigatorMoveLastItem2
        '
        Me.BindingNavigatorMoveLastItem2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem2.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem2.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem2.Name = "BindingNavigatorMoveLastItem2"
        Me.BindingNavigatorMoveLastItem2.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem2.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem2.Text = "Move last"
        '
        'BindingNavigatorSeparator8
        '
        Me.BindingNavigatorSeparator8.Name = "BindingNavigatorSeparator8"
        Me.BindingNavigatorSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'CodiceComboBox
        '
        Me.CodiceComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CodiceComboBox.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.ProprietaTecnicheBindingSource, "Codice", True))
        Me.CodiceComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CodiceComboBox.FormattingEnabled = True
        Me.CodiceComboBox.Location = New System.Drawing.Point(73, 301)
        Me.CodiceComboBox.Name = "CodiceComboBox"
        Me.CodiceComboBox.Size = New System.Drawing.Size(333, 21)
        Me.CodiceComboBox.TabIndex = 1
        '
        'ProprietaTecnicheDataGridView
        '
        Me.ProprietaTecnicheDataGridView.AllowUserToAddRows = False
        Me.ProprietaTecnicheDataGridView.AllowUserToDeleteRows = False
        Me.ProprietaTecnicheDataGridView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ProprietaTecnicheDataGridView.AutoGenerateColumns = False
        Me.ProprietaTecnicheDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Codice, Me.Valore, Me.CodiceDataGridViewTextBoxColumn2, Me.ValoreDataGridViewTextBoxColumn1, Me.IsDirtyDataGridViewCheckBoxColumn, Me.IsSavingDataGridViewCheckBoxColumn, Me.IsLoadingDataGridViewCheckBoxColumn, Me.CollectionDataGridViewTextBoxColumn})
        Me.ProprietaTecnicheDataGridView.DataSource = Me.ProprietaTecnicheBindingSource
        Me.ProprietaTecnicheDataGridView.Location = New System.Drawing.Point(3, 3)
        Me.ProprietaTecnicheDataGridView.MultiSelect = False
        Me.ProprietaTecnicheDataGridView.Name = "ProprietaTecnicheDataGridView"
        Me.ProprietaTecnicheDataGridView.ReadOnly = True
        Me.ProprietaTecnicheDataGridView.RowHeadersWidth = 25
        Me.ProprietaTecnicheDataGridView.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ProprietaTecnicheDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.ProprietaTecnicheDataGridView.Size = New System.Drawing.Size(443, 292)
        Me.ProprietaTecnicheDataGridView.TabIndex = 6
        Me.ProprietaTecnicheDataGridView.TabStop = False
        '
        'Codice
        '
        Me.Codice.DataPropertyName = "Codice"
        Me.Codice.HeaderText = "Codice"
        Me.Codice.Name = "Codice"
        Me.Codice.ReadOnly = True
        Me.Codice.Width = 200
        '
        'Valore
        '
        Me.Valore.DataPropertyName = "Valore"
        Me.Valore.HeaderText = "Valore"
        Me.Valore.Name = "Valore"
        Me.Valore.ReadOnly = True
        Me.Valore.Width = 220
        '
        'CodiceDataGridViewTextBoxColumn2
        '
        Me.CodiceDataGridViewTextBoxColumn2.DataPropertyName = "Codice"
        Me.CodiceDataGridViewTextBoxColumn2.HeaderText = "Codice"
        Me.CodiceDataGridViewTextBoxColumn2.Name = "CodiceDataGridViewTextBoxColumn2"
        Me.CodiceDataGridViewTextBoxColumn2.ReadOnly = True
        Me.CodiceDataGridViewTextBoxColumn2.Visible = False
        '
        'ValoreDataGridViewTextBoxColumn1
        '
        Me.ValoreDataGridViewTextBoxColumn1.DataPropertyName = "Valore"
        Me.ValoreDataGridViewTextBoxColumn1.HeaderText = "Valore"
        Me.ValoreDataGridViewTextBoxColumn1.Name = "ValoreDataGridViewTextBoxColumn1"
        Me.ValoreDataGridViewTextBoxColumn1.ReadOnly = True
        Me.ValoreDataGridViewTextBoxColumn1.Visible = False
        '
        'IsDirtyDataGridViewCheckBoxColumn
        '
        Me.IsDirtyDataGridViewCheckBoxColumn.DataPropertyName = "IsDirty"
        Me.IsDirtyDataGridViewCheckBoxColumn.HeaderText = "IsDirty"
        Me.IsDirtyDataGridViewCheckBoxColumn.Name = "IsDirtyDataGridViewCheckBoxColumn"
        Me.IsDirtyDataGridViewCheckBoxColumn.ReadOnly = True
        Me.IsDirtyDataGridViewCheckBoxColumn.Visible = False
        '
        'IsSavingDataGridViewCheckBoxColumn
        '
        Me.IsSavingDataGridViewCheckBoxColumn.DataPropertyName = "IsSaving"
        Me.IsSavingDataGridViewCheckBoxColumn.HeaderText = "IsSaving"
        Me.IsSavingDataGridViewCheckBoxColumn.Name = "IsSavingDataGridViewCheckBoxColumn"
        Me.IsSavingDataGridViewCheckBoxColumn.ReadOnly = True
        Me.IsSavingDataGridViewCheckBoxColumn.Visible = False
        '
        'IsLoadingDataGridViewCheckBoxColumn
        '
        Me.IsLoadingDataGridViewCheckBoxColumn.DataPropertyName = "IsLoading"
        Me.IsLoadingDataGridViewCheckBoxColumn.HeaderText = "IsLoading"
        Me.IsLoadingDataGridViewCheckBoxColumn.Name = "IsLoadingDataGridViewCheckBoxColumn"
        Me.IsLoadingDataGridViewCheckBoxColumn.ReadOnly = True
        Me.IsLoadingDataGridViewCheckBoxColumn.Visible = False
        '
        'CollectionDataGridViewTextBoxColumn
        '
        Me.CollectionDataGridViewTextBoxColumn.DataPropertyName = "Collection"
        Me.CollectionDataGridViewTextBoxColumn.HeaderText = "Collection"
        Me.CollectionDataGridViewTextBoxColumn.Name = "CollectionDataGridViewTextBoxColumn"
        Me.CollectionDataGridViewTextBoxColumn.ReadOnly = True
        Me.CollectionDataGridViewTextBoxColumn.Visible = False
        '
        'ValoreComboBox
        '
        Me.ValoreComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ValoreComboBox.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.ProprietaTecnicheBindingSource, "Valore", True))
        Me.ValoreComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ValoreComboBox.FormattingEnabled = True
        Me.ValoreComboBox.Location = New System.Drawing.Point(73, 327)
        Me.ValoreComboBox.Name = "ValoreComboBox"
        Me.ValoreComboBox.Size = New System.Drawing.Size(333, 21)
        Me.ValoreComboBox.TabIndex = 4
        '
        'ValoreTextBox
        '
        Me.ValoreTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ValoreTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProprietaTecnicheBindingSource, "Valore", True))
        Me.ValoreTextBox.Location = New System.Drawing.Point(73, 328)
        Me.ValoreTextBox.Name = "ValoreTextBox"
        Me.ValoreTextBox.Size = New System.Drawing.Size(333, 20)
        Me.ValoreTextBox.TabIndex = 3
        '
        'ValoriAggiuntivi
        '
        Me.ValoriAggiuntivi.Controls.Add(Label8)
        Me.ValoriAggiuntivi.Controls.Add(Label7)
        Me.ValoriAggiuntivi.Controls.Add(Me.BindingNavigator3)
        Me.ValoriAggiuntivi.Controls.Add(Me.DescrizioneTextBox)
        Me.ValoriAggiuntivi.Controls.Add(Me.CodiceComboBox1)
        Me.ValoriAggiuntivi.Controls.Add(Me.ProprietaTipoControlloDataGridView)
        Me.ValoriAggiuntivi.Location = New System.Drawing.Point(4, 22)
        Me.ValoriAggiuntivi.Name = "ValoriAggiuntivi"
        Me.ValoriAggiuntivi.Padding = New System.Windows.Forms.Padding(3)
        Me.ValoriAggiuntivi.Size = New System.Drawing.Size(449, 380)
        Me.ValoriAggiuntivi.TabIndex = 2
        Me.ValoriAggiuntivi.Text = "Valori da attribuire"
        Me.ValoriAggiuntivi.UseVisualStyleBackColor = True
        '
        'BindingNavigator3
        '
        Me.BindingNavigator3.AddNewItem = Me.BindingNavigatorAddNewItem3
        Me.BindingNavigator3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BindingNavigator3.BindingSource = Me.ProprietaTipoControlloBindingSource
        Me.BindingNavigator3.CountItem = Me.BindingNavigatorCountItem3
        Me.BindingNavigator3.DeleteItem = Me.BindingNavigatorDeleteItem3
        Me.BindingNavigator3.Dock = System.Windows.Forms.DockStyle.None
        Me.BindingNavigator3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.BindingNavigator3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem3, Me.BindingNavigatorMovePreviousItem3, Me.BindingNavigatorSeparator9, Me.BindingNavigatorPositionItem3, Me.BindingNavigatorCountItem3, Me.BindingNavigatorSeparator10, Me.BindingNavigatorMoveNextItem3, Me.BindingNavigatorMoveLastItem3, Me.BindingNavigatorSeparator11, Me.BindingNavigatorAddNewItem3, Me.BindingNavigatorDeleteItem3})
        Me.BindingNavigator3.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.BindingNavigator3.Location = New System.Drawing.Point(204, 352)
        Me.BindingNavigator3.MoveFirstItem = Me.BindingNavigatorMoveFirstItem3
        Me.BindingNavigator3.MoveLastItem = Me.BindingNavigatorMoveLastItem3
        Me.BindingNavigator3.MoveNextItem = Me.BindingNavigatorMoveNextItem3
        Me.BindingNavigator3.MovePreviousItem = Me.BindingNavigatorMovePreviousItem3
        Me.BindingNavigator3.Name = "BindingNavigator3"
        Me.BindingNavigator3.PositionItem = Me.BindingNavigatorPositionItem3
        Me.BindingNavigator3.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.BindingNavigator3.Size = New System.Drawing.Size(246, 25)
        Me.BindingNavigator3.TabIndex = 4
        Me.BindingNavigator3.Text = "BindingNavigator3"
        '
        'BindingNavigatorAddNewItem3
        '
        Me.BindingNavigatorAddNewItem3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorAddNewItem3.Image = CType(resources.GetObject("BindingNavigatorAddNewItem3.Image"), System.Drawing.Image)
        Me.BindingNavigatorAddNewItem3.Name = "BindingNavigatorAddNewItem3"
        Me.BindingNavigatorAddNewItem3.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorAddNewItem3.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorAddNewItem3.Text = "Add new"
        '
        'ProprietaTipoControlloBindingSource
        '
        Me.ProprietaTipoControlloBindingSource.DataMember = "ProprietaTipoControllo"
        Me.ProprietaTipoControlloBindingSource.DataSource = Me.ElencoControlloriBindingSource
        '
        'BindingNavigatorCountItem3
        '
        Me.BindingNavigatorCountItem3.Name = "BindingNavigatorCountItem3"
        Me.BindingNavigatorCountItem3.Size = New System.Drawing.Size(35, 22)
        Me.BindingNavigatorCountItem3.Text = "of {0}"
        Me.BindingNavigatorCountItem3.ToolTipText = "Total number of items"
        '
        'BindingNavigatorDeleteItem3
        '
        Me.BindingNavigatorDeleteItem3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorDeleteItem3.Image = CType(resources.GetObject("BindingNavigatorDeleteItem3.Image"), System.Drawing.Image)
        Me.BindingNavigatorDeleteItem3.Name = "BindingNavigatorDeleteItem3"
        Me.BindingNavigatorDeleteItem3.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorDeleteItem3.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorDeleteItem3.Text = "Delete"
        '
        'BindingNavigatorMoveFirstItem3
        '
        Me.BindingNavigatorMoveFirstItem3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem3.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem3.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem3.Name = "BindingNavigatorMoveFirstItem3"
        Me.BindingNavigatorMoveFirstItem3.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem3.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem3.Text = "Move first"
        '
        'BindingNavigatorMovePreviousItem3
        '
        Me.BindingNavigatorMovePreviousItem3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem3.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem3.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem3.Name = "BindingNavigatorMovePreviousItem3"
        Me.BindingNavigatorMovePreviousItem3.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem3.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem3.Text = "Move previous"
        '
        'BindingNavigatorSeparator9
        '
        Me.BindingNavigatorSeparator9.Name = "BindingNavigatorSeparator9"
        Me.BindingNavigatorSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem3
        '
        Me.BindingNavigatorPositionItem3.AccessibleName = "Position"
        Me.BindingNavigatorPositionItem3.AutoSize = False
        Me.BindingNavigatorPositionItem3.Name = "BindingNavigatorPositionItem3"
        Me.BindingNavigatorPositionItem3.Size = New System.Drawing.Size(50, 21)
        Me.BindingNavigatorPositionItem3.Text = "0"
        Me.BindingNavigatorPositionItem3.ToolTipText = "Current position"
        '
        'BindingNavigatorSeparator10
        '
        Me.BindingNavigatorSeparator10.Name = "BindingNavigatorSeparator10"
        Me.BindingNavigatorSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem3
        '
        Me.BindingNavigatorMoveNextItem3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem3.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem3.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem3.Name = "BindingNavigatorMoveNextItem3"
        Me.BindingNavigatorMoveNextItem3.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem3.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem3.Text = "Move next"
        '
        'BindingNavigatorMoveLastItem3
        '
        Me.BindingNavigatorMoveLastItem3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem3.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem3.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem3.Name = "BindingNavigatorMoveLastItem3"
        Me.BindingNavigatorMoveLastItem3.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem3.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem3.Text = "Move last"
        '
        'BindingNavigatorSeparator11
        '
        Me.BindingNavigatorSeparator11.Name = "BindingNavigatorSeparator11"
        Me.BindingNavigatorSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'DescrizioneTextBox
        '
        Me.DescrizioneTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DescrizioneTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProprietaTipoControlloBindingSource, "Valore", True))
        Me.DescrizioneTextBox.Location = New System.Drawing.Point(73, 327)
        Me.DescrizioneTextBox.Name = "DescrizioneTextBox"
        Me.DescrizioneTextBox.Size = New System.Drawing.Size(333, 20)
        Me.DescrizioneTextBox.TabIndex = 3
        '
        'CodiceComboBox1
        '
        Me.CodiceComboBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CodiceComboBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ProprietaTipoControlloBindingSource, "Codice", True))
        Me.CodiceComboBox1.FormattingEnabled = True
        Me.CodiceComboBox1.Location = New System.Drawing.Point(73, 301)
        Me.CodiceComboBox1.Name = "CodiceComboBox1"
        Me.CodiceComboBox1.Size = New System.Drawing.Size(333, 21)
        Me.CodiceComboBox1.TabIndex = 1
        '
        'ProprietaTipoControlloDataGridView
        '
        Me.ProprietaTipoControlloDataGridView.AllowUserToAddRows = False
        Me.ProprietaTipoControlloDataGridView.AllowUserToDeleteRows = False
        Me.ProprietaTipoControlloDataGridView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ProprietaTipoControlloDataGridView.AutoGenerateColumns = False
        Me.ProprietaTipoControlloDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodiceDataGridViewTextBoxColumn1, Me.ValoreDataGridViewTextBoxColumn})
        Me.ProprietaTipoControlloDataGridView.DataSource = Me.ProprietaTipoControlloBindingSource
        Me.ProprietaTipoControlloDataGridView.Location = New System.Drawing.Point(3, 3)
        Me.ProprietaTipoControlloDataGridView.Name = "ProprietaTipoControlloDataGridView"
        Me.ProprietaTipoControlloDataGridView.ReadOnly = True
        Me.ProprietaTipoControlloDataGridView.RowHeadersWidth = 25
        Me.ProprietaTipoControlloDataGridView.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ProprietaTipoControlloDataGridView.Size = New System.Drawing.Size(443, 292)
        Me.ProprietaTipoControlloDataGridView.TabIndex = 5
        '
        'CodiceDataGridViewTextBoxColumn1
        '
        Me.CodiceDataGridViewTextBoxColumn1.DataPropertyName = "Codice"
        Me.CodiceDataGridViewTextBoxColumn1.HeaderText = "Codice"
        Me.CodiceDataGridViewTextBoxColumn1.Name = "CodiceDataGridViewTextBoxColumn1"
        Me.CodiceDataGridViewTextBoxColumn1.ReadOnly = True
        Me.CodiceDataGridViewTextBoxColumn1.Width = 200
        '
        'ValoreDataGridViewTextBoxColumn
        '
        Me.ValoreDataGridViewTextBoxColumn.DataPropertyName = "Valore"
        Me.ValoreDataGridViewTextBoxColumn.HeaderText = "Valore"
        Me.ValoreDataGridViewTextBoxColumn.Name = "ValoreDataGridViewTextBoxColumn"
        Me.ValoreDataGridViewTextBoxColumn.ReadOnly = True
        Me.ValoreDataGridViewTextBoxColumn.Width = 300
        '
        'ElencoControlloriDataGridView
        '
        Me.ElencoControlloriDataGridView.AllowUserToAddRows = False
        Me.ElencoControlloriDataGridView.AllowUserToDeleteRows = False
        Me.ElencoControlloriDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ElencoControlloriDataGridView.AutoGenerateColumns = False
        Me.ElencoControlloriDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DescrizioneDataGridViewTextBoxColumn, Me.PercorsoDataGridViewTextBoxColumn, Me.ModalitaRecuperoDataGridViewTextBoxColumn, Me.StrutturaFileDataGridViewTextBoxColumn, Me.FiltroDataGridViewTextBoxColumn, Me.ConnessioneDataGridViewTextBoxColumn, Me.Trattamento})
        Me.ElencoControlloriDataGridView.DataSource = Me.ElencoControlloriBindingSource
        Me.ElencoControlloriDataGridView.Location = New System.Drawing.Point(6, 6)
        Me.ElencoControlloriDataGridView.Name = "ElencoControlloriDataGridView"
        Me.ElencoControlloriDataGridView.ReadOnly = True
        Me.ElencoControlloriDataGridView.RowHeadersWidth = 25
        Me.ElencoControlloriDataGridView.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.ElencoControlloriDataGridView.Size = New System.Drawing.Size(266, 378)
        Me.ElencoControlloriDataGridView.TabIndex = 0
        '
        'DescrizioneDataGridViewTextBoxColumn
        '
        Me.DescrizioneDataGridViewTextBoxColumn.DataPropertyName = "Descrizione"
        Me.DescrizioneDataGridViewTextBoxColumn.HeaderText = "Regola"
        Me.DescrizioneDataGridViewTextBoxColumn.Name = "DescrizioneDataGridViewTextBoxColumn"
        Me.DescrizioneDataGridViewTextBoxColumn.ReadOnly = True
        Me.DescrizioneDataGridViewTextBoxColumn.Width = 250
        '
        'PercorsoDataGridViewTextBoxColumn
        '
        Me.PercorsoDataGridViewTextBoxColumn.DataPropertyName = "Percorso"
        Me.PercorsoDataGridViewTextBoxColumn.HeaderText = "Percorso / File"
        Me.PercorsoDataGridViewTextBoxColumn.Name = "PercorsoDataGridViewTextBoxColumn"
        Me.PercorsoDataGridViewTextBoxColumn.ReadOnly = True
        '
        'ModalitaRecuperoDataGridViewTextBoxColumn
        '
        Me.ModalitaRecuperoDataGridViewTextBoxColumn.DataPropertyName = "ModalitaRecupero"
        Me.ModalitaRecuperoDataGridViewTextBoxColumn.HeaderText = "Modalita recupero"
        Me.ModalitaRecuperoDataGridViewTextBoxColumn.Name = "ModalitaRecuperoDataGridViewTextBoxColumn"
        Me.ModalitaRecuperoDataGridViewTextBoxColumn.ReadOnly = True
        Me.ModalitaRecuperoDataGridViewTextBoxColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ModalitaRecuperoDataGridViewTextBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'StrutturaFileDataGridViewTextBoxColumn
        '
        Me.StrutturaFileDataGridViewTextBoxColumn.DataPropertyName = "StrutturaFile"
        Me.StrutturaFileDataGridViewTextBoxColumn.HeaderText = "Struttura file"
        Me.StrutturaFileDataGridViewTextBoxColumn.Name = "StrutturaFileDataGridViewTextBoxColumn"
        Me.StrutturaFileDataGridViewTextBoxColumn.ReadOnly = True
        Me.StrutturaFileDataGridViewTextBoxColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.StrutturaFileDataGridViewTextBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'FiltroDataGridViewTextBoxColumn
        '
        Me.FiltroDataGridViewTextBoxColumn.DataPropertyName = "Filtro"
        Me.FiltroDataGridViewTextBoxColumn.HeaderText = "Filtro selezione file"
        Me.FiltroDataGridViewTextBoxColumn.Name = "FiltroDataGridViewTextBoxColumn"
        Me.FiltroDataGridViewTextBoxColumn.ReadOnly = True
        '
        'ConnessioneDataGridViewTextBoxColumn
        '
        Me.ConnessioneDataGridViewTextBoxColumn.DataPropertyName = "Connessione"
        Me.ConnessioneDataGridViewTextBoxColumn.HeaderText = "Connessione"
        Me.ConnessioneDataGridViewTextBoxColumn.Name = "ConnessioneDataGridViewTextBoxColumn"
        Me.ConnessioneDataGridViewTextBoxColumn.ReadOnly = True
        Me.ConnessioneDataGridViewTextBoxColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ConnessioneDataGridViewTextBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Trattamento
        '
        Me.Trattamento.DataPropertyName = "Trattamento"
        Me.Trattamento.HeaderText = "Trattamento"
        Me.Trattamento.Name = "Trattamento"
        Me.Trattamento.ReadOnly = True
        '
        'DataGridViewComboBoxColumn1
        '
        Me.DataGridViewComboBoxColumn1.DataPropertyName = "Trattamento"
        Me.DataGridViewComboBoxColumn1.HeaderText = "Trattamento"
        Me.DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        '
        'DataGridViewComboBoxColumn2
        '
        Me.DataGridViewComboBoxColumn2.DataPropertyName = "Trattamento"
        Me.DataGridViewComboBoxColumn2.HeaderText = "Trattamento"
        Me.DataGridViewComboBoxColumn2.Name = "DataGridViewComboBoxColumn2"
        '
        'DataGridViewComboBoxColumn3
        '
        Me.DataGridViewComboBoxColumn3.DataPropertyName = "Trattamento"
        Me.DataGridViewComboBoxColumn3.HeaderText = "Trattamento"
        Me.DataGridViewComboBoxColumn3.Name = "DataGridViewComboBoxColumn3"
        '
        'DataGridViewComboBoxColumn4
        '
        Me.DataGridViewComboBoxColumn4.DataPropertyName = "Trattamento"
        Me.DataGridViewComboBoxColumn4.HeaderText = "Trattamento"
        Me.DataGridViewComboBoxColumn4.Name = "DataGridViewComboBoxColumn4"
        Me.DataGridViewComboBoxColumn4.ReadOnly = True
        '
        'frmConfigurazione
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ClientSize = New System.Drawing.Size(765, 485)
        Me.Controls.Add(Me.TabConfigurazione)
        Me.Controls.Add(Me.cmdSave)
        Me.ForeColor = System.Drawing.Color.Navy
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmConfigurazione"
        Me.Text = "Configurazione"
        Me.TabConfigurazione.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.ConfigurazioneBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.ConnessioniBindingNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConnessioniBindingNavigator.ResumeLayout(False)
        Me.ConnessioniBindingNavigator.PerformLayout()
        CType(Me.ConnessioniBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConnessioniDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.BindingNavigator1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BindingNavigator1.ResumeLayout(False)
        Me.BindingNavigator1.PerformLayout()
        CType(Me.ElencoControlloriBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabRegola.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        CType(Me.BindingNavigator2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BindingNavigator2.ResumeLayout(False)
        Me.BindingNavigator2.PerformLayout()
        CType(Me.ProprietaTecnicheBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProprietaTecnicheDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ValoriAggiuntivi.ResumeLayout(False)
        Me.ValoriAggiuntivi.PerformLayout()
        CType(Me.BindingNavigator3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BindingNavigator3.ResumeLayout(False)
        Me.BindingNavigator3.PerformLayout()
        CType(Me.ProprietaTipoControlloBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProprietaTipoControlloDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ElencoControlloriDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
