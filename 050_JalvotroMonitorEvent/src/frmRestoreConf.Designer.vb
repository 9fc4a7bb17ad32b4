<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRestoreConf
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRestoreConf))
        Me.DataGridConf = New System.Windows.Forms.DataGridView
        Me.Configurazione = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FileName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.BtnRestore = New System.Windows.Forms.Button
        CType(Me.DataGridConf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridConf
        '
        Me.DataGridConf.AllowUserToAddRows = False
        Me.DataGridConf.AllowUserToDeleteRows = False
        Me.DataGridConf.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridConf.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Configurazione, Me.FileName})
        Me.DataGridConf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridConf.Location = New System.Drawing.Point(0, 0)
        Me.DataGridConf.Name = "DataGridConf"
        Me.DataGridConf.ReadOnly = True
        Me.DataGridConf.Size = New System.Drawing.Size(354, 239)
        Me.DataGridConf.TabIndex = 0
        '
        'Configurazione
        '
        Me.Configurazione.HeaderText = "Configurazione"
        Me.Configurazione.Name = "Configurazione"
        Me.Configurazione.ReadOnly = True
        Me.Configurazione.Width = 290
        '
        'FileName
        '
        Me.FileName.HeaderText = "FileName"
        Me.FileName.Name = "FileName"
        Me.FileName.ReadOnly = True
        Me.FileName.Visible = False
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.DataGridConf)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.BtnRestore)
        Me.SplitContainer1.Size = New System.Drawing.Size(354, 273)
        Me.SplitContainer1.SplitterDistance = 239
        Me.SplitContainer1.TabIndex = 1
        '
        'BtnRestore
        '
        Me.BtnRestore.Location = New System.Drawing.Point(284, 2)
        Me.BtnRestore.Name = "BtnRestore"
        Me.BtnRestore.Size = New System.Drawing.Size(67, 24)
        Me.BtnRestore.TabIndex = 0
        Me.BtnRestore.Text = "Ripristina"
        Me.BtnRestore.UseVisualStyleBackColor = True
        '
        'frmRestoreConf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(354, 273)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRestoreConf"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ripristino configurazione"
        CType(Me.DataGridConf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridConf As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents BtnRestore As System.Windows.Forms.Button
    Friend WithEvents Configurazione As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FileName As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
