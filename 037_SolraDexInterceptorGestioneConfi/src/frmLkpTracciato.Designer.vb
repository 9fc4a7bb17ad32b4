<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLkpTracciato
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLkpTracciato))
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.gridTracciati = New System.Windows.Forms.DataGridView
        Me.StrutturaID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.STRUTTURA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CODICE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DESCRIZIONE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SOTTOTIPO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TABELLA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TIPO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TracciatiBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.grpRicerche = New System.Windows.Forms.GroupBox
        Me.imgReset = New System.Windows.Forms.PictureBox
        Me.imgRefresh = New System.Windows.Forms.PictureBox
        Me.gridFiltroTracciato = New System.Windows.Forms.DataGridView
        Me.gridFiltro = New System.Windows.Forms.DataGridView
        Me.ToolTipFiltro = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.gridTracciati, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TracciatiBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.grpRicerche.SuspendLayout()
        CType(Me.imgReset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgRefresh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridFiltroTracciato, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridFiltro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gridTracciati
        '
        Me.gridTracciati.AllowUserToAddRows = False
        Me.gridTracciati.AllowUserToDeleteRows = False
        Me.gridTracciati.AllowUserToOrderColumns = True
        Me.gridTracciati.AllowUserToResizeRows = False
        Me.gridTracciati.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridTracciati.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.StrutturaID, Me.STRUTTURA, Me.CODICE, Me.DESCRIZIONE, Me.SOTTOTIPO, Me.TABELLA, Me.TIPO})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridTracciati.DefaultCellStyle = DataGridViewCellStyle5
        Me.gridTracciati.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridTracciati.Location = New System.Drawing.Point(0, 0)
        Me.gridTracciati.MultiSelect = False
        Me.gridTracciati.Name = "gridTracciati"
        Me.gridTracciati.ReadOnly = True
        Me.gridTracciati.RowHeadersVisible = False
        Me.gridTracciati.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridTracciati.Size = New System.Drawing.Size(819, 374)
        Me.gridTracciati.TabIndex = 0
        '
        'StrutturaID
        '
        Me.StrutturaID.DataPropertyName = "IE21_STRUTTURA"
        Me.StrutturaID.HeaderText = "StrutturaID"
        Me.StrutturaID.Name = "StrutturaID"
        Me.StrutturaID.ReadOnly = True
        Me.StrutturaID.Visible = False
        '
        'STRUTTURA
        '
        Me.STRUTTURA.DataPropertyName = "IE21_DESCRIZIONE"
        Me.STRUTTURA.HeaderText = "Struttura"
        Me.STRUTTURA.Name = "STRUTTURA"
        Me.STRUTTURA.ReadOnly = True
        Me.STRUTTURA.Width = 150
        '
        'CODICE
        '
        Me.CODICE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CODICE.DataPropertyName = "IE25_TRACCIATO"
        Me.CODICE.HeaderText = "Codice"
        Me.CODICE.Name = "CODICE"
        Me.CODICE.ReadOnly = True
        '
        'DESCRIZIONE
        '
        Me.DESCRIZIONE.DataPropertyName = "IE25_DESCRIZIONE"
        Me.DESCRIZIONE.HeaderText = "Descrizione"
        Me.DESCRIZIONE.Name = "DESCRIZIONE"
        Me.DESCRIZIONE.ReadOnly = True
        Me.DESCRIZIONE.Width = 150
        '
        'SOTTOTIPO
        '
        Me.SOTTOTIPO.DataPropertyName = "IE37_DESCRIZIONE"
        Me.SOTTOTIPO.HeaderText = "Sottotipo"
        Me.SOTTOTIPO.Name = "SOTTOTIPO"
        Me.SOTTOTIPO.ReadOnly = True
        Me.SOTTOTIPO.Width = 150
        '
        'TABELLA
        '
        Me.TABELLA.DataPropertyName = "IE25_TABELLA"
        Me.TABELLA.HeaderText = "Tabella"
        Me.TABELLA.Name = "TABELLA"
        Me.TABELLA.ReadOnly = True
        Me.TABELLA.Width = 150
        '
        'TIPO
        '
        Me.TIPO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.TIPO.DataPropertyName = "TIPO"
        Me.TIPO.HeaderText = "Tipo elab."
        Me.TIPO.Name = "TIPO"
        Me.TIPO.ReadOnly = True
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.gridTracciati)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.grpRicerche)
        Me.SplitContainer1.Size = New System.Drawing.Size(819, 485)
        Me.SplitContainer1.SplitterDistance = 374
        Me.SplitContainer1.TabIndex = 1
        '
        'grpRicerche
        '
        Me.grpRicerche.BackColor = System.Drawing.SystemColors.Window
        Me.grpRicerche.Controls.Add(Me.imgReset)
        Me.grpRicerche.Controls.Add(Me.imgRefresh)
        Me.grpRicerche.Controls.Add(Me.gridFiltroTracciato)
        Me.grpRicerche.Controls.Add(Me.gridFiltro)
        Me.grpRicerche.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpRicerche.Location = New System.Drawing.Point(0, 0)
        Me.grpRicerche.Name = "grpRicerche"
        Me.grpRicerche.Size = New System.Drawing.Size(819, 107)
        Me.grpRicerche.TabIndex = 0
        Me.grpRicerche.TabStop = False
        Me.grpRicerche.Text = "Ricerche"
        '
        'imgReset
        '
        Me.imgReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgReset.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgReset.Image = CType(resources.GetObject("imgReset.Image"), System.Drawing.Image)
        Me.imgReset.Location = New System.Drawing.Point(788, 46)
        Me.imgReset.Name = "imgReset"
        Me.imgReset.Size = New System.Drawing.Size(31, 26)
        Me.imgReset.TabIndex = 3
        Me.imgReset.TabStop = False
        '
        'imgRefresh
        '
        Me.imgRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgRefresh.Image = CType(resources.GetObject("imgRefresh.Image"), System.Drawing.Image)
        Me.imgRefresh.Location = New System.Drawing.Point(788, 14)
        Me.imgRefresh.Name = "imgRefresh"
        Me.imgRefresh.Size = New System.Drawing.Size(31, 26)
        Me.imgRefresh.TabIndex = 2
        Me.imgRefresh.TabStop = False
        '
        'gridFiltroTracciato
        '
        Me.gridFiltroTracciato.AllowUserToAddRows = False
        Me.gridFiltroTracciato.AllowUserToDeleteRows = False
        Me.gridFiltroTracciato.AllowUserToResizeColumns = False
        Me.gridFiltroTracciato.AllowUserToResizeRows = False
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        Me.gridFiltroTracciato.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.gridFiltroTracciato.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridFiltroTracciato.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridFiltroTracciato.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridFiltroTracciato.ColumnHeadersVisible = False
        Me.gridFiltroTracciato.Location = New System.Drawing.Point(9, 78)
        Me.gridFiltroTracciato.MultiSelect = False
        Me.gridFiltroTracciato.Name = "gridFiltroTracciato"
        Me.gridFiltroTracciato.RowHeadersVisible = False
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.Black
        Me.gridFiltroTracciato.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.gridFiltroTracciato.Size = New System.Drawing.Size(767, 23)
        Me.gridFiltroTracciato.TabIndex = 1
        '
        'gridFiltro
        '
        Me.gridFiltro.AllowUserToAddRows = False
        Me.gridFiltro.AllowUserToDeleteRows = False
        Me.gridFiltro.AllowUserToResizeColumns = False
        Me.gridFiltro.AllowUserToResizeRows = False
        Me.gridFiltro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridFiltro.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gridFiltro.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridFiltro.Location = New System.Drawing.Point(9, 14)
        Me.gridFiltro.MultiSelect = False
        Me.gridFiltro.Name = "gridFiltro"
        Me.gridFiltro.RowHeadersVisible = False
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.Black
        Me.gridFiltro.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.gridFiltro.Size = New System.Drawing.Size(767, 65)
        Me.gridFiltro.TabIndex = 0
        '
        'frmLkpTracciato
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ClientSize = New System.Drawing.Size(819, 485)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLkpTracciato"
        Me.Text = "Selezione tracciato"
        CType(Me.gridTracciati, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TracciatiBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.grpRicerche.ResumeLayout(False)
        CType(Me.imgReset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgRefresh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridFiltroTracciato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridFiltro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gridTracciati As System.Windows.Forms.DataGridView
    Friend WithEvents TracciatiBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents StrutturaID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents STRUTTURA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CODICE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DESCRIZIONE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SOTTOTIPO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TABELLA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TIPO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents grpRicerche As System.Windows.Forms.GroupBox
    Friend WithEvents gridFiltro As System.Windows.Forms.DataGridView
    Friend WithEvents gridFiltroTracciato As System.Windows.Forms.DataGridView
    Friend WithEvents imgRefresh As System.Windows.Forms.PictureBox
    Friend WithEvents imgReset As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTipFiltro As System.Windows.Forms.ToolTip
End Class
