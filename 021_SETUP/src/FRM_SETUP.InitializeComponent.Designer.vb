Partial Class FRM_SETUP
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_SETUP))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._Fme_0 = New System.Windows.Forms.Panel()
        Me.SQLIco3 = New System.Windows.Forms.PictureBox()
        Me.SQLIco1 = New System.Windows.Forms.PictureBox()
        Me._Pic_LogoGE_0 = New System.Windows.Forms.Panel()
        Me._Lbl_Welcome_0 = New System.Windows.Forms.Label()
        Me._Lbl_Install_1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me._Label13_2 = New System.Windows.Forms.Label()
        Me._Lbl_Install_13 = New System.Windows.Forms.Label()
        Me._Lbl_Install_5 = New System.Windows.Forms.Label()
        Me._Label13_0 = New System.Windows.Forms.Label()
        Me._Lbl_Install_3 = New System.Windows.Forms.Label()
        Me._Lbl_Install_0 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me._Pic_LogoGS_0 = New System.Windows.Forms.PictureBox()
        Me.LabelReq = New System.Windows.Forms.Label()
        Me._Fme_9 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me._TXT_MSDEPWD_0 = New System.Windows.Forms.TextBox()
        Me.CHK_BLANKPWD = New System.Windows.Forms.CheckBox()
        Me._TXT_MSDEPWD_1 = New System.Windows.Forms.TextBox()
        Me._Label6_1 = New System.Windows.Forms.Label()
        Me._Label6_0 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Txt_DirMSDE = New System.Windows.Forms.TextBox()
        Me.Cmd_SfogliaMSDE = New System.Windows.Forms.Button()
        Me.CHK_MSDEDEFAULT = New System.Windows.Forms.CheckBox()
        Me.TXT_INSTANCENAME = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lbl_prodottoSql = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Lbl_SpazioRichMSDE = New System.Windows.Forms.Label()
        Me.Lbl_SpazioDispMSDE = New System.Windows.Forms.Label()
        Me._Fme_11 = New System.Windows.Forms.Panel()
        Me.lbl_fine = New System.Windows.Forms.Label()
        Me.Txt_ErroriInst = New System.Windows.Forms.TextBox()
        Me.Chk_Shortcut = New System.Windows.Forms.CheckBox()
        Me.Fme_Pulsantiera = New System.Windows.Forms.Panel()
        Me.Cmd_Indietro = New System.Windows.Forms.Button()
        Me.Cmd_Avanti = New System.Windows.Forms.Button()
        Me.Cmd_Fine = New System.Windows.Forms.Button()
        Me.Bar_Progress = New System.Windows.Forms.ProgressBar()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Pic_CommentoGE = New System.Windows.Forms.Panel()
        Me._Lbl_Commento_1 = New System.Windows.Forms.Label()
        Me.Pic_CommentoGS = New System.Windows.Forms.Panel()
        Me._Lbl_Commento_0 = New System.Windows.Forms.Label()
        Me._Fme_10 = New System.Windows.Forms.Panel()
        Me.lbl_restorevuoto = New System.Windows.Forms.Label()
        Me.CMD_ADVRESTORE = New System.Windows.Forms.Button()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me._OPT_INDDATABASE_0 = New System.Windows.Forms.RadioButton()
        Me._OPT_INDDATABASE_1 = New System.Windows.Forms.RadioButton()
        Me.TXT_DBVUOTO = New System.Windows.Forms.TextBox()
        Me.LBL_STATUS = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Lbl_SpazioRichBackup = New System.Windows.Forms.Label()
        Me.Lbl_SpazioDispBackup = New System.Windows.Forms.Label()
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog()
        Me.CommonDialog1Font = New System.Windows.Forms.FontDialog()
        Me.CommonDialog1Color = New System.Windows.Forms.ColorDialog()
        Me.CommonDialog1Print = New System.Windows.Forms.PrintDialog()
        Me._Fme_12 = New System.Windows.Forms.Panel()
        Me.lbl_AggSystem32 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Lbl_CopiaInCorso = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_riep = New System.Windows.Forms.TextBox()
        Me._Fme_13 = New System.Windows.Forms.Panel()
        Me.List4 = New System.Windows.Forms.ListView()
        Me._List4_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
        Me.List3 = New System.Windows.Forms.ListView()
        Me._List3_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
        Me.List2 = New System.Windows.Forms.ListView()
        Me._List2_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
        Me.List1 = New System.Windows.Forms.ListView()
        Me._List1_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
        Me.List5Sistema = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.picSistema = New System.Windows.Forms.PictureBox()
        Me.picListSistema = New System.Windows.Forms.PictureBox()
        Me._Lbl_install_Sistema = New System.Windows.Forms.Label()
        Me.picListUser = New System.Windows.Forms.PictureBox()
        Me.picListPath = New System.Windows.Forms.PictureBox()
        Me.picLstComp = New System.Windows.Forms.PictureBox()
        Me._Pic_LogoGE_1 = New System.Windows.Forms.Panel()
        Me._Lbl_Welcome_1 = New System.Windows.Forms.Label()
        Me.picList = New System.Windows.Forms.PictureBox()
        Me._Pic_LogoGS_1 = New System.Windows.Forms.PictureBox()
        Me._Lbl_Install_10 = New System.Windows.Forms.Label()
        Me._Lbl_Install_4 = New System.Windows.Forms.Label()
        Me.picUser = New System.Windows.Forms.PictureBox()
        Me.picProc = New System.Windows.Forms.PictureBox()
        Me.picMinReq = New System.Windows.Forms.PictureBox()
        Me.picComp = New System.Windows.Forms.PictureBox()
        Me._Lbl_Install_11 = New System.Windows.Forms.Label()
        Me._Lbl_Install_6 = New System.Windows.Forms.Label()
        Me._Lbl_Install_7 = New System.Windows.Forms.Label()
        Me._Lbl_Install_9 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me._Fme_1 = New System.Windows.Forms.Panel()
        Me.lbl_directory = New System.Windows.Forms.Label()
        Me.Fme_DirLocale = New System.Windows.Forms.GroupBox()
        Me.Txt_DirLocale = New System.Windows.Forms.TextBox()
        Me.Cmd_SfogliaClient = New System.Windows.Forms.Button()
        Me.Lbl_SpazioRichiestoW = New System.Windows.Forms.Label()
        Me.Lbl_SpazioDisponibileW = New System.Windows.Forms.Label()
        Me.Lbl_SpazioRichiesto = New System.Windows.Forms.Label()
        Me.Lbl_SpazioDisponibile = New System.Windows.Forms.Label()
        Me._Fme_2 = New System.Windows.Forms.Panel()
        Me.lbl_scegliscrystal = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Txt_DirCrystal = New System.Windows.Forms.TextBox()
        Me.Cmd_SfogliaCrystal = New System.Windows.Forms.Button()
        Me._Fme_3 = New System.Windows.Forms.Panel()
        Me.lbl_scegliserver = New System.Windows.Forms.Label()
        Me.Fme_Server = New System.Windows.Forms.GroupBox()
        Me.Cmd_SfogliaServer = New System.Windows.Forms.Button()
        Me.Txt_DirServer = New System.Windows.Forms.TextBox()
        Me._Fme_4 = New System.Windows.Forms.Panel()
        Me.lbl_scegliscript = New System.Windows.Forms.Label()
        Me.Fme_DirScript = New System.Windows.Forms.GroupBox()
        Me.Cmd_SfogliaScript = New System.Windows.Forms.Button()
        Me.Txt_DirScript = New System.Windows.Forms.TextBox()
        Me._Fme_5 = New System.Windows.Forms.Panel()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Txt_SaWorkstation = New System.Windows.Forms.TextBox()
        Me.Txt_Database = New System.Windows.Forms.TextBox()
        Me.Txt_SaPassword = New System.Windows.Forms.TextBox()
        Me.Txt_SaLogin = New System.Windows.Forms.TextBox()
        Me._Label6_5 = New System.Windows.Forms.Label()
        Me.Lbl_Database = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me._Label6_3 = New System.Windows.Forms.Label()
        Me._Label6_4 = New System.Windows.Forms.Label()
        Me.lbl_connessione = New System.Windows.Forms.Label()
        Me._Fme_6 = New System.Windows.Forms.Panel()
        Me.lbl_restore = New System.Windows.Forms.Label()
        Me.Tab_Backup = New System.Windows.Forms.TabControl()
        Me.TabDatabase = New System.Windows.Forms.TabPage()
        Me.Cmd_SfogliaBackup2 = New System.Windows.Forms.Button()
        Me.Txt_BackupPath2 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Txt_DatabaseName2 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabFile = New System.Windows.Forms.TabPage()
        Me.Txt_BackupLogLogicalFile2 = New System.Windows.Forms.TextBox()
        Me.Txt_BackupDataLogicalFile2 = New System.Windows.Forms.TextBox()
        Me.Cmd_SfogliaLogPath2 = New System.Windows.Forms.Button()
        Me.Txt_BackupLogPhysicalFile2 = New System.Windows.Forms.TextBox()
        Me.Cmd_SfogliaDataPath2 = New System.Windows.Forms.Button()
        Me.Txt_BackupDataPhysicalFile2 = New System.Windows.Forms.TextBox()
        Me.CmnDlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Lbl_IndicaBackup = New System.Windows.Forms.Label()
        Me.Lbl_NomeNuovoDB = New System.Windows.Forms.Label()
        Me.Cmd_SfogliaBackup = New System.Windows.Forms.Button()
        Me.Txt_BackupPath = New System.Windows.Forms.TextBox()
        Me.Txt_DatabaseName = New System.Windows.Forms.TextBox()
        Me.Txt_BackupLogLogicalFile = New System.Windows.Forms.TextBox()
        Me.Txt_BackupDataLogicalFile = New System.Windows.Forms.TextBox()
        Me.Txt_BackupLogPhysicalFile = New System.Windows.Forms.TextBox()
        Me.Cmd_SfogliaLogPath = New System.Windows.Forms.Button()
        Me.Cmd_SfogliaDataPath = New System.Windows.Forms.Button()
        Me.Txt_BackupDataPhysicalFile = New System.Windows.Forms.TextBox()
        Me._Fme_7 = New System.Windows.Forms.Panel()
        Me.Cmd_DettagliDB = New System.Windows.Forms.Button()
        Me.Cmd_AllineaDB = New System.Windows.Forms.Button()
        Me.Cmb_Database = New System.Windows.Forms.ComboBox()
        Me.Cmd_Ripristino = New System.Windows.Forms.Button()
        Me.Lbl_DatabaseServer = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Lbl_VersioneDB = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Tab_Script = New System.Windows.Forms.TabControl()
        Me.Lbl_DBCorrente = New System.Windows.Forms.Label()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.Cmd_EseguiScript = New System.Windows.Forms.Button()
        Me.Cmd_Nascondi = New System.Windows.Forms.Button()
        Me.Txt_ErrScript = New System.Windows.Forms.TextBox()
        Me._Fme_8 = New System.Windows.Forms.Panel()
        Me.Img_ModuliGS = New System.Windows.Forms.PictureBox()
        Me.lbl_installamoduli = New System.Windows.Forms.Label()
        Me.LBL_ModuloCorrente = New System.Windows.Forms.Label()
        Me.Lbl_InCorso = New System.Windows.Forms.Label()
        Me.LST_RIEPILOGO = New System.Windows.Forms.ListBox()
        Me.Lvw_Moduli = New System.Windows.Forms.ListView()
        Me._Lvw_Moduli_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Banner = New System.Windows.Forms.PictureBox()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me._Fme_0.SuspendLayout()
        CType(Me.SQLIco3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SQLIco1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._Pic_LogoGE_0.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Pic_LogoGS_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._Fme_9.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me._Fme_11.SuspendLayout()
        Me.Fme_Pulsantiera.SuspendLayout()
        Me.Pic_CommentoGE.SuspendLayout()
        Me.Pic_CommentoGS.SuspendLayout()
        Me._Fme_10.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me._Fme_12.SuspendLayout()
        Me._Fme_13.SuspendLayout()
        CType(Me.picSistema, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picListSistema, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picListUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picListPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLstComp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._Pic_LogoGE_1.SuspendLayout()
        CType(Me.picList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Pic_LogoGS_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picProc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMinReq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picComp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._Fme_1.SuspendLayout()
        Me.Fme_DirLocale.SuspendLayout()
        Me._Fme_2.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me._Fme_3.SuspendLayout()
        Me.Fme_Server.SuspendLayout()
        Me._Fme_4.SuspendLayout()
        Me.Fme_DirScript.SuspendLayout()
        Me._Fme_5.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me._Fme_6.SuspendLayout()
        Me.Tab_Backup.SuspendLayout()
        Me.TabDatabase.SuspendLayout()
        Me.TabFile.SuspendLayout()
        Me._Fme_7.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._Fme_8.SuspendLayout()
        CType(Me.Img_ModuliGS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Banner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_Fme_0
        '
        Me._Fme_0.BackColor = System.Drawing.Color.Transparent
        Me._Fme_0.Controls.Add(Me.SQLIco3)
        Me._Fme_0.Controls.Add(Me.SQLIco1)
        Me._Fme_0.Controls.Add(Me._Pic_LogoGE_0)
        Me._Fme_0.Controls.Add(Me._Lbl_Install_1)
        Me._Fme_0.Controls.Add(Me.Label10)
        Me._Fme_0.Controls.Add(Me.PictureBox3)
        Me._Fme_0.Controls.Add(Me.PictureBox2)
        Me._Fme_0.Controls.Add(Me.PictureBox1)
        Me._Fme_0.Controls.Add(Me._Label13_2)
        Me._Fme_0.Controls.Add(Me._Lbl_Install_13)
        Me._Fme_0.Controls.Add(Me._Lbl_Install_5)
        Me._Fme_0.Controls.Add(Me._Label13_0)
        Me._Fme_0.Controls.Add(Me._Lbl_Install_3)
        Me._Fme_0.Controls.Add(Me._Lbl_Install_0)
        Me._Fme_0.Controls.Add(Me.Label9)
        Me._Fme_0.Controls.Add(Me._Pic_LogoGS_0)
        Me._Fme_0.Controls.Add(Me.LabelReq)
        Me._Fme_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Fme_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Fme_0.Location = New System.Drawing.Point(1, 0)
        Me._Fme_0.Name = "_Fme_0"
        Me._Fme_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Fme_0.Size = New System.Drawing.Size(441, 366)
        Me._Fme_0.TabIndex = 2
        '
        'SQLIco3
        '
        Me.SQLIco3.Image = My.Resources.Resources.sql
        Me.SQLIco3.Location = New System.Drawing.Point(9, 267)
        Me.SQLIco3.Name = "SQLIco3"
        Me.SQLIco3.Size = New System.Drawing.Size(29, 28)
        Me.SQLIco3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.SQLIco3.TabIndex = 159
        Me.SQLIco3.TabStop = False
        '
        'SQLIco1
        '
        Me.SQLIco1.Image = My.Resources.Resources.sql
        Me.SQLIco1.Location = New System.Drawing.Point(9, 227)
        Me.SQLIco1.Name = "SQLIco1"
        Me.SQLIco1.Size = New System.Drawing.Size(29, 28)
        Me.SQLIco1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.SQLIco1.TabIndex = 157
        Me.SQLIco1.TabStop = False
        Me.SQLIco1.Visible = False
        '
        '_Pic_LogoGE_0
        '
        Me._Pic_LogoGE_0.BackColor = System.Drawing.SystemColors.Window
        Me._Pic_LogoGE_0.BackgroundImage = CType(resources.GetObject("_Pic_LogoGE_0.BackgroundImage"), System.Drawing.Image)
        Me._Pic_LogoGE_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Pic_LogoGE_0.Controls.Add(Me._Lbl_Welcome_0)
        Me._Pic_LogoGE_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Pic_LogoGE_0.Enabled = False
        Me._Pic_LogoGE_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Pic_LogoGE_0.Location = New System.Drawing.Point(-1, -1)
        Me._Pic_LogoGE_0.Name = "_Pic_LogoGE_0"
        Me._Pic_LogoGE_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Pic_LogoGE_0.Size = New System.Drawing.Size(443, 88)
        Me._Pic_LogoGE_0.TabIndex = 25
        Me._Pic_LogoGE_0.TabStop = True
        Me._Pic_LogoGE_0.Visible = False
        '
        '_Lbl_Welcome_0
        '
        Me._Lbl_Welcome_0.BackColor = System.Drawing.Color.Transparent
        Me._Lbl_Welcome_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl_Welcome_0.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Lbl_Welcome_0.ForeColor = System.Drawing.Color.White
        Me._Lbl_Welcome_0.Location = New System.Drawing.Point(100, 71)
        Me._Lbl_Welcome_0.Name = "_Lbl_Welcome_0"
        Me._Lbl_Welcome_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Welcome_0.Size = New System.Drawing.Size(325, 17)
        Me._Lbl_Welcome_0.TabIndex = 26
        Me._Lbl_Welcome_0.Text = "benvenuti nel programma d'installazione"
        Me._Lbl_Welcome_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._Lbl_Welcome_0.Visible = False
        '
        '_Lbl_Install_1
        '
        Me._Lbl_Install_1.BackColor = System.Drawing.Color.Transparent
        Me._Lbl_Install_1.Cursor = System.Windows.Forms.Cursors.Hand
        Me._Lbl_Install_1.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Lbl_Install_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Install_1.Location = New System.Drawing.Point(43, 186)
        Me._Lbl_Install_1.Name = "_Lbl_Install_1"
        Me._Lbl_Install_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Install_1.Size = New System.Drawing.Size(333, 21)
        Me._Lbl_Install_1.TabIndex = 70
        Me._Lbl_Install_1.Text = "Installazione/aggiornamento client"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label10.Location = New System.Drawing.Point(43, 163)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(389, 16)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "per macchine server in configurazione client-server o terminal server"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources._036_pos
        Me.PictureBox3.Location = New System.Drawing.Point(9, 325)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(28, 28)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 156
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.client
        Me.PictureBox2.Location = New System.Drawing.Point(9, 188)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(29, 28)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 155
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.network_server
        Me.PictureBox1.Location = New System.Drawing.Point(10, 148)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(28, 31)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 154
        Me.PictureBox1.TabStop = False
        '
        '_Label13_2
        '
        Me._Label13_2.BackColor = System.Drawing.Color.Transparent
        Me._Label13_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label13_2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label13_2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me._Label13_2.Location = New System.Drawing.Point(43, 281)
        Me._Label13_2.Name = "_Label13_2"
        Me._Label13_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label13_2.Size = New System.Drawing.Size(277, 13)
        Me._Label13_2.TabIndex = 152
        Me._Label13_2.Text = "installazione manuale di MSSQL 2012 Express"
        '
        '_Lbl_Install_13
        '
        Me._Lbl_Install_13.BackColor = System.Drawing.Color.Transparent
        Me._Lbl_Install_13.Cursor = System.Windows.Forms.Cursors.Hand
        Me._Lbl_Install_13.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Lbl_Install_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Install_13.Location = New System.Drawing.Point(43, 263)
        Me._Lbl_Install_13.Name = "_Lbl_Install_13"
        Me._Lbl_Install_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Install_13.Size = New System.Drawing.Size(354, 18)
        Me._Lbl_Install_13.TabIndex = 151
        Me._Lbl_Install_13.Text = "Installazione Sql Server 2012  Express "
        '
        '_Lbl_Install_5
        '
        Me._Lbl_Install_5.BackColor = System.Drawing.Color.Transparent
        Me._Lbl_Install_5.Cursor = System.Windows.Forms.Cursors.Hand
        Me._Lbl_Install_5.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Lbl_Install_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Install_5.Location = New System.Drawing.Point(43, 224)
        Me._Lbl_Install_5.Name = "_Lbl_Install_5"
        Me._Lbl_Install_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Install_5.Size = New System.Drawing.Size(354, 19)
        Me._Lbl_Install_5.TabIndex = 120
        Me._Lbl_Install_5.Text = "Installazione Sql Server 2008 R2 Express "
        Me._Lbl_Install_5.Visible = False
        '
        '_Label13_0
        '
        Me._Label13_0.BackColor = System.Drawing.Color.Transparent
        Me._Label13_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label13_0.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label13_0.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me._Label13_0.Location = New System.Drawing.Point(43, 241)
        Me._Label13_0.Name = "_Label13_0"
        Me._Label13_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label13_0.Size = New System.Drawing.Size(365, 15)
        Me._Label13_0.TabIndex = 119
        Me._Label13_0.Text = "installazione manuale di MSSQL 2008 R2 Express"
        Me._Label13_0.Visible = False
        '
        '_Lbl_Install_3
        '
        Me._Lbl_Install_3.BackColor = System.Drawing.Color.Transparent
        Me._Lbl_Install_3.Cursor = System.Windows.Forms.Cursors.Hand
        Me._Lbl_Install_3.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Lbl_Install_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Install_3.Location = New System.Drawing.Point(43, 323)
        Me._Lbl_Install_3.Name = "_Lbl_Install_3"
        Me._Lbl_Install_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Install_3.Size = New System.Drawing.Size(183, 19)
        Me._Lbl_Install_3.TabIndex = 72
        Me._Lbl_Install_3.Text = "Rimozione installazione"
        '
        '_Lbl_Install_0
        '
        Me._Lbl_Install_0.BackColor = System.Drawing.Color.Transparent
        Me._Lbl_Install_0.Cursor = System.Windows.Forms.Cursors.Hand
        Me._Lbl_Install_0.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Lbl_Install_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Install_0.Location = New System.Drawing.Point(43, 144)
        Me._Lbl_Install_0.Name = "_Lbl_Install_0"
        Me._Lbl_Install_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Install_0.Size = New System.Drawing.Size(309, 20)
        Me._Lbl_Install_0.TabIndex = 69
        Me._Lbl_Install_0.Text = "Installazione/aggiornamento server"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label9.Location = New System.Drawing.Point(43, 205)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(300, 13)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "per macchine client in configurazione client-server"
        '
        '_Pic_LogoGS_0
        '
        Me._Pic_LogoGS_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Pic_LogoGS_0.Image = CType(resources.GetObject("_Pic_LogoGS_0.Image"), System.Drawing.Image)
        Me._Pic_LogoGS_0.Location = New System.Drawing.Point(4, 4)
        Me._Pic_LogoGS_0.Name = "_Pic_LogoGS_0"
        Me._Pic_LogoGS_0.Size = New System.Drawing.Size(430, 84)
        Me._Pic_LogoGS_0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Pic_LogoGS_0.TabIndex = 153
        Me._Pic_LogoGS_0.TabStop = False
        Me._Pic_LogoGS_0.Visible = False
        '
        'LabelReq
        '
        Me.LabelReq.BackColor = System.Drawing.Color.LemonChiffon
        Me.LabelReq.Location = New System.Drawing.Point(6, 96)
        Me.LabelReq.Name = "LabelReq"
        Me.LabelReq.Size = New System.Drawing.Size(429, 31)
        Me.LabelReq.TabIndex = 160
        Me.LabelReq.Text = "Requisiti di installazione: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.LabelReq.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Fme_9
        '
        Me._Fme_9.BackColor = System.Drawing.Color.Transparent
        Me._Fme_9.Controls.Add(Me.Label13)
        Me._Fme_9.Controls.Add(Me.Frame5)
        Me._Fme_9.Controls.Add(Me.Frame4)
        Me._Fme_9.Controls.Add(Me.lbl_prodottoSql)
        Me._Fme_9.Controls.Add(Me.Label4)
        Me._Fme_9.Controls.Add(Me.Label3)
        Me._Fme_9.Controls.Add(Me.Lbl_SpazioRichMSDE)
        Me._Fme_9.Controls.Add(Me.Lbl_SpazioDispMSDE)
        Me._Fme_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Fme_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Fme_9.Location = New System.Drawing.Point(0, 90)
        Me._Fme_9.Name = "_Fme_9"
        Me._Fme_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Fme_9.Size = New System.Drawing.Size(443, 269)
        Me._Fme_9.TabIndex = 84
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Khaki
        Me.Label13.Location = New System.Drawing.Point(8, 21)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(429, 31)
        Me.Label13.TabIndex = 127
        Me.Label13.Text = "Requisiti di installazione: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Framework .NET 3.5, Windows Pow" & _
    "erShell, Windows Installer 4.5"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.Transparent
        Me.Frame5.Controls.Add(Me.Text2)
        Me.Frame5.Controls.Add(Me._TXT_MSDEPWD_0)
        Me.Frame5.Controls.Add(Me.CHK_BLANKPWD)
        Me.Frame5.Controls.Add(Me._TXT_MSDEPWD_1)
        Me.Frame5.Controls.Add(Me._Label6_1)
        Me.Frame5.Controls.Add(Me._Label6_0)
        Me.Frame5.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(10, 168)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(427, 96)
        Me.Frame5.TabIndex = 90
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Parametri di connessione a SQL Server "
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.Enabled = False
        Me.Text2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(146, 16)
        Me.Text2.MaxLength = 0
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(203, 22)
        Me.Text2.TabIndex = 91
        Me.Text2.Text = "sa"
        '
        '_TXT_MSDEPWD_0
        '
        Me._TXT_MSDEPWD_0.AcceptsReturn = True
        Me._TXT_MSDEPWD_0.BackColor = System.Drawing.SystemColors.Window
        Me._TXT_MSDEPWD_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TXT_MSDEPWD_0.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._TXT_MSDEPWD_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TXT_MSDEPWD_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._TXT_MSDEPWD_0.Location = New System.Drawing.Point(146, 47)
        Me._TXT_MSDEPWD_0.MaxLength = 0
        Me._TXT_MSDEPWD_0.Name = "_TXT_MSDEPWD_0"
        Me._TXT_MSDEPWD_0.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me._TXT_MSDEPWD_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TXT_MSDEPWD_0.Size = New System.Drawing.Size(203, 22)
        Me._TXT_MSDEPWD_0.TabIndex = 93
        '
        'CHK_BLANKPWD
        '
        Me.CHK_BLANKPWD.BackColor = System.Drawing.Color.Transparent
        Me.CHK_BLANKPWD.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_BLANKPWD.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_BLANKPWD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_BLANKPWD.Location = New System.Drawing.Point(354, 48)
        Me.CHK_BLANKPWD.Name = "CHK_BLANKPWD"
        Me.CHK_BLANKPWD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_BLANKPWD.Size = New System.Drawing.Size(77, 20)
        Me.CHK_BLANKPWD.TabIndex = 92
        Me.CHK_BLANKPWD.Text = "Nessuna password"
        Me.CHK_BLANKPWD.UseVisualStyleBackColor = False
        Me.CHK_BLANKPWD.Visible = False
        '
        '_TXT_MSDEPWD_1
        '
        Me._TXT_MSDEPWD_1.AcceptsReturn = True
        Me._TXT_MSDEPWD_1.BackColor = System.Drawing.SystemColors.Window
        Me._TXT_MSDEPWD_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TXT_MSDEPWD_1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._TXT_MSDEPWD_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TXT_MSDEPWD_1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._TXT_MSDEPWD_1.Location = New System.Drawing.Point(146, 69)
        Me._TXT_MSDEPWD_1.MaxLength = 0
        Me._TXT_MSDEPWD_1.Name = "_TXT_MSDEPWD_1"
        Me._TXT_MSDEPWD_1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me._TXT_MSDEPWD_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TXT_MSDEPWD_1.Size = New System.Drawing.Size(203, 22)
        Me._TXT_MSDEPWD_1.TabIndex = 94
        '
        '_Label6_1
        '
        Me._Label6_1.BackColor = System.Drawing.Color.Transparent
        Me._Label6_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label6_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label6_1.Location = New System.Drawing.Point(24, 18)
        Me._Label6_1.Name = "_Label6_1"
        Me._Label6_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_1.Size = New System.Drawing.Size(82, 21)
        Me._Label6_1.TabIndex = 96
        Me._Label6_1.Text = "Username"
        '
        '_Label6_0
        '
        Me._Label6_0.BackColor = System.Drawing.Color.Transparent
        Me._Label6_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_0.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label6_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label6_0.Location = New System.Drawing.Point(24, 51)
        Me._Label6_0.Name = "_Label6_0"
        Me._Label6_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_0.Size = New System.Drawing.Size(69, 21)
        Me._Label6_0.TabIndex = 95
        Me._Label6_0.Text = "Password"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.Transparent
        Me.Frame4.Controls.Add(Me.Txt_DirMSDE)
        Me.Frame4.Controls.Add(Me.Cmd_SfogliaMSDE)
        Me.Frame4.Controls.Add(Me.CHK_MSDEDEFAULT)
        Me.Frame4.Controls.Add(Me.TXT_INSTANCENAME)
        Me.Frame4.Controls.Add(Me.Label18)
        Me.Frame4.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(10, 97)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(427, 71)
        Me.Frame4.TabIndex = 85
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Directory MSSQL"
        '
        'Txt_DirMSDE
        '
        Me.Txt_DirMSDE.AcceptsReturn = True
        Me.Txt_DirMSDE.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_DirMSDE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_DirMSDE.Enabled = False
        Me.Txt_DirMSDE.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt_DirMSDE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_DirMSDE.Location = New System.Drawing.Point(146, 19)
        Me.Txt_DirMSDE.MaxLength = 0
        Me.Txt_DirMSDE.Name = "Txt_DirMSDE"
        Me.Txt_DirMSDE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_DirMSDE.Size = New System.Drawing.Size(203, 22)
        Me.Txt_DirMSDE.TabIndex = 121
        '
        'Cmd_SfogliaMSDE
        '
        Me.Cmd_SfogliaMSDE.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_SfogliaMSDE.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_SfogliaMSDE.Enabled = False
        Me.Cmd_SfogliaMSDE.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmd_SfogliaMSDE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_SfogliaMSDE.Location = New System.Drawing.Point(352, 17)
        Me.Cmd_SfogliaMSDE.Name = "Cmd_SfogliaMSDE"
        Me.Cmd_SfogliaMSDE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_SfogliaMSDE.Size = New System.Drawing.Size(67, 24)
        Me.Cmd_SfogliaMSDE.TabIndex = 124
        Me.Cmd_SfogliaMSDE.Text = "Sfoglia..."
        Me.Cmd_SfogliaMSDE.UseVisualStyleBackColor = False
        '
        'CHK_MSDEDEFAULT
        '
        Me.CHK_MSDEDEFAULT.BackColor = System.Drawing.Color.Transparent
        Me.CHK_MSDEDEFAULT.Checked = True
        Me.CHK_MSDEDEFAULT.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_MSDEDEFAULT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_MSDEDEFAULT.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_MSDEDEFAULT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_MSDEDEFAULT.Location = New System.Drawing.Point(8, 21)
        Me.CHK_MSDEDEFAULT.Name = "CHK_MSDEDEFAULT"
        Me.CHK_MSDEDEFAULT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_MSDEDEFAULT.Size = New System.Drawing.Size(141, 21)
        Me.CHK_MSDEDEFAULT.TabIndex = 123
        Me.CHK_MSDEDEFAULT.Text = "Percorso predefinito"
        Me.CHK_MSDEDEFAULT.UseVisualStyleBackColor = False
        '
        'TXT_INSTANCENAME
        '
        Me.TXT_INSTANCENAME.AcceptsReturn = True
        Me.TXT_INSTANCENAME.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_INSTANCENAME.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_INSTANCENAME.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_INSTANCENAME.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_INSTANCENAME.Location = New System.Drawing.Point(146, 45)
        Me.TXT_INSTANCENAME.MaxLength = 0
        Me.TXT_INSTANCENAME.Name = "TXT_INSTANCENAME"
        Me.TXT_INSTANCENAME.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_INSTANCENAME.Size = New System.Drawing.Size(203, 22)
        Me.TXT_INSTANCENAME.TabIndex = 122
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(24, 46)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(93, 17)
        Me.Label18.TabIndex = 125
        Me.Label18.Text = "Nome istanza"
        '
        'lbl_prodottoSql
        '
        Me.lbl_prodottoSql.BackColor = System.Drawing.Color.Transparent
        Me.lbl_prodottoSql.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_prodottoSql.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_prodottoSql.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lbl_prodottoSql.Location = New System.Drawing.Point(6, -2)
        Me.lbl_prodottoSql.Name = "lbl_prodottoSql"
        Me.lbl_prodottoSql.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_prodottoSql.Size = New System.Drawing.Size(430, 23)
        Me.lbl_prodottoSql.TabIndex = 126
        Me.lbl_prodottoSql.Text = "Microsoft SQL  Express"
        Me.lbl_prodottoSql.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(20, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(133, 17)
        Me.Label4.TabIndex = 89
        Me.Label4.Text = "Spazio richiesto:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(20, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(133, 17)
        Me.Label3.TabIndex = 88
        Me.Label3.Text = "Spazio disponibile:"
        '
        'Lbl_SpazioRichMSDE
        '
        Me.Lbl_SpazioRichMSDE.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_SpazioRichMSDE.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_SpazioRichMSDE.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_SpazioRichMSDE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_SpazioRichMSDE.Location = New System.Drawing.Point(140, 60)
        Me.Lbl_SpazioRichMSDE.Name = "Lbl_SpazioRichMSDE"
        Me.Lbl_SpazioRichMSDE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_SpazioRichMSDE.Size = New System.Drawing.Size(101, 17)
        Me.Lbl_SpazioRichMSDE.TabIndex = 87
        Me.Lbl_SpazioRichMSDE.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_SpazioDispMSDE
        '
        Me.Lbl_SpazioDispMSDE.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_SpazioDispMSDE.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_SpazioDispMSDE.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_SpazioDispMSDE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_SpazioDispMSDE.Location = New System.Drawing.Point(140, 78)
        Me.Lbl_SpazioDispMSDE.Name = "Lbl_SpazioDispMSDE"
        Me.Lbl_SpazioDispMSDE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_SpazioDispMSDE.Size = New System.Drawing.Size(101, 17)
        Me.Lbl_SpazioDispMSDE.TabIndex = 86
        Me.Lbl_SpazioDispMSDE.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Fme_11
        '
        Me._Fme_11.BackColor = System.Drawing.Color.Transparent
        Me._Fme_11.Controls.Add(Me.lbl_fine)
        Me._Fme_11.Controls.Add(Me.Txt_ErroriInst)
        Me._Fme_11.Controls.Add(Me.Chk_Shortcut)
        Me._Fme_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Fme_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Fme_11.Location = New System.Drawing.Point(2, 90)
        Me._Fme_11.Name = "_Fme_11"
        Me._Fme_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Fme_11.Size = New System.Drawing.Size(443, 260)
        Me._Fme_11.TabIndex = 5
        '
        'lbl_fine
        '
        Me.lbl_fine.Location = New System.Drawing.Point(7, 11)
        Me.lbl_fine.Name = "lbl_fine"
        Me.lbl_fine.Size = New System.Drawing.Size(426, 28)
        Me.lbl_fine.TabIndex = 47
        Me.lbl_fine.Text = "Label16"
        Me.lbl_fine.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Txt_ErroriInst
        '
        Me.Txt_ErroriInst.AcceptsReturn = True
        Me.Txt_ErroriInst.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_ErroriInst.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_ErroriInst.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Txt_ErroriInst.Location = New System.Drawing.Point(6, 39)
        Me.Txt_ErroriInst.MaxLength = 0
        Me.Txt_ErroriInst.Multiline = True
        Me.Txt_ErroriInst.Name = "Txt_ErroriInst"
        Me.Txt_ErroriInst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_ErroriInst.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.Txt_ErroriInst.Size = New System.Drawing.Size(429, 186)
        Me.Txt_ErroriInst.TabIndex = 46
        Me.Txt_ErroriInst.WordWrap = False
        '
        'Chk_Shortcut
        '
        Me.Chk_Shortcut.BackColor = System.Drawing.Color.Transparent
        Me.Chk_Shortcut.Checked = True
        Me.Chk_Shortcut.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chk_Shortcut.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chk_Shortcut.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chk_Shortcut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Chk_Shortcut.Location = New System.Drawing.Point(8, 233)
        Me.Chk_Shortcut.Name = "Chk_Shortcut"
        Me.Chk_Shortcut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chk_Shortcut.Size = New System.Drawing.Size(395, 21)
        Me.Chk_Shortcut.TabIndex = 18
        Me.Chk_Shortcut.Text = "Aggiungi collegamenti sul Desktop e nel Menu Start"
        Me.Chk_Shortcut.UseVisualStyleBackColor = False
        '
        'Fme_Pulsantiera
        '
        Me.Fme_Pulsantiera.BackColor = System.Drawing.Color.Transparent
        Me.Fme_Pulsantiera.Controls.Add(Me.Cmd_Indietro)
        Me.Fme_Pulsantiera.Controls.Add(Me.Cmd_Avanti)
        Me.Fme_Pulsantiera.Controls.Add(Me.Cmd_Fine)
        Me.Fme_Pulsantiera.Controls.Add(Me.Bar_Progress)
        Me.Fme_Pulsantiera.Cursor = System.Windows.Forms.Cursors.Default
        Me.Fme_Pulsantiera.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Fme_Pulsantiera.Location = New System.Drawing.Point(0, 372)
        Me.Fme_Pulsantiera.Name = "Fme_Pulsantiera"
        Me.Fme_Pulsantiera.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fme_Pulsantiera.Size = New System.Drawing.Size(443, 39)
        Me.Fme_Pulsantiera.TabIndex = 101
        '
        'Cmd_Indietro
        '
        Me.Cmd_Indietro.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_Indietro.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Indietro.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmd_Indietro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Indietro.Location = New System.Drawing.Point(186, 10)
        Me.Cmd_Indietro.Name = "Cmd_Indietro"
        Me.Cmd_Indietro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Indietro.Size = New System.Drawing.Size(80, 24)
        Me.Cmd_Indietro.TabIndex = 104
        Me.Cmd_Indietro.Text = "< &Indietro"
        Me.Cmd_Indietro.UseVisualStyleBackColor = False
        Me.Cmd_Indietro.Visible = False
        '
        'Cmd_Avanti
        '
        Me.Cmd_Avanti.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_Avanti.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Avanti.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmd_Avanti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Avanti.Location = New System.Drawing.Point(265, 10)
        Me.Cmd_Avanti.Name = "Cmd_Avanti"
        Me.Cmd_Avanti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Avanti.Size = New System.Drawing.Size(80, 24)
        Me.Cmd_Avanti.TabIndex = 103
        Me.Cmd_Avanti.Text = "&Avanti >"
        Me.Cmd_Avanti.UseVisualStyleBackColor = False
        Me.Cmd_Avanti.Visible = False
        '
        'Cmd_Fine
        '
        Me.Cmd_Fine.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_Fine.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Fine.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmd_Fine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Fine.Location = New System.Drawing.Point(353, 10)
        Me.Cmd_Fine.Name = "Cmd_Fine"
        Me.Cmd_Fine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Fine.Size = New System.Drawing.Size(80, 24)
        Me.Cmd_Fine.TabIndex = 102
        Me.Cmd_Fine.Text = "&Fine"
        Me.Cmd_Fine.UseVisualStyleBackColor = False
        '
        'Bar_Progress
        '
        Me.Bar_Progress.Location = New System.Drawing.Point(12, 14)
        Me.Bar_Progress.Name = "Bar_Progress"
        Me.Bar_Progress.Size = New System.Drawing.Size(155, 15)
        Me.Bar_Progress.TabIndex = 105
        Me.Bar_Progress.Visible = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(-4, 354)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(455, 8)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'Pic_CommentoGE
        '
        Me.Pic_CommentoGE.BackColor = System.Drawing.SystemColors.Window
        Me.Pic_CommentoGE.BackgroundImage = CType(resources.GetObject("Pic_CommentoGE.BackgroundImage"), System.Drawing.Image)
        Me.Pic_CommentoGE.Controls.Add(Me._Lbl_Commento_1)
        Me.Pic_CommentoGE.Cursor = System.Windows.Forms.Cursors.Default
        Me.Pic_CommentoGE.Enabled = False
        Me.Pic_CommentoGE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Pic_CommentoGE.Location = New System.Drawing.Point(6, 10)
        Me.Pic_CommentoGE.Name = "Pic_CommentoGE"
        Me.Pic_CommentoGE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Pic_CommentoGE.Size = New System.Drawing.Size(429, 59)
        Me.Pic_CommentoGE.TabIndex = 97
        Me.Pic_CommentoGE.TabStop = True
        Me.Pic_CommentoGE.Visible = False
        '
        '_Lbl_Commento_1
        '
        Me._Lbl_Commento_1.BackColor = System.Drawing.Color.Transparent
        Me._Lbl_Commento_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl_Commento_1.ForeColor = System.Drawing.Color.Black
        Me._Lbl_Commento_1.Location = New System.Drawing.Point(62, 10)
        Me._Lbl_Commento_1.Name = "_Lbl_Commento_1"
        Me._Lbl_Commento_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Commento_1.Size = New System.Drawing.Size(355, 47)
        Me._Lbl_Commento_1.TabIndex = 100
        Me._Lbl_Commento_1.Text = "Inserire i parametri per la connessione con SQL Server. Nel caso in cui si disponga" & _
    " di un altro motore RDBMS premere """"Avanti"""" e procedere manualmente all'allinamento de" & _
    "l database."
        '
        'Pic_CommentoGS
        '
        Me.Pic_CommentoGS.BackColor = System.Drawing.SystemColors.Window
        Me.Pic_CommentoGS.BackgroundImage = CType(resources.GetObject("Pic_CommentoGS.BackgroundImage"), System.Drawing.Image)
        Me.Pic_CommentoGS.Controls.Add(Me._Lbl_Commento_0)
        Me.Pic_CommentoGS.Cursor = System.Windows.Forms.Cursors.Default
        Me.Pic_CommentoGS.Enabled = False
        Me.Pic_CommentoGS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Pic_CommentoGS.Location = New System.Drawing.Point(6, 6)
        Me.Pic_CommentoGS.Name = "Pic_CommentoGS"
        Me.Pic_CommentoGS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Pic_CommentoGS.Size = New System.Drawing.Size(429, 59)
        Me.Pic_CommentoGS.TabIndex = 98
        Me.Pic_CommentoGS.TabStop = True
        Me.Pic_CommentoGS.Visible = False
        '
        '_Lbl_Commento_0
        '
        Me._Lbl_Commento_0.BackColor = System.Drawing.Color.Transparent
        Me._Lbl_Commento_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl_Commento_0.ForeColor = System.Drawing.Color.White
        Me._Lbl_Commento_0.Location = New System.Drawing.Point(60, 8)
        Me._Lbl_Commento_0.Name = "_Lbl_Commento_0"
        Me._Lbl_Commento_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Commento_0.Size = New System.Drawing.Size(355, 54)
        Me._Lbl_Commento_0.TabIndex = 99
        Me._Lbl_Commento_0.Text = "Inserire i parametri per la connessione con SQL Server. Nel caso in cui si disponga" & _
    " di un altro motore RDBMS premere """"Avanti"""" e procedere manualmente all'allinamento de" & _
    "l database."
        '
        '_Fme_10
        '
        Me._Fme_10.BackColor = System.Drawing.Color.Transparent
        Me._Fme_10.Controls.Add(Me.lbl_restorevuoto)
        Me._Fme_10.Controls.Add(Me.CMD_ADVRESTORE)
        Me._Fme_10.Controls.Add(Me.Frame6)
        Me._Fme_10.Controls.Add(Me.LBL_STATUS)
        Me._Fme_10.Controls.Add(Me.Label7)
        Me._Fme_10.Controls.Add(Me.Label5)
        Me._Fme_10.Controls.Add(Me.Lbl_SpazioRichBackup)
        Me._Fme_10.Controls.Add(Me.Lbl_SpazioDispBackup)
        Me._Fme_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Fme_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Fme_10.Location = New System.Drawing.Point(0, 90)
        Me._Fme_10.Name = "_Fme_10"
        Me._Fme_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Fme_10.Size = New System.Drawing.Size(443, 266)
        Me._Fme_10.TabIndex = 106
        '
        'lbl_restorevuoto
        '
        Me.lbl_restorevuoto.Location = New System.Drawing.Point(7, 12)
        Me.lbl_restorevuoto.Name = "lbl_restorevuoto"
        Me.lbl_restorevuoto.Size = New System.Drawing.Size(428, 57)
        Me.lbl_restorevuoto.TabIndex = 117
        Me.lbl_restorevuoto.Text = "Label16"
        '
        'CMD_ADVRESTORE
        '
        Me.CMD_ADVRESTORE.BackColor = System.Drawing.SystemColors.Control
        Me.CMD_ADVRESTORE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMD_ADVRESTORE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMD_ADVRESTORE.Location = New System.Drawing.Point(354, 215)
        Me.CMD_ADVRESTORE.Name = "CMD_ADVRESTORE"
        Me.CMD_ADVRESTORE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMD_ADVRESTORE.Size = New System.Drawing.Size(80, 24)
        Me.CMD_ADVRESTORE.TabIndex = 116
        Me.CMD_ADVRESTORE.Text = "A&vanzate"
        Me.CMD_ADVRESTORE.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.Color.Transparent
        Me.Frame6.Controls.Add(Me._OPT_INDDATABASE_0)
        Me.Frame6.Controls.Add(Me._OPT_INDDATABASE_1)
        Me.Frame6.Controls.Add(Me.TXT_DBVUOTO)
        Me.Frame6.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(8, 132)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(429, 77)
        Me.Frame6.TabIndex = 107
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "Ripristino database"
        '
        '_OPT_INDDATABASE_0
        '
        Me._OPT_INDDATABASE_0.BackColor = System.Drawing.Color.Transparent
        Me._OPT_INDDATABASE_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OPT_INDDATABASE_0.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OPT_INDDATABASE_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OPT_INDDATABASE_0.Location = New System.Drawing.Point(29, 25)
        Me._OPT_INDDATABASE_0.Name = "_OPT_INDDATABASE_0"
        Me._OPT_INDDATABASE_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OPT_INDDATABASE_0.Size = New System.Drawing.Size(144, 15)
        Me._OPT_INDDATABASE_0.TabIndex = 110
        Me._OPT_INDDATABASE_0.TabStop = True
        Me._OPT_INDDATABASE_0.Text = "Installa database vuoto"
        Me._OPT_INDDATABASE_0.UseVisualStyleBackColor = False
        '
        '_OPT_INDDATABASE_1
        '
        Me._OPT_INDDATABASE_1.BackColor = System.Drawing.Color.Transparent
        Me._OPT_INDDATABASE_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OPT_INDDATABASE_1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OPT_INDDATABASE_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OPT_INDDATABASE_1.Location = New System.Drawing.Point(29, 51)
        Me._OPT_INDDATABASE_1.Name = "_OPT_INDDATABASE_1"
        Me._OPT_INDDATABASE_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OPT_INDDATABASE_1.Size = New System.Drawing.Size(190, 15)
        Me._OPT_INDDATABASE_1.TabIndex = 109
        Me._OPT_INDDATABASE_1.TabStop = True
        Me._OPT_INDDATABASE_1.Text = "Non installare alcun database"
        Me._OPT_INDDATABASE_1.UseVisualStyleBackColor = False
        '
        'TXT_DBVUOTO
        '
        Me.TXT_DBVUOTO.AcceptsReturn = True
        Me.TXT_DBVUOTO.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_DBVUOTO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_DBVUOTO.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DBVUOTO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_DBVUOTO.Location = New System.Drawing.Point(220, 24)
        Me.TXT_DBVUOTO.MaxLength = 0
        Me.TXT_DBVUOTO.Name = "TXT_DBVUOTO"
        Me.TXT_DBVUOTO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_DBVUOTO.Size = New System.Drawing.Size(195, 22)
        Me.TXT_DBVUOTO.TabIndex = 108
        Me.TXT_DBVUOTO.Text = "DBGAMMAVUOTO"
        '
        'LBL_STATUS
        '
        Me.LBL_STATUS.BackColor = System.Drawing.Color.Transparent
        Me.LBL_STATUS.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_STATUS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_STATUS.Location = New System.Drawing.Point(23, 220)
        Me.LBL_STATUS.Name = "LBL_STATUS"
        Me.LBL_STATUS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_STATUS.Size = New System.Drawing.Size(201, 20)
        Me.LBL_STATUS.TabIndex = 115
        Me.LBL_STATUS.Text = "..."
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(17, 87)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(133, 17)
        Me.Label7.TabIndex = 114
        Me.Label7.Text = "Spazio richiesto:"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(17, 106)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(133, 17)
        Me.Label5.TabIndex = 113
        Me.Label5.Text = "Spazio disponibile:"
        '
        'Lbl_SpazioRichBackup
        '
        Me.Lbl_SpazioRichBackup.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_SpazioRichBackup.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_SpazioRichBackup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_SpazioRichBackup.Location = New System.Drawing.Point(137, 88)
        Me.Lbl_SpazioRichBackup.Name = "Lbl_SpazioRichBackup"
        Me.Lbl_SpazioRichBackup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_SpazioRichBackup.Size = New System.Drawing.Size(101, 17)
        Me.Lbl_SpazioRichBackup.TabIndex = 112
        Me.Lbl_SpazioRichBackup.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_SpazioDispBackup
        '
        Me.Lbl_SpazioDispBackup.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_SpazioDispBackup.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_SpazioDispBackup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_SpazioDispBackup.Location = New System.Drawing.Point(137, 106)
        Me.Lbl_SpazioDispBackup.Name = "Lbl_SpazioDispBackup"
        Me.Lbl_SpazioDispBackup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_SpazioDispBackup.Size = New System.Drawing.Size(101, 17)
        Me.Lbl_SpazioDispBackup.TabIndex = 111
        Me.Lbl_SpazioDispBackup.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Fme_12
        '
        Me._Fme_12.BackColor = System.Drawing.Color.Transparent
        Me._Fme_12.Controls.Add(Me.lbl_AggSystem32)
        Me._Fme_12.Controls.Add(Me.Label12)
        Me._Fme_12.Controls.Add(Me.Lbl_CopiaInCorso)
        Me._Fme_12.Controls.Add(Me.Label2)
        Me._Fme_12.Controls.Add(Me.txt_riep)
        Me._Fme_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Fme_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Fme_12.Location = New System.Drawing.Point(0, 88)
        Me._Fme_12.Name = "_Fme_12"
        Me._Fme_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Fme_12.Size = New System.Drawing.Size(443, 268)
        Me._Fme_12.TabIndex = 77
        '
        'lbl_AggSystem32
        '
        Me.lbl_AggSystem32.BackColor = System.Drawing.Color.Transparent
        Me.lbl_AggSystem32.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl_AggSystem32.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_AggSystem32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_AggSystem32.Location = New System.Drawing.Point(10, 237)
        Me.lbl_AggSystem32.Name = "lbl_AggSystem32"
        Me.lbl_AggSystem32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_AggSystem32.Size = New System.Drawing.Size(415, 15)
        Me.lbl_AggSystem32.TabIndex = 118
        Me.lbl_AggSystem32.Text = "Aggiornamento moduli in corso ..."
        Me.lbl_AggSystem32.Visible = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(10, 221)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(415, 15)
        Me.Label12.TabIndex = 117
        Me.Label12.Text = "Installazione file di sistema - Passo 1/1"
        Me.Label12.Visible = False
        '
        'Lbl_CopiaInCorso
        '
        Me.Lbl_CopiaInCorso.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl_CopiaInCorso.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_CopiaInCorso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_CopiaInCorso.Location = New System.Drawing.Point(16, 326)
        Me.Lbl_CopiaInCorso.Name = "Lbl_CopiaInCorso"
        Me.Lbl_CopiaInCorso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_CopiaInCorso.Size = New System.Drawing.Size(415, 15)
        Me.Lbl_CopiaInCorso.TabIndex = 80
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(5, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(415, 15)
        Me.Label2.TabIndex = 79
        Me.Label2.Text = "Informazioni sul sistema operativo:"
        '
        'txt_riep
        '
        Me.txt_riep.AcceptsReturn = True
        Me.txt_riep.BackColor = System.Drawing.SystemColors.Window
        Me.txt_riep.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_riep.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_riep.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txt_riep.Location = New System.Drawing.Point(6, 35)
        Me.txt_riep.MaxLength = 0
        Me.txt_riep.Multiline = True
        Me.txt_riep.Name = "txt_riep"
        Me.txt_riep.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_riep.Size = New System.Drawing.Size(429, 177)
        Me.txt_riep.TabIndex = 78
        '
        '_Fme_13
        '
        Me._Fme_13.BackColor = System.Drawing.Color.Transparent
        Me._Fme_13.Controls.Add(Me.List4)
        Me._Fme_13.Controls.Add(Me.List3)
        Me._Fme_13.Controls.Add(Me.List2)
        Me._Fme_13.Controls.Add(Me.List1)
        Me._Fme_13.Controls.Add(Me.List5Sistema)
        Me._Fme_13.Controls.Add(Me.picSistema)
        Me._Fme_13.Controls.Add(Me.picListSistema)
        Me._Fme_13.Controls.Add(Me._Lbl_install_Sistema)
        Me._Fme_13.Controls.Add(Me.picListUser)
        Me._Fme_13.Controls.Add(Me.picListPath)
        Me._Fme_13.Controls.Add(Me.picLstComp)
        Me._Fme_13.Controls.Add(Me._Pic_LogoGE_1)
        Me._Fme_13.Controls.Add(Me.picList)
        Me._Fme_13.Controls.Add(Me._Pic_LogoGS_1)
        Me._Fme_13.Controls.Add(Me._Lbl_Install_10)
        Me._Fme_13.Controls.Add(Me._Lbl_Install_4)
        Me._Fme_13.Controls.Add(Me.picUser)
        Me._Fme_13.Controls.Add(Me.picProc)
        Me._Fme_13.Controls.Add(Me.picMinReq)
        Me._Fme_13.Controls.Add(Me.picComp)
        Me._Fme_13.Controls.Add(Me._Lbl_Install_11)
        Me._Fme_13.Controls.Add(Me._Lbl_Install_6)
        Me._Fme_13.Controls.Add(Me._Lbl_Install_7)
        Me._Fme_13.Controls.Add(Me._Lbl_Install_9)
        Me._Fme_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Fme_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Fme_13.Location = New System.Drawing.Point(0, 4)
        Me._Fme_13.Name = "_Fme_13"
        Me._Fme_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Fme_13.Size = New System.Drawing.Size(443, 342)
        Me._Fme_13.TabIndex = 127
        '
        'List4
        '
        Me.List4.BackColor = System.Drawing.SystemColors.Window
        Me.List4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.List4.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._List4_ColumnHeader_1})
        Me.List4.Font = New System.Drawing.Font("Tahoma", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List4.FullRowSelect = True
        Me.List4.Location = New System.Drawing.Point(28, 166)
        Me.List4.Name = "List4"
        Me.List4.Size = New System.Drawing.Size(366, 80)
        Me.List4.TabIndex = 149
        Me.List4.UseCompatibleStateImageBehavior = False
        Me.List4.View = System.Windows.Forms.View.List
        Me.List4.Visible = False
        '
        '_List4_ColumnHeader_1
        '
        Me._List4_ColumnHeader_1.Text = "Nome"
        Me._List4_ColumnHeader_1.Width = 646
        '
        'List3
        '
        Me.List3.BackColor = System.Drawing.SystemColors.Window
        Me.List3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.List3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._List3_ColumnHeader_1})
        Me.List3.Font = New System.Drawing.Font("Tahoma", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List3.FullRowSelect = True
        Me.List3.Location = New System.Drawing.Point(28, 194)
        Me.List3.Name = "List3"
        Me.List3.Size = New System.Drawing.Size(366, 80)
        Me.List3.TabIndex = 142
        Me.List3.UseCompatibleStateImageBehavior = False
        Me.List3.View = System.Windows.Forms.View.List
        Me.List3.Visible = False
        '
        '_List3_ColumnHeader_1
        '
        Me._List3_ColumnHeader_1.Text = "Nome"
        Me._List3_ColumnHeader_1.Width = 646
        '
        'List2
        '
        Me.List2.BackColor = System.Drawing.SystemColors.Window
        Me.List2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.List2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._List2_ColumnHeader_1})
        Me.List2.Font = New System.Drawing.Font("Tahoma", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List2.FullRowSelect = True
        Me.List2.Location = New System.Drawing.Point(28, 222)
        Me.List2.Name = "List2"
        Me.List2.Size = New System.Drawing.Size(366, 80)
        Me.List2.TabIndex = 141
        Me.List2.UseCompatibleStateImageBehavior = False
        Me.List2.View = System.Windows.Forms.View.List
        Me.List2.Visible = False
        '
        '_List2_ColumnHeader_1
        '
        Me._List2_ColumnHeader_1.Text = "Nome"
        Me._List2_ColumnHeader_1.Width = 646
        '
        'List1
        '
        Me.List1.BackColor = System.Drawing.SystemColors.Window
        Me.List1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.List1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._List1_ColumnHeader_1})
        Me.List1.Font = New System.Drawing.Font("Tahoma", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List1.LabelEdit = True
        Me.List1.Location = New System.Drawing.Point(28, 250)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(366, 88)
        Me.List1.TabIndex = 143
        Me.List1.UseCompatibleStateImageBehavior = False
        Me.List1.View = System.Windows.Forms.View.List
        Me.List1.Visible = False
        '
        '_List1_ColumnHeader_1
        '
        Me._List1_ColumnHeader_1.Text = "nome"
        Me._List1_ColumnHeader_1.Width = 641
        '
        'List5Sistema
        '
        Me.List5Sistema.BackColor = System.Drawing.SystemColors.Window
        Me.List5Sistema.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.List5Sistema.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.List5Sistema.Font = New System.Drawing.Font("Tahoma", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List5Sistema.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List5Sistema.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.List5Sistema.LabelEdit = True
        Me.List5Sistema.Location = New System.Drawing.Point(28, 277)
        Me.List5Sistema.Name = "List5Sistema"
        Me.List5Sistema.Size = New System.Drawing.Size(407, 64)
        Me.List5Sistema.TabIndex = 154
        Me.List5Sistema.UseCompatibleStateImageBehavior = False
        Me.List5Sistema.View = System.Windows.Forms.View.Details
        Me.List5Sistema.Visible = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "nome"
        Me.ColumnHeader1.Width = 641
        '
        'picSistema
        '
        Me.picSistema.BackColor = System.Drawing.Color.Transparent
        Me.picSistema.Cursor = System.Windows.Forms.Cursors.Default
        Me.picSistema.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picSistema.Location = New System.Drawing.Point(371, 276)
        Me.picSistema.Name = "picSistema"
        Me.picSistema.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picSistema.Size = New System.Drawing.Size(23, 21)
        Me.picSistema.TabIndex = 153
        Me.picSistema.TabStop = False
        '
        'picListSistema
        '
        Me.picListSistema.BackColor = System.Drawing.SystemColors.Control
        Me.picListSistema.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picListSistema.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picListSistema.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picListSistema.Location = New System.Drawing.Point(6, 276)
        Me.picListSistema.Name = "picListSistema"
        Me.picListSistema.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picListSistema.Size = New System.Drawing.Size(14, 14)
        Me.picListSistema.TabIndex = 152
        Me.picListSistema.TabStop = False
        Me.picListSistema.Visible = False
        '
        '_Lbl_install_Sistema
        '
        Me._Lbl_install_Sistema.BackColor = System.Drawing.Color.Transparent
        Me._Lbl_install_Sistema.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Lbl_install_Sistema.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_install_Sistema.Location = New System.Drawing.Point(28, 277)
        Me._Lbl_install_Sistema.Name = "_Lbl_install_Sistema"
        Me._Lbl_install_Sistema.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_install_Sistema.Size = New System.Drawing.Size(337, 24)
        Me._Lbl_install_Sistema.TabIndex = 151
        Me._Lbl_install_Sistema.Text = "Verifica sistema"
        '
        'picListUser
        '
        Me.picListUser.BackColor = System.Drawing.SystemColors.Control
        Me.picListUser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picListUser.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picListUser.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picListUser.Location = New System.Drawing.Point(6, 166)
        Me.picListUser.Name = "picListUser"
        Me.picListUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picListUser.Size = New System.Drawing.Size(14, 14)
        Me.picListUser.TabIndex = 147
        Me.picListUser.TabStop = False
        Me.picListUser.Visible = False
        '
        'picListPath
        '
        Me.picListPath.BackColor = System.Drawing.SystemColors.Control
        Me.picListPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picListPath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picListPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picListPath.Location = New System.Drawing.Point(6, 194)
        Me.picListPath.Name = "picListPath"
        Me.picListPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picListPath.Size = New System.Drawing.Size(14, 14)
        Me.picListPath.TabIndex = 140
        Me.picListPath.TabStop = False
        Me.picListPath.Visible = False
        '
        'picLstComp
        '
        Me.picLstComp.BackColor = System.Drawing.SystemColors.Control
        Me.picLstComp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picLstComp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picLstComp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picLstComp.Location = New System.Drawing.Point(6, 222)
        Me.picLstComp.Name = "picLstComp"
        Me.picLstComp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picLstComp.Size = New System.Drawing.Size(14, 14)
        Me.picLstComp.TabIndex = 139
        Me.picLstComp.TabStop = False
        Me.picLstComp.Visible = False
        '
        '_Pic_LogoGE_1
        '
        Me._Pic_LogoGE_1.BackColor = System.Drawing.SystemColors.Window
        Me._Pic_LogoGE_1.BackgroundImage = CType(resources.GetObject("_Pic_LogoGE_1.BackgroundImage"), System.Drawing.Image)
        Me._Pic_LogoGE_1.Controls.Add(Me._Lbl_Welcome_1)
        Me._Pic_LogoGE_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Pic_LogoGE_1.Enabled = False
        Me._Pic_LogoGE_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Pic_LogoGE_1.Location = New System.Drawing.Point(6, 10)
        Me._Pic_LogoGE_1.Name = "_Pic_LogoGE_1"
        Me._Pic_LogoGE_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Pic_LogoGE_1.Size = New System.Drawing.Size(429, 85)
        Me._Pic_LogoGE_1.TabIndex = 137
        Me._Pic_LogoGE_1.TabStop = True
        Me._Pic_LogoGE_1.Visible = False
        '
        '_Lbl_Welcome_1
        '
        Me._Lbl_Welcome_1.BackColor = System.Drawing.Color.Transparent
        Me._Lbl_Welcome_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Lbl_Welcome_1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Lbl_Welcome_1.ForeColor = System.Drawing.Color.White
        Me._Lbl_Welcome_1.Location = New System.Drawing.Point(100, 66)
        Me._Lbl_Welcome_1.Name = "_Lbl_Welcome_1"
        Me._Lbl_Welcome_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Welcome_1.Size = New System.Drawing.Size(325, 17)
        Me._Lbl_Welcome_1.TabIndex = 138
        Me._Lbl_Welcome_1.Text = "benvenuti nel programma d'installazione"
        Me._Lbl_Welcome_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'picList
        '
        Me.picList.BackColor = System.Drawing.SystemColors.Control
        Me.picList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picList.Location = New System.Drawing.Point(6, 250)
        Me.picList.Name = "picList"
        Me.picList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picList.Size = New System.Drawing.Size(14, 14)
        Me.picList.TabIndex = 135
        Me.picList.TabStop = False
        Me.picList.Visible = False
        '
        '_Pic_LogoGS_1
        '
        Me._Pic_LogoGS_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Pic_LogoGS_1.Image = CType(resources.GetObject("_Pic_LogoGS_1.Image"), System.Drawing.Image)
        Me._Pic_LogoGS_1.Location = New System.Drawing.Point(6, 4)
        Me._Pic_LogoGS_1.Name = "_Pic_LogoGS_1"
        Me._Pic_LogoGS_1.Size = New System.Drawing.Size(430, 129)
        Me._Pic_LogoGS_1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._Pic_LogoGS_1.TabIndex = 150
        Me._Pic_LogoGS_1.TabStop = False
        Me._Pic_LogoGS_1.Visible = False
        '
        '_Lbl_Install_10
        '
        Me._Lbl_Install_10.BackColor = System.Drawing.Color.Transparent
        Me._Lbl_Install_10.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Lbl_Install_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Install_10.Location = New System.Drawing.Point(6, 134)
        Me._Lbl_Install_10.Name = "_Lbl_Install_10"
        Me._Lbl_Install_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Install_10.Size = New System.Drawing.Size(431, 30)
        Me._Lbl_Install_10.TabIndex = 136
        Me._Lbl_Install_10.Text = "Verifica requisiti minimi d'installazione"
        Me._Lbl_Install_10.Visible = False
        '
        '_Lbl_Install_4
        '
        Me._Lbl_Install_4.BackColor = System.Drawing.SystemColors.Control
        Me._Lbl_Install_4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Lbl_Install_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Install_4.Location = New System.Drawing.Point(8, -18)
        Me._Lbl_Install_4.Name = "_Lbl_Install_4"
        Me._Lbl_Install_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Install_4.Size = New System.Drawing.Size(309, 17)
        Me._Lbl_Install_4.TabIndex = 134
        Me._Lbl_Install_4.Text = "Verifica requisiti minimi d'installazione"
        '
        'picUser
        '
        Me.picUser.BackColor = System.Drawing.Color.Transparent
        Me.picUser.Cursor = System.Windows.Forms.Cursors.Default
        Me.picUser.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picUser.Location = New System.Drawing.Point(371, 162)
        Me.picUser.Name = "picUser"
        Me.picUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picUser.Size = New System.Drawing.Size(23, 19)
        Me.picUser.TabIndex = 148
        Me.picUser.TabStop = False
        '
        'picProc
        '
        Me.picProc.BackColor = System.Drawing.Color.Transparent
        Me.picProc.Cursor = System.Windows.Forms.Cursors.Default
        Me.picProc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picProc.Location = New System.Drawing.Point(371, 246)
        Me.picProc.Name = "picProc"
        Me.picProc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picProc.Size = New System.Drawing.Size(23, 21)
        Me.picProc.TabIndex = 130
        Me.picProc.TabStop = False
        '
        'picMinReq
        '
        Me.picMinReq.BackColor = System.Drawing.Color.Transparent
        Me.picMinReq.Cursor = System.Windows.Forms.Cursors.Default
        Me.picMinReq.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picMinReq.Location = New System.Drawing.Point(371, 190)
        Me.picMinReq.Name = "picMinReq"
        Me.picMinReq.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picMinReq.Size = New System.Drawing.Size(23, 19)
        Me.picMinReq.TabIndex = 129
        Me.picMinReq.TabStop = False
        '
        'picComp
        '
        Me.picComp.BackColor = System.Drawing.Color.Transparent
        Me.picComp.Cursor = System.Windows.Forms.Cursors.Default
        Me.picComp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picComp.Location = New System.Drawing.Point(371, 220)
        Me.picComp.Name = "picComp"
        Me.picComp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picComp.Size = New System.Drawing.Size(23, 17)
        Me.picComp.TabIndex = 128
        Me.picComp.TabStop = False
        '
        '_Lbl_Install_11
        '
        Me._Lbl_Install_11.BackColor = System.Drawing.Color.Transparent
        Me._Lbl_Install_11.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Lbl_Install_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Install_11.Location = New System.Drawing.Point(28, 166)
        Me._Lbl_Install_11.Name = "_Lbl_Install_11"
        Me._Lbl_Install_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Install_11.Size = New System.Drawing.Size(337, 15)
        Me._Lbl_Install_11.TabIndex = 146
        Me._Lbl_Install_11.Text = "Verifica permessi utente"
        '
        '_Lbl_Install_6
        '
        Me._Lbl_Install_6.BackColor = System.Drawing.Color.Transparent
        Me._Lbl_Install_6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Lbl_Install_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Install_6.Location = New System.Drawing.Point(28, 250)
        Me._Lbl_Install_6.Name = "_Lbl_Install_6"
        Me._Lbl_Install_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Install_6.Size = New System.Drawing.Size(337, 24)
        Me._Lbl_Install_6.TabIndex = 133
        Me._Lbl_Install_6.Text = "Verifica processi SolraDex attivi"
        '
        '_Lbl_Install_7
        '
        Me._Lbl_Install_7.BackColor = System.Drawing.Color.Transparent
        Me._Lbl_Install_7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Lbl_Install_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Install_7.Location = New System.Drawing.Point(28, 222)
        Me._Lbl_Install_7.Name = "_Lbl_Install_7"
        Me._Lbl_Install_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Install_7.Size = New System.Drawing.Size(343, 27)
        Me._Lbl_Install_7.TabIndex = 132
        Me._Lbl_Install_7.Text = "Verifica compatibilità versione"
        '
        '_Lbl_Install_9
        '
        Me._Lbl_Install_9.BackColor = System.Drawing.Color.Transparent
        Me._Lbl_Install_9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Lbl_Install_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Lbl_Install_9.Location = New System.Drawing.Point(28, 194)
        Me._Lbl_Install_9.Name = "_Lbl_Install_9"
        Me._Lbl_Install_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Lbl_Install_9.Size = New System.Drawing.Size(337, 39)
        Me._Lbl_Install_9.TabIndex = 131
        Me._Lbl_Install_9.Text = "Verifica congruenza prodotto"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "SETUP.ico")
        Me.ImageList1.Images.SetKeyName(1, "Checked")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        '
        '_Fme_1
        '
        Me._Fme_1.BackColor = System.Drawing.Color.Transparent
        Me._Fme_1.Controls.Add(Me.lbl_directory)
        Me._Fme_1.Controls.Add(Me.Fme_DirLocale)
        Me._Fme_1.Controls.Add(Me.Lbl_SpazioRichiestoW)
        Me._Fme_1.Controls.Add(Me.Lbl_SpazioDisponibileW)
        Me._Fme_1.Controls.Add(Me.Lbl_SpazioRichiesto)
        Me._Fme_1.Controls.Add(Me.Lbl_SpazioDisponibile)
        Me._Fme_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Fme_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Fme_1.Location = New System.Drawing.Point(0, 92)
        Me._Fme_1.Name = "_Fme_1"
        Me._Fme_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Fme_1.Size = New System.Drawing.Size(443, 254)
        Me._Fme_1.TabIndex = 3
        '
        'lbl_directory
        '
        Me.lbl_directory.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_directory.Location = New System.Drawing.Point(17, 8)
        Me.lbl_directory.Name = "lbl_directory"
        Me.lbl_directory.Size = New System.Drawing.Size(417, 73)
        Me.lbl_directory.TabIndex = 33
        Me.lbl_directory.Text = "Label16"
        '
        'Fme_DirLocale
        '
        Me.Fme_DirLocale.BackColor = System.Drawing.Color.Transparent
        Me.Fme_DirLocale.Controls.Add(Me.Txt_DirLocale)
        Me.Fme_DirLocale.Controls.Add(Me.Cmd_SfogliaClient)
        Me.Fme_DirLocale.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fme_DirLocale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Fme_DirLocale.Location = New System.Drawing.Point(8, 188)
        Me.Fme_DirLocale.Name = "Fme_DirLocale"
        Me.Fme_DirLocale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fme_DirLocale.Size = New System.Drawing.Size(427, 63)
        Me.Fme_DirLocale.TabIndex = 7
        Me.Fme_DirLocale.TabStop = False
        Me.Fme_DirLocale.Text = "Directory locale"
        '
        'Txt_DirLocale
        '
        Me.Txt_DirLocale.AcceptsReturn = True
        Me.Txt_DirLocale.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_DirLocale.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_DirLocale.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_DirLocale.Location = New System.Drawing.Point(12, 30)
        Me.Txt_DirLocale.MaxLength = 0
        Me.Txt_DirLocale.Name = "Txt_DirLocale"
        Me.Txt_DirLocale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_DirLocale.Size = New System.Drawing.Size(307, 22)
        Me.Txt_DirLocale.TabIndex = 9
        '
        'Cmd_SfogliaClient
        '
        Me.Cmd_SfogliaClient.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_SfogliaClient.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_SfogliaClient.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmd_SfogliaClient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_SfogliaClient.Location = New System.Drawing.Point(334, 28)
        Me.Cmd_SfogliaClient.Name = "Cmd_SfogliaClient"
        Me.Cmd_SfogliaClient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_SfogliaClient.Size = New System.Drawing.Size(80, 24)
        Me.Cmd_SfogliaClient.TabIndex = 8
        Me.Cmd_SfogliaClient.Text = "Sfoglia..."
        Me.Cmd_SfogliaClient.UseVisualStyleBackColor = False
        '
        'Lbl_SpazioRichiestoW
        '
        Me.Lbl_SpazioRichiestoW.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_SpazioRichiestoW.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_SpazioRichiestoW.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_SpazioRichiestoW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_SpazioRichiestoW.Location = New System.Drawing.Point(16, 133)
        Me.Lbl_SpazioRichiestoW.Name = "Lbl_SpazioRichiestoW"
        Me.Lbl_SpazioRichiestoW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_SpazioRichiestoW.Size = New System.Drawing.Size(133, 17)
        Me.Lbl_SpazioRichiestoW.TabIndex = 32
        Me.Lbl_SpazioRichiestoW.Text = "Spazio richiesto:"
        '
        'Lbl_SpazioDisponibileW
        '
        Me.Lbl_SpazioDisponibileW.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_SpazioDisponibileW.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_SpazioDisponibileW.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_SpazioDisponibileW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_SpazioDisponibileW.Location = New System.Drawing.Point(16, 151)
        Me.Lbl_SpazioDisponibileW.Name = "Lbl_SpazioDisponibileW"
        Me.Lbl_SpazioDisponibileW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_SpazioDisponibileW.Size = New System.Drawing.Size(133, 17)
        Me.Lbl_SpazioDisponibileW.TabIndex = 31
        Me.Lbl_SpazioDisponibileW.Text = "Spazio disponibile:"
        '
        'Lbl_SpazioRichiesto
        '
        Me.Lbl_SpazioRichiesto.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_SpazioRichiesto.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_SpazioRichiesto.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_SpazioRichiesto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_SpazioRichiesto.Location = New System.Drawing.Point(136, 133)
        Me.Lbl_SpazioRichiesto.Name = "Lbl_SpazioRichiesto"
        Me.Lbl_SpazioRichiesto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_SpazioRichiesto.Size = New System.Drawing.Size(101, 17)
        Me.Lbl_SpazioRichiesto.TabIndex = 30
        Me.Lbl_SpazioRichiesto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_SpazioDisponibile
        '
        Me.Lbl_SpazioDisponibile.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_SpazioDisponibile.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_SpazioDisponibile.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_SpazioDisponibile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_SpazioDisponibile.Location = New System.Drawing.Point(136, 151)
        Me.Lbl_SpazioDisponibile.Name = "Lbl_SpazioDisponibile"
        Me.Lbl_SpazioDisponibile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_SpazioDisponibile.Size = New System.Drawing.Size(101, 17)
        Me.Lbl_SpazioDisponibile.TabIndex = 29
        Me.Lbl_SpazioDisponibile.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_Fme_2
        '
        Me._Fme_2.BackColor = System.Drawing.Color.Transparent
        Me._Fme_2.Controls.Add(Me.lbl_scegliscrystal)
        Me._Fme_2.Controls.Add(Me.Frame2)
        Me._Fme_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Fme_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Fme_2.Location = New System.Drawing.Point(0, 90)
        Me._Fme_2.Name = "_Fme_2"
        Me._Fme_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Fme_2.Size = New System.Drawing.Size(443, 266)
        Me._Fme_2.TabIndex = 14
        '
        'lbl_scegliscrystal
        '
        Me.lbl_scegliscrystal.Location = New System.Drawing.Point(8, 16)
        Me.lbl_scegliscrystal.Name = "lbl_scegliscrystal"
        Me.lbl_scegliscrystal.Size = New System.Drawing.Size(427, 75)
        Me.lbl_scegliscrystal.TabIndex = 16
        Me.lbl_scegliscrystal.Text = "Label16"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.Txt_DirCrystal)
        Me.Frame2.Controls.Add(Me.Cmd_SfogliaCrystal)
        Me.Frame2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 176)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(427, 63)
        Me.Frame2.TabIndex = 15
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Directory Crystal"
        '
        'Txt_DirCrystal
        '
        Me.Txt_DirCrystal.AcceptsReturn = True
        Me.Txt_DirCrystal.BackColor = System.Drawing.SystemColors.Control
        Me.Txt_DirCrystal.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_DirCrystal.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt_DirCrystal.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_DirCrystal.Location = New System.Drawing.Point(12, 30)
        Me.Txt_DirCrystal.MaxLength = 0
        Me.Txt_DirCrystal.Name = "Txt_DirCrystal"
        Me.Txt_DirCrystal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_DirCrystal.Size = New System.Drawing.Size(307, 22)
        Me.Txt_DirCrystal.TabIndex = 17
        '
        'Cmd_SfogliaCrystal
        '
        Me.Cmd_SfogliaCrystal.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_SfogliaCrystal.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_SfogliaCrystal.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmd_SfogliaCrystal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_SfogliaCrystal.Location = New System.Drawing.Point(334, 28)
        Me.Cmd_SfogliaCrystal.Name = "Cmd_SfogliaCrystal"
        Me.Cmd_SfogliaCrystal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_SfogliaCrystal.Size = New System.Drawing.Size(80, 24)
        Me.Cmd_SfogliaCrystal.TabIndex = 16
        Me.Cmd_SfogliaCrystal.Text = "Sfoglia..."
        Me.Cmd_SfogliaCrystal.UseVisualStyleBackColor = False
        '
        '_Fme_3
        '
        Me._Fme_3.BackColor = System.Drawing.Color.Transparent
        Me._Fme_3.Controls.Add(Me.lbl_scegliserver)
        Me._Fme_3.Controls.Add(Me.Fme_Server)
        Me._Fme_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Fme_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Fme_3.Location = New System.Drawing.Point(0, 90)
        Me._Fme_3.Name = "_Fme_3"
        Me._Fme_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Fme_3.Size = New System.Drawing.Size(443, 266)
        Me._Fme_3.TabIndex = 4
        '
        'lbl_scegliserver
        '
        Me.lbl_scegliserver.Location = New System.Drawing.Point(10, 12)
        Me.lbl_scegliserver.Name = "lbl_scegliserver"
        Me.lbl_scegliserver.Size = New System.Drawing.Size(424, 97)
        Me.lbl_scegliserver.TabIndex = 11
        Me.lbl_scegliserver.Text = "Label16"
        '
        'Fme_Server
        '
        Me.Fme_Server.BackColor = System.Drawing.Color.Transparent
        Me.Fme_Server.Controls.Add(Me.Cmd_SfogliaServer)
        Me.Fme_Server.Controls.Add(Me.Txt_DirServer)
        Me.Fme_Server.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fme_Server.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Fme_Server.Location = New System.Drawing.Point(8, 176)
        Me.Fme_Server.Name = "Fme_Server"
        Me.Fme_Server.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fme_Server.Size = New System.Drawing.Size(427, 63)
        Me.Fme_Server.TabIndex = 10
        Me.Fme_Server.TabStop = False
        Me.Fme_Server.Text = "Directory Server"
        '
        'Cmd_SfogliaServer
        '
        Me.Cmd_SfogliaServer.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_SfogliaServer.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_SfogliaServer.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmd_SfogliaServer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_SfogliaServer.Location = New System.Drawing.Point(334, 28)
        Me.Cmd_SfogliaServer.Name = "Cmd_SfogliaServer"
        Me.Cmd_SfogliaServer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_SfogliaServer.Size = New System.Drawing.Size(80, 24)
        Me.Cmd_SfogliaServer.TabIndex = 12
        Me.Cmd_SfogliaServer.Text = "Sfoglia..."
        Me.Cmd_SfogliaServer.UseVisualStyleBackColor = False
        '
        'Txt_DirServer
        '
        Me.Txt_DirServer.AcceptsReturn = True
        Me.Txt_DirServer.BackColor = System.Drawing.SystemColors.Control
        Me.Txt_DirServer.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_DirServer.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt_DirServer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_DirServer.Location = New System.Drawing.Point(12, 30)
        Me.Txt_DirServer.MaxLength = 0
        Me.Txt_DirServer.Name = "Txt_DirServer"
        Me.Txt_DirServer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_DirServer.Size = New System.Drawing.Size(307, 22)
        Me.Txt_DirServer.TabIndex = 11
        '
        '_Fme_4
        '
        Me._Fme_4.BackColor = System.Drawing.Color.Transparent
        Me._Fme_4.Controls.Add(Me.lbl_scegliscript)
        Me._Fme_4.Controls.Add(Me.Fme_DirScript)
        Me._Fme_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Fme_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Fme_4.Location = New System.Drawing.Point(0, 90)
        Me._Fme_4.Name = "_Fme_4"
        Me._Fme_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Fme_4.Size = New System.Drawing.Size(443, 269)
        Me._Fme_4.TabIndex = 6
        '
        'lbl_scegliscript
        '
        Me.lbl_scegliscript.Location = New System.Drawing.Point(10, 12)
        Me.lbl_scegliscript.Name = "lbl_scegliscript"
        Me.lbl_scegliscript.Size = New System.Drawing.Size(425, 81)
        Me.lbl_scegliscript.TabIndex = 51
        Me.lbl_scegliscript.Text = "Label16"
        '
        'Fme_DirScript
        '
        Me.Fme_DirScript.BackColor = System.Drawing.Color.Transparent
        Me.Fme_DirScript.Controls.Add(Me.Cmd_SfogliaScript)
        Me.Fme_DirScript.Controls.Add(Me.Txt_DirScript)
        Me.Fme_DirScript.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fme_DirScript.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Fme_DirScript.Location = New System.Drawing.Point(8, 168)
        Me.Fme_DirScript.Name = "Fme_DirScript"
        Me.Fme_DirScript.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fme_DirScript.Size = New System.Drawing.Size(427, 63)
        Me.Fme_DirScript.TabIndex = 50
        Me.Fme_DirScript.TabStop = False
        Me.Fme_DirScript.Text = "Directory Script"
        '
        'Cmd_SfogliaScript
        '
        Me.Cmd_SfogliaScript.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_SfogliaScript.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_SfogliaScript.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmd_SfogliaScript.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_SfogliaScript.Location = New System.Drawing.Point(334, 28)
        Me.Cmd_SfogliaScript.Name = "Cmd_SfogliaScript"
        Me.Cmd_SfogliaScript.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_SfogliaScript.Size = New System.Drawing.Size(80, 24)
        Me.Cmd_SfogliaScript.TabIndex = 52
        Me.Cmd_SfogliaScript.Text = "Sfoglia..."
        Me.Cmd_SfogliaScript.UseVisualStyleBackColor = False
        '
        'Txt_DirScript
        '
        Me.Txt_DirScript.AcceptsReturn = True
        Me.Txt_DirScript.BackColor = System.Drawing.SystemColors.Control
        Me.Txt_DirScript.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_DirScript.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt_DirScript.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_DirScript.Location = New System.Drawing.Point(12, 30)
        Me.Txt_DirScript.MaxLength = 0
        Me.Txt_DirScript.Name = "Txt_DirScript"
        Me.Txt_DirScript.ReadOnly = True
        Me.Txt_DirScript.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_DirScript.Size = New System.Drawing.Size(307, 22)
        Me.Txt_DirScript.TabIndex = 51
        '
        '_Fme_5
        '
        Me._Fme_5.BackColor = System.Drawing.Color.Transparent
        Me._Fme_5.Controls.Add(Me.Frame3)
        Me._Fme_5.Controls.Add(Me.lbl_connessione)
        Me._Fme_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Fme_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Fme_5.Location = New System.Drawing.Point(0, 90)
        Me._Fme_5.Name = "_Fme_5"
        Me._Fme_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Fme_5.Size = New System.Drawing.Size(443, 269)
        Me._Fme_5.TabIndex = 13
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me.Txt_SaWorkstation)
        Me.Frame3.Controls.Add(Me.Txt_Database)
        Me.Frame3.Controls.Add(Me.Txt_SaPassword)
        Me.Frame3.Controls.Add(Me.Txt_SaLogin)
        Me.Frame3.Controls.Add(Me._Label6_5)
        Me.Frame3.Controls.Add(Me.Lbl_Database)
        Me.Frame3.Controls.Add(Me.Label15)
        Me.Frame3.Controls.Add(Me._Label6_3)
        Me.Frame3.Controls.Add(Me._Label6_4)
        Me.Frame3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(6, 89)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(431, 155)
        Me.Frame3.TabIndex = 57
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Connessione SQL Server"
        '
        'Txt_SaWorkstation
        '
        Me.Txt_SaWorkstation.AcceptsReturn = True
        Me.Txt_SaWorkstation.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_SaWorkstation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_SaWorkstation.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt_SaWorkstation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_SaWorkstation.Location = New System.Drawing.Point(151, 56)
        Me.Txt_SaWorkstation.MaxLength = 0
        Me.Txt_SaWorkstation.Name = "Txt_SaWorkstation"
        Me.Txt_SaWorkstation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_SaWorkstation.Size = New System.Drawing.Size(149, 22)
        Me.Txt_SaWorkstation.TabIndex = 67
        '
        'Txt_Database
        '
        Me.Txt_Database.AcceptsReturn = True
        Me.Txt_Database.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_Database.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_Database.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt_Database.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_Database.Location = New System.Drawing.Point(151, 32)
        Me.Txt_Database.MaxLength = 0
        Me.Txt_Database.Name = "Txt_Database"
        Me.Txt_Database.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_Database.Size = New System.Drawing.Size(149, 22)
        Me.Txt_Database.TabIndex = 63
        '
        'Txt_SaPassword
        '
        Me.Txt_SaPassword.AcceptsReturn = True
        Me.Txt_SaPassword.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_SaPassword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_SaPassword.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt_SaPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_SaPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Txt_SaPassword.Location = New System.Drawing.Point(151, 104)
        Me.Txt_SaPassword.MaxLength = 0
        Me.Txt_SaPassword.Name = "Txt_SaPassword"
        Me.Txt_SaPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Txt_SaPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_SaPassword.Size = New System.Drawing.Size(149, 22)
        Me.Txt_SaPassword.TabIndex = 69
        '
        'Txt_SaLogin
        '
        Me.Txt_SaLogin.AcceptsReturn = True
        Me.Txt_SaLogin.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_SaLogin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_SaLogin.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt_SaLogin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_SaLogin.Location = New System.Drawing.Point(151, 80)
        Me.Txt_SaLogin.MaxLength = 0
        Me.Txt_SaLogin.Name = "Txt_SaLogin"
        Me.Txt_SaLogin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_SaLogin.Size = New System.Drawing.Size(149, 22)
        Me.Txt_SaLogin.TabIndex = 68
        '
        '_Label6_5
        '
        Me._Label6_5.BackColor = System.Drawing.Color.Transparent
        Me._Label6_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_5.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label6_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label6_5.Location = New System.Drawing.Point(93, 58)
        Me._Label6_5.Name = "_Label6_5"
        Me._Label6_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_5.Size = New System.Drawing.Size(51, 21)
        Me._Label6_5.TabIndex = 68
        Me._Label6_5.Text = "Server di rete"
        '
        'Lbl_Database
        '
        Me.Lbl_Database.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_Database.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_Database.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Database.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_Database.Location = New System.Drawing.Point(91, 34)
        Me.Lbl_Database.Name = "Lbl_Database"
        Me.Lbl_Database.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_Database.Size = New System.Drawing.Size(55, 21)
        Me.Lbl_Database.TabIndex = 64
        Me.Lbl_Database.Text = "Database"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label15.Location = New System.Drawing.Point(8, 136)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(275, 13)
        Me.Label15.TabIndex = 62
        Me.Label15.Text = "Connettersi con l'utente amministratore (sa)"
        '
        '_Label6_3
        '
        Me._Label6_3.BackColor = System.Drawing.Color.Transparent
        Me._Label6_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label6_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label6_3.Location = New System.Drawing.Point(88, 108)
        Me._Label6_3.Name = "_Label6_3"
        Me._Label6_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_3.Size = New System.Drawing.Size(56, 21)
        Me._Label6_3.TabIndex = 61
        Me._Label6_3.Text = "Password"
        '
        '_Label6_4
        '
        Me._Label6_4.BackColor = System.Drawing.Color.Transparent
        Me._Label6_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label6_4.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label6_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label6_4.Location = New System.Drawing.Point(87, 82)
        Me._Label6_4.Name = "_Label6_4"
        Me._Label6_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label6_4.Size = New System.Drawing.Size(58, 21)
        Me._Label6_4.TabIndex = 60
        Me._Label6_4.Text = "Username"
        '
        'lbl_connessione
        '
        Me.lbl_connessione.Location = New System.Drawing.Point(12, 12)
        Me.lbl_connessione.Name = "lbl_connessione"
        Me.lbl_connessione.Size = New System.Drawing.Size(425, 57)
        Me.lbl_connessione.TabIndex = 58
        Me.lbl_connessione.Text = "Label16"
        '
        '_Fme_6
        '
        Me._Fme_6.BackColor = System.Drawing.Color.Transparent
        Me._Fme_6.Controls.Add(Me.lbl_restore)
        Me._Fme_6.Controls.Add(Me.Tab_Backup)
        Me._Fme_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Fme_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Fme_6.Location = New System.Drawing.Point(0, 90)
        Me._Fme_6.Name = "_Fme_6"
        Me._Fme_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Fme_6.Size = New System.Drawing.Size(443, 269)
        Me._Fme_6.TabIndex = 19
        '
        'lbl_restore
        '
        Me.lbl_restore.AutoSize = True
        Me.lbl_restore.Location = New System.Drawing.Point(12, 16)
        Me.lbl_restore.Name = "lbl_restore"
        Me.lbl_restore.Size = New System.Drawing.Size(46, 13)
        Me.lbl_restore.TabIndex = 34
        Me.lbl_restore.Text = "Label16"
        '
        'Tab_Backup
        '
        Me.Tab_Backup.Controls.Add(Me.TabDatabase)
        Me.Tab_Backup.Controls.Add(Me.TabFile)
        Me.Tab_Backup.ItemSize = New System.Drawing.Size(42, 18)
        Me.Tab_Backup.Location = New System.Drawing.Point(6, 126)
        Me.Tab_Backup.Name = "Tab_Backup"
        Me.Tab_Backup.SelectedIndex = 0
        Me.Tab_Backup.Size = New System.Drawing.Size(429, 125)
        Me.Tab_Backup.TabIndex = 33
        '
        'TabDatabase
        '
        Me.TabDatabase.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabDatabase.Controls.Add(Me.Cmd_SfogliaBackup2)
        Me.TabDatabase.Controls.Add(Me.Txt_BackupPath2)
        Me.TabDatabase.Controls.Add(Me.Label6)
        Me.TabDatabase.Controls.Add(Me.Txt_DatabaseName2)
        Me.TabDatabase.Controls.Add(Me.Label1)
        Me.TabDatabase.Location = New System.Drawing.Point(4, 22)
        Me.TabDatabase.Name = "TabDatabase"
        Me.TabDatabase.Size = New System.Drawing.Size(421, 99)
        Me.TabDatabase.TabIndex = 0
        Me.TabDatabase.Text = "Database"
        '
        'Cmd_SfogliaBackup2
        '
        Me.Cmd_SfogliaBackup2.Location = New System.Drawing.Point(332, 64)
        Me.Cmd_SfogliaBackup2.Name = "Cmd_SfogliaBackup2"
        Me.Cmd_SfogliaBackup2.Size = New System.Drawing.Size(75, 23)
        Me.Cmd_SfogliaBackup2.TabIndex = 4
        Me.Cmd_SfogliaBackup2.Text = "Sfoglia"
        Me.Cmd_SfogliaBackup2.UseVisualStyleBackColor = True
        '
        'Txt_BackupPath2
        '
        Me.Txt_BackupPath2.Location = New System.Drawing.Point(14, 66)
        Me.Txt_BackupPath2.Name = "Txt_BackupPath2"
        Me.Txt_BackupPath2.Size = New System.Drawing.Size(303, 22)
        Me.Txt_BackupPath2.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "File di backup:"
        '
        'Txt_DatabaseName2
        '
        Me.Txt_DatabaseName2.Location = New System.Drawing.Point(148, 16)
        Me.Txt_DatabaseName2.Name = "Txt_DatabaseName2"
        Me.Txt_DatabaseName2.Size = New System.Drawing.Size(169, 22)
        Me.Txt_DatabaseName2.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Crea come database:"
        '
        'TabFile
        '
        Me.TabFile.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabFile.Controls.Add(Me.Txt_BackupLogLogicalFile2)
        Me.TabFile.Controls.Add(Me.Txt_BackupDataLogicalFile2)
        Me.TabFile.Controls.Add(Me.Cmd_SfogliaLogPath2)
        Me.TabFile.Controls.Add(Me.Txt_BackupLogPhysicalFile2)
        Me.TabFile.Controls.Add(Me.Cmd_SfogliaDataPath2)
        Me.TabFile.Controls.Add(Me.Txt_BackupDataPhysicalFile2)
        Me.TabFile.Location = New System.Drawing.Point(4, 22)
        Me.TabFile.Name = "TabFile"
        Me.TabFile.Size = New System.Drawing.Size(421, 99)
        Me.TabFile.TabIndex = 1
        Me.TabFile.Text = "File"
        '
        'Txt_BackupLogLogicalFile2
        '
        Me.Txt_BackupLogLogicalFile2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Txt_BackupLogLogicalFile2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Txt_BackupLogLogicalFile2.Location = New System.Drawing.Point(7, 66)
        Me.Txt_BackupLogLogicalFile2.Name = "Txt_BackupLogLogicalFile2"
        Me.Txt_BackupLogLogicalFile2.Size = New System.Drawing.Size(88, 15)
        Me.Txt_BackupLogLogicalFile2.TabIndex = 5
        '
        'Txt_BackupDataLogicalFile2
        '
        Me.Txt_BackupDataLogicalFile2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Txt_BackupDataLogicalFile2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Txt_BackupDataLogicalFile2.Location = New System.Drawing.Point(7, 28)
        Me.Txt_BackupDataLogicalFile2.Name = "Txt_BackupDataLogicalFile2"
        Me.Txt_BackupDataLogicalFile2.Size = New System.Drawing.Size(88, 15)
        Me.Txt_BackupDataLogicalFile2.TabIndex = 4
        '
        'Cmd_SfogliaLogPath2
        '
        Me.Cmd_SfogliaLogPath2.Location = New System.Drawing.Point(324, 62)
        Me.Cmd_SfogliaLogPath2.Name = "Cmd_SfogliaLogPath2"
        Me.Cmd_SfogliaLogPath2.Size = New System.Drawing.Size(75, 23)
        Me.Cmd_SfogliaLogPath2.TabIndex = 3
        Me.Cmd_SfogliaLogPath2.Text = "Sfoglia..."
        Me.Cmd_SfogliaLogPath2.UseVisualStyleBackColor = True
        '
        'Txt_BackupLogPhysicalFile2
        '
        Me.Txt_BackupLogPhysicalFile2.Location = New System.Drawing.Point(101, 63)
        Me.Txt_BackupLogPhysicalFile2.Name = "Txt_BackupLogPhysicalFile2"
        Me.Txt_BackupLogPhysicalFile2.Size = New System.Drawing.Size(210, 22)
        Me.Txt_BackupLogPhysicalFile2.TabIndex = 2
        '
        'Cmd_SfogliaDataPath2
        '
        Me.Cmd_SfogliaDataPath2.Location = New System.Drawing.Point(324, 26)
        Me.Cmd_SfogliaDataPath2.Name = "Cmd_SfogliaDataPath2"
        Me.Cmd_SfogliaDataPath2.Size = New System.Drawing.Size(75, 23)
        Me.Cmd_SfogliaDataPath2.TabIndex = 1
        Me.Cmd_SfogliaDataPath2.Text = "Sfoglia..."
        Me.Cmd_SfogliaDataPath2.UseVisualStyleBackColor = True
        '
        'Txt_BackupDataPhysicalFile2
        '
        Me.Txt_BackupDataPhysicalFile2.Location = New System.Drawing.Point(101, 27)
        Me.Txt_BackupDataPhysicalFile2.Name = "Txt_BackupDataPhysicalFile2"
        Me.Txt_BackupDataPhysicalFile2.Size = New System.Drawing.Size(210, 22)
        Me.Txt_BackupDataPhysicalFile2.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(0, -30)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(405, 23)
        Me.Label11.TabIndex = 40
        Me.Label11.Text = "Indicare la cartella nella quale saranno allocati i file."
        '
        'Lbl_IndicaBackup
        '
        Me.Lbl_IndicaBackup.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl_IndicaBackup.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_IndicaBackup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_IndicaBackup.Location = New System.Drawing.Point(14, 74)
        Me.Lbl_IndicaBackup.Name = "Lbl_IndicaBackup"
        Me.Lbl_IndicaBackup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_IndicaBackup.Size = New System.Drawing.Size(69, 17)
        Me.Lbl_IndicaBackup.TabIndex = 35
        Me.Lbl_IndicaBackup.Text = "File di backup:"
        '
        'Lbl_NomeNuovoDB
        '
        Me.Lbl_NomeNuovoDB.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl_NomeNuovoDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_NomeNuovoDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_NomeNuovoDB.Location = New System.Drawing.Point(14, 50)
        Me.Lbl_NomeNuovoDB.Name = "Lbl_NomeNuovoDB"
        Me.Lbl_NomeNuovoDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_NomeNuovoDB.Size = New System.Drawing.Size(113, 13)
        Me.Lbl_NomeNuovoDB.TabIndex = 42
        Me.Lbl_NomeNuovoDB.Text = "Crea come database:"
        '
        'Cmd_SfogliaBackup
        '
        Me.Cmd_SfogliaBackup.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_SfogliaBackup.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_SfogliaBackup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_SfogliaBackup.Location = New System.Drawing.Point(338, 90)
        Me.Cmd_SfogliaBackup.Name = "Cmd_SfogliaBackup"
        Me.Cmd_SfogliaBackup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_SfogliaBackup.Size = New System.Drawing.Size(80, 24)
        Me.Cmd_SfogliaBackup.TabIndex = 34
        Me.Cmd_SfogliaBackup.Text = "Sfoglia..."
        Me.Cmd_SfogliaBackup.UseVisualStyleBackColor = False
        '
        'Txt_BackupPath
        '
        Me.Txt_BackupPath.AcceptsReturn = True
        Me.Txt_BackupPath.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_BackupPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_BackupPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_BackupPath.Location = New System.Drawing.Point(12, 92)
        Me.Txt_BackupPath.MaxLength = 0
        Me.Txt_BackupPath.Name = "Txt_BackupPath"
        Me.Txt_BackupPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_BackupPath.Size = New System.Drawing.Size(307, 20)
        Me.Txt_BackupPath.TabIndex = 41
        '
        'Txt_DatabaseName
        '
        Me.Txt_DatabaseName.AcceptsReturn = True
        Me.Txt_DatabaseName.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_DatabaseName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_DatabaseName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_DatabaseName.Location = New System.Drawing.Point(124, 48)
        Me.Txt_DatabaseName.MaxLength = 0
        Me.Txt_DatabaseName.Name = "Txt_DatabaseName"
        Me.Txt_DatabaseName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_DatabaseName.Size = New System.Drawing.Size(195, 20)
        Me.Txt_DatabaseName.TabIndex = 43
        '
        'Txt_BackupLogLogicalFile
        '
        Me.Txt_BackupLogLogicalFile.AcceptsReturn = True
        Me.Txt_BackupLogLogicalFile.BackColor = System.Drawing.SystemColors.Control
        Me.Txt_BackupLogLogicalFile.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Txt_BackupLogLogicalFile.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_BackupLogLogicalFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_BackupLogLogicalFile.Location = New System.Drawing.Point(8, 88)
        Me.Txt_BackupLogLogicalFile.MaxLength = 0
        Me.Txt_BackupLogLogicalFile.Name = "Txt_BackupLogLogicalFile"
        Me.Txt_BackupLogLogicalFile.ReadOnly = True
        Me.Txt_BackupLogLogicalFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_BackupLogLogicalFile.Size = New System.Drawing.Size(93, 13)
        Me.Txt_BackupLogLogicalFile.TabIndex = 45
        '
        'Txt_BackupDataLogicalFile
        '
        Me.Txt_BackupDataLogicalFile.AcceptsReturn = True
        Me.Txt_BackupDataLogicalFile.BackColor = System.Drawing.SystemColors.Control
        Me.Txt_BackupDataLogicalFile.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Txt_BackupDataLogicalFile.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_BackupDataLogicalFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_BackupDataLogicalFile.Location = New System.Drawing.Point(8, 64)
        Me.Txt_BackupDataLogicalFile.MaxLength = 0
        Me.Txt_BackupDataLogicalFile.Name = "Txt_BackupDataLogicalFile"
        Me.Txt_BackupDataLogicalFile.ReadOnly = True
        Me.Txt_BackupDataLogicalFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_BackupDataLogicalFile.Size = New System.Drawing.Size(93, 13)
        Me.Txt_BackupDataLogicalFile.TabIndex = 44
        '
        'Txt_BackupLogPhysicalFile
        '
        Me.Txt_BackupLogPhysicalFile.AcceptsReturn = True
        Me.Txt_BackupLogPhysicalFile.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_BackupLogPhysicalFile.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_BackupLogPhysicalFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_BackupLogPhysicalFile.Location = New System.Drawing.Point(108, 90)
        Me.Txt_BackupLogPhysicalFile.MaxLength = 0
        Me.Txt_BackupLogPhysicalFile.Name = "Txt_BackupLogPhysicalFile"
        Me.Txt_BackupLogPhysicalFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_BackupLogPhysicalFile.Size = New System.Drawing.Size(221, 20)
        Me.Txt_BackupLogPhysicalFile.TabIndex = 39
        '
        'Cmd_SfogliaLogPath
        '
        Me.Cmd_SfogliaLogPath.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_SfogliaLogPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_SfogliaLogPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_SfogliaLogPath.Location = New System.Drawing.Point(338, 90)
        Me.Cmd_SfogliaLogPath.Name = "Cmd_SfogliaLogPath"
        Me.Cmd_SfogliaLogPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_SfogliaLogPath.Size = New System.Drawing.Size(80, 24)
        Me.Cmd_SfogliaLogPath.TabIndex = 38
        Me.Cmd_SfogliaLogPath.Text = "Sfoglia..."
        Me.Cmd_SfogliaLogPath.UseVisualStyleBackColor = False
        '
        'Cmd_SfogliaDataPath
        '
        Me.Cmd_SfogliaDataPath.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_SfogliaDataPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_SfogliaDataPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_SfogliaDataPath.Location = New System.Drawing.Point(338, 62)
        Me.Cmd_SfogliaDataPath.Name = "Cmd_SfogliaDataPath"
        Me.Cmd_SfogliaDataPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_SfogliaDataPath.Size = New System.Drawing.Size(80, 24)
        Me.Cmd_SfogliaDataPath.TabIndex = 37
        Me.Cmd_SfogliaDataPath.Text = "Sfoglia..."
        Me.Cmd_SfogliaDataPath.UseVisualStyleBackColor = False
        '
        'Txt_BackupDataPhysicalFile
        '
        Me.Txt_BackupDataPhysicalFile.AcceptsReturn = True
        Me.Txt_BackupDataPhysicalFile.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_BackupDataPhysicalFile.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_BackupDataPhysicalFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_BackupDataPhysicalFile.Location = New System.Drawing.Point(108, 64)
        Me.Txt_BackupDataPhysicalFile.MaxLength = 0
        Me.Txt_BackupDataPhysicalFile.Name = "Txt_BackupDataPhysicalFile"
        Me.Txt_BackupDataPhysicalFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_BackupDataPhysicalFile.Size = New System.Drawing.Size(221, 20)
        Me.Txt_BackupDataPhysicalFile.TabIndex = 36
        '
        '_Fme_7
        '
        Me._Fme_7.BackColor = System.Drawing.Color.Transparent
        Me._Fme_7.Controls.Add(Me.Cmd_DettagliDB)
        Me._Fme_7.Controls.Add(Me.Cmd_AllineaDB)
        Me._Fme_7.Controls.Add(Me.Cmb_Database)
        Me._Fme_7.Controls.Add(Me.Cmd_Ripristino)
        Me._Fme_7.Controls.Add(Me.Lbl_DatabaseServer)
        Me._Fme_7.Controls.Add(Me.Label14)
        Me._Fme_7.Controls.Add(Me.Lbl_VersioneDB)
        Me._Fme_7.Controls.Add(Me.Label8)
        Me._Fme_7.Controls.Add(Me.Tab_Script)
        Me._Fme_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Fme_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Fme_7.Location = New System.Drawing.Point(0, 66)
        Me._Fme_7.Name = "_Fme_7"
        Me._Fme_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Fme_7.Size = New System.Drawing.Size(443, 280)
        Me._Fme_7.TabIndex = 20
        '
        'Cmd_DettagliDB
        '
        Me.Cmd_DettagliDB.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_DettagliDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_DettagliDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_DettagliDB.Location = New System.Drawing.Point(355, 206)
        Me.Cmd_DettagliDB.Name = "Cmd_DettagliDB"
        Me.Cmd_DettagliDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_DettagliDB.Size = New System.Drawing.Size(80, 24)
        Me.Cmd_DettagliDB.TabIndex = 47
        Me.Cmd_DettagliDB.Text = "Vedi Script"
        Me.Cmd_DettagliDB.UseVisualStyleBackColor = False
        '
        'Cmd_AllineaDB
        '
        Me.Cmd_AllineaDB.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_AllineaDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_AllineaDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_AllineaDB.Location = New System.Drawing.Point(355, 232)
        Me.Cmd_AllineaDB.Name = "Cmd_AllineaDB"
        Me.Cmd_AllineaDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_AllineaDB.Size = New System.Drawing.Size(80, 24)
        Me.Cmd_AllineaDB.TabIndex = 48
        Me.Cmd_AllineaDB.Text = "Aggiorna"
        Me.Cmd_AllineaDB.UseVisualStyleBackColor = False
        '
        'Cmb_Database
        '
        Me.Cmb_Database.BackColor = System.Drawing.SystemColors.Window
        Me.Cmb_Database.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmb_Database.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_Database.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cmb_Database.Location = New System.Drawing.Point(12, 234)
        Me.Cmb_Database.Name = "Cmb_Database"
        Me.Cmb_Database.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmb_Database.Size = New System.Drawing.Size(175, 21)
        Me.Cmb_Database.TabIndex = 53
        '
        'Cmd_Ripristino
        '
        Me.Cmd_Ripristino.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_Ripristino.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Ripristino.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Ripristino.Location = New System.Drawing.Point(355, 180)
        Me.Cmd_Ripristino.Name = "Cmd_Ripristino"
        Me.Cmd_Ripristino.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Ripristino.Size = New System.Drawing.Size(80, 24)
        Me.Cmd_Ripristino.TabIndex = 74
        Me.Cmd_Ripristino.Text = "Restore..."
        Me.Cmd_Ripristino.UseVisualStyleBackColor = False
        '
        'Lbl_DatabaseServer
        '
        Me.Lbl_DatabaseServer.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl_DatabaseServer.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_DatabaseServer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_DatabaseServer.Location = New System.Drawing.Point(104, 208)
        Me.Lbl_DatabaseServer.Name = "Lbl_DatabaseServer"
        Me.Lbl_DatabaseServer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_DatabaseServer.Size = New System.Drawing.Size(233, 17)
        Me.Lbl_DatabaseServer.TabIndex = 66
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(14, 208)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(85, 17)
        Me.Label14.TabIndex = 65
        Me.Label14.Text = "Database server:"
        '
        'Lbl_VersioneDB
        '
        Me.Lbl_VersioneDB.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl_VersioneDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_VersioneDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_VersioneDB.Location = New System.Drawing.Point(240, 238)
        Me.Lbl_VersioneDB.Name = "Lbl_VersioneDB"
        Me.Lbl_VersioneDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_VersioneDB.Size = New System.Drawing.Size(103, 17)
        Me.Lbl_VersioneDB.TabIndex = 55
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(192, 238)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(45, 17)
        Me.Label8.TabIndex = 54
        Me.Label8.Text = "Versione:"
        '
        'Tab_Script
        '
        Me.Tab_Script.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.Tab_Script.ItemSize = New System.Drawing.Size(42, 18)
        Me.Tab_Script.Location = New System.Drawing.Point(6, 0)
        Me.Tab_Script.Name = "Tab_Script"
        Me.Tab_Script.SelectedIndex = 0
        Me.Tab_Script.Size = New System.Drawing.Size(429, 262)
        Me.Tab_Script.TabIndex = 21
        Me.Tab_Script.Visible = False
        '
        'Lbl_DBCorrente
        '
        Me.Lbl_DBCorrente.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl_DBCorrente.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_DBCorrente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_DBCorrente.Location = New System.Drawing.Point(38, 236)
        Me.Lbl_DBCorrente.Name = "Lbl_DBCorrente"
        Me.Lbl_DBCorrente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_DBCorrente.Size = New System.Drawing.Size(209, 17)
        Me.Lbl_DBCorrente.TabIndex = 56
        Me.Lbl_DBCorrente.Text = "Database corrente"
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(8, 232)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(20, 20)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image1.TabIndex = 0
        Me.Image1.TabStop = False
        '
        'Cmd_EseguiScript
        '
        Me.Cmd_EseguiScript.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_EseguiScript.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_EseguiScript.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_EseguiScript.Location = New System.Drawing.Point(256, 230)
        Me.Cmd_EseguiScript.Name = "Cmd_EseguiScript"
        Me.Cmd_EseguiScript.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_EseguiScript.Size = New System.Drawing.Size(80, 24)
        Me.Cmd_EseguiScript.TabIndex = 23
        Me.Cmd_EseguiScript.Text = "&Esegui"
        Me.Cmd_EseguiScript.UseVisualStyleBackColor = False
        '
        'Cmd_Nascondi
        '
        Me.Cmd_Nascondi.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_Nascondi.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Nascondi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Nascondi.Location = New System.Drawing.Point(340, 230)
        Me.Cmd_Nascondi.Name = "Cmd_Nascondi"
        Me.Cmd_Nascondi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Nascondi.Size = New System.Drawing.Size(80, 24)
        Me.Cmd_Nascondi.TabIndex = 49
        Me.Cmd_Nascondi.Text = "Nascondi"
        Me.Cmd_Nascondi.UseVisualStyleBackColor = False
        '
        'Txt_ErrScript
        '
        Me.Txt_ErrScript.AcceptsReturn = True
        Me.Txt_ErrScript.BackColor = System.Drawing.SystemColors.Control
        Me.Txt_ErrScript.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txt_ErrScript.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_ErrScript.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_ErrScript.Location = New System.Drawing.Point(4, 24)
        Me.Txt_ErrScript.MaxLength = 0
        Me.Txt_ErrScript.Multiline = True
        Me.Txt_ErrScript.Name = "Txt_ErrScript"
        Me.Txt_ErrScript.ReadOnly = True
        Me.Txt_ErrScript.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_ErrScript.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.Txt_ErrScript.Size = New System.Drawing.Size(419, 233)
        Me.Txt_ErrScript.TabIndex = 24
        Me.Txt_ErrScript.WordWrap = False
        '
        '_Fme_8
        '
        Me._Fme_8.BackColor = System.Drawing.Color.Transparent
        Me._Fme_8.Controls.Add(Me.Img_ModuliGS)
        Me._Fme_8.Controls.Add(Me.lbl_installamoduli)
        Me._Fme_8.Controls.Add(Me.LBL_ModuloCorrente)
        Me._Fme_8.Controls.Add(Me.Lbl_InCorso)
        Me._Fme_8.Controls.Add(Me.LST_RIEPILOGO)
        Me._Fme_8.Controls.Add(Me.Lvw_Moduli)
        Me._Fme_8.Controls.Add(Me.PictureBox4)
        Me._Fme_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Fme_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Fme_8.Location = New System.Drawing.Point(0, 89)
        Me._Fme_8.Name = "_Fme_8"
        Me._Fme_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Fme_8.Size = New System.Drawing.Size(443, 269)
        Me._Fme_8.TabIndex = 1
        '
        'Img_ModuliGS
        '
        Me.Img_ModuliGS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Img_ModuliGS.Image = My.Resources.Resources.sfondo_gs
        Me.Img_ModuliGS.Location = New System.Drawing.Point(4, 47)
        Me.Img_ModuliGS.Name = "Img_ModuliGS"
        Me.Img_ModuliGS.Size = New System.Drawing.Size(432, 177)
        Me.Img_ModuliGS.TabIndex = 120
        Me.Img_ModuliGS.TabStop = False
        Me.Img_ModuliGS.Visible = False
        '
        'lbl_installamoduli
        '
        Me.lbl_installamoduli.Location = New System.Drawing.Point(5, 12)
        Me.lbl_installamoduli.Name = "lbl_installamoduli"
        Me.lbl_installamoduli.Size = New System.Drawing.Size(430, 31)
        Me.lbl_installamoduli.TabIndex = 84
        Me.lbl_installamoduli.Text = "Label16"
        Me.lbl_installamoduli.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LBL_ModuloCorrente
        '
        Me.LBL_ModuloCorrente.BackColor = System.Drawing.Color.Transparent
        Me.LBL_ModuloCorrente.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ModuloCorrente.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_ModuloCorrente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ModuloCorrente.Location = New System.Drawing.Point(16, 231)
        Me.LBL_ModuloCorrente.Name = "LBL_ModuloCorrente"
        Me.LBL_ModuloCorrente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ModuloCorrente.Size = New System.Drawing.Size(415, 15)
        Me.LBL_ModuloCorrente.TabIndex = 83
        Me.LBL_ModuloCorrente.Text = "Aggiornamento moduli in corso ..."
        '
        'Lbl_InCorso
        '
        Me.Lbl_InCorso.BackColor = System.Drawing.Color.Transparent
        Me.Lbl_InCorso.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_InCorso.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_InCorso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_InCorso.Location = New System.Drawing.Point(16, 247)
        Me.Lbl_InCorso.Name = "Lbl_InCorso"
        Me.Lbl_InCorso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_InCorso.Size = New System.Drawing.Size(415, 15)
        Me.Lbl_InCorso.TabIndex = 76
        Me.Lbl_InCorso.Text = "Aggiornamento moduli in corso ..."
        '
        'LST_RIEPILOGO
        '
        Me.LST_RIEPILOGO.BackColor = System.Drawing.SystemColors.Window
        Me.LST_RIEPILOGO.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LST_RIEPILOGO.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_RIEPILOGO.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LST_RIEPILOGO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LST_RIEPILOGO.Location = New System.Drawing.Point(6, 52)
        Me.LST_RIEPILOGO.Name = "LST_RIEPILOGO"
        Me.LST_RIEPILOGO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_RIEPILOGO.Size = New System.Drawing.Size(429, 169)
        Me.LST_RIEPILOGO.TabIndex = 82
        Me.LST_RIEPILOGO.UseTabStops = False
        '
        'Lvw_Moduli
        '
        Me.Lvw_Moduli.Alignment = System.Windows.Forms.ListViewAlignment.Left
        Me.Lvw_Moduli.BackColor = System.Drawing.SystemColors.Window
        Me.Lvw_Moduli.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Lvw_Moduli.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._Lvw_Moduli_ColumnHeader_1})
        Me.Lvw_Moduli.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Lvw_Moduli.Location = New System.Drawing.Point(6, 50)
        Me.Lvw_Moduli.Name = "Lvw_Moduli"
        Me.Lvw_Moduli.Size = New System.Drawing.Size(429, 173)
        Me.Lvw_Moduli.TabIndex = 75
        Me.Lvw_Moduli.TabStop = False
        Me.Lvw_Moduli.UseCompatibleStateImageBehavior = False
        Me.Lvw_Moduli.View = System.Windows.Forms.View.List
        '
        '_Lvw_Moduli_ColumnHeader_1
        '
        Me._Lvw_Moduli_ColumnHeader_1.Width = 170
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox4.Location = New System.Drawing.Point(5, 49)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(431, 175)
        Me.PictureBox4.TabIndex = 86
        Me.PictureBox4.TabStop = False
        '
        'Banner
        '
        Me.Banner.BackColor = System.Drawing.Color.Transparent
        Me.Banner.BackgroundImage = My.Resources.Resources.bannerge
        Me.Banner.Location = New System.Drawing.Point(0, 0)
        Me.Banner.Name = "Banner"
        Me.Banner.Size = New System.Drawing.Size(443, 88)
        Me.Banner.TabIndex = 129
        Me.Banner.TabStop = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "checked")
        '
        'FRM_SETUP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(443, 411)
        Me.ControlBox = False
        Me.Controls.Add(Me.Banner)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Pic_CommentoGE)
        Me.Controls.Add(Me.Pic_CommentoGS)
        Me.Controls.Add(Me.Fme_Pulsantiera)
        Me.Controls.Add(Me._Fme_13)
        Me.Controls.Add(Me._Fme_1)
        Me.Controls.Add(Me._Fme_11)
        Me.Controls.Add(Me._Fme_12)
        Me.Controls.Add(Me._Fme_8)
        Me.Controls.Add(Me._Fme_6)
        Me.Controls.Add(Me._Fme_5)
        Me.Controls.Add(Me._Fme_4)
        Me.Controls.Add(Me._Fme_3)
        Me.Controls.Add(Me._Fme_10)
        Me.Controls.Add(Me._Fme_9)
        Me.Controls.Add(Me._Fme_2)
        Me.Controls.Add(Me._Fme_7)
        Me.Controls.Add(Me._Fme_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_SETUP"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Installazione Jalvotro Enterprise"
        Me._Fme_0.ResumeLayout(False)
        CType(Me.SQLIco3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SQLIco1, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Pic_LogoGE_0.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Pic_LogoGS_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Fme_9.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me._Fme_11.ResumeLayout(False)
        Me._Fme_11.PerformLayout()
        Me.Fme_Pulsantiera.ResumeLayout(False)
        Me.Pic_CommentoGE.ResumeLayout(False)
        Me.Pic_CommentoGS.ResumeLayout(False)
        Me._Fme_10.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me._Fme_12.ResumeLayout(False)
        Me._Fme_12.PerformLayout()
        Me._Fme_13.ResumeLayout(False)
        CType(Me.picSistema, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picListSistema, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picListUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picListPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLstComp, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Pic_LogoGE_1.ResumeLayout(False)
        CType(Me.picList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Pic_LogoGS_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picProc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMinReq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picComp, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Fme_1.ResumeLayout(False)
        Me.Fme_DirLocale.ResumeLayout(False)
        Me.Fme_DirLocale.PerformLayout()
        Me._Fme_2.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me._Fme_3.ResumeLayout(False)
        Me.Fme_Server.ResumeLayout(False)
        Me.Fme_Server.PerformLayout()
        Me._Fme_4.ResumeLayout(False)
        Me.Fme_DirScript.ResumeLayout(False)
        Me.Fme_DirScript.PerformLayout()
        Me._Fme_5.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me._Fme_6.ResumeLayout(False)
        Me._Fme_6.PerformLayout()
        Me.Tab_Backup.ResumeLayout(False)
        Me.TabDatabase.ResumeLayout(False)
        Me.TabDatabase.PerformLayout()
        Me.TabFile.ResumeLayout(False)
        Me.TabFile.PerformLayout()
        Me._Fme_7.ResumeLayout(False)
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Fme_8.ResumeLayout(False)
        CType(Me.Img_ModuliGS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Banner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
