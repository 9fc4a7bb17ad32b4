<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FRM_DIRSERVER
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Txt_DirServer As System.Windows.Forms.TextBox
    Public WithEvents Cmd_SfogliaServer As System.Windows.Forms.Button
    Public WithEvents Fme_Server As System.Windows.Forms.GroupBox
    Public WithEvents CancelButton_Renamed As System.Windows.Forms.Button
    Public WithEvents OKButton As System.Windows.Forms.Button
    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FRM_DIRSERVER))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.Fme_Server = New System.Windows.Forms.GroupBox
        Me.Txt_DirServer = New System.Windows.Forms.TextBox
        Me.Cmd_SfogliaServer = New System.Windows.Forms.Button
        Me.CancelButton_Renamed = New System.Windows.Forms.Button
        Me.OKButton = New System.Windows.Forms.Button
        Me.Fme_Server.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'FRM_DIRSERVER
        '
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Determinare percorso d'installazione"
        Me.ClientSize = New System.Drawing.Size(433, 99)
        Me.Location = New System.Drawing.Point(184, 250)
        Me.Icon = CType(resources.GetObject("FRM_DIRSERVER.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "FRM_DIRSERVER"
        '
        'Fme_Server
        '
        Me.Fme_Server.Text = "Directory Server"
        Me.Fme_Server.Size = New System.Drawing.Size(427, 63)
        Me.Fme_Server.Location = New System.Drawing.Point(2, 2)
        Me.Fme_Server.TabIndex = 2
        Me.Fme_Server.BackColor = System.Drawing.SystemColors.Control
        Me.Fme_Server.Enabled = True
        Me.Fme_Server.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Fme_Server.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Fme_Server.Visible = True
        Me.Fme_Server.Name = "Fme_Server"
        '
        'Txt_DirServer
        '
        Me.Txt_DirServer.AutoSize = False
        Me.Txt_DirServer.BackColor = System.Drawing.SystemColors.Control
        Me.Txt_DirServer.Size = New System.Drawing.Size(307, 20)
        Me.Txt_DirServer.Location = New System.Drawing.Point(12, 30)
        Me.Txt_DirServer.ReadOnly = True
        Me.Txt_DirServer.TabIndex = 4
        Me.Txt_DirServer.AcceptsReturn = True
        Me.Txt_DirServer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Txt_DirServer.CausesValidation = True
        Me.Txt_DirServer.Enabled = True
        Me.Txt_DirServer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_DirServer.HideSelection = True
        Me.Txt_DirServer.MaxLength = 0
        Me.Txt_DirServer.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_DirServer.Multiline = False
        Me.Txt_DirServer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_DirServer.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.Txt_DirServer.TabStop = True
        Me.Txt_DirServer.Visible = True
        Me.Txt_DirServer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Txt_DirServer.Name = "Txt_DirServer"
        '
        'Cmd_SfogliaServer
        '
        Me.Cmd_SfogliaServer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cmd_SfogliaServer.Text = "Sfoglia..."
        Me.Cmd_SfogliaServer.Size = New System.Drawing.Size(80, 24)
        Me.Cmd_SfogliaServer.Location = New System.Drawing.Point(334, 28)
        Me.Cmd_SfogliaServer.TabIndex = 3
        Me.Cmd_SfogliaServer.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_SfogliaServer.CausesValidation = True
        Me.Cmd_SfogliaServer.Enabled = True
        Me.Cmd_SfogliaServer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_SfogliaServer.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_SfogliaServer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_SfogliaServer.TabStop = True
        Me.Cmd_SfogliaServer.Name = "Cmd_SfogliaServer"
        '
        'CancelButton_Renamed
        '
        Me.CancelButton_Renamed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CancelButton_Renamed.Text = "Annulla"
        Me.CancelButton_Renamed.Size = New System.Drawing.Size(80, 24)
        Me.CancelButton_Renamed.Location = New System.Drawing.Point(348, 72)
        Me.CancelButton_Renamed.TabIndex = 1
        Me.CancelButton_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton_Renamed.CausesValidation = True
        Me.CancelButton_Renamed.Enabled = True
        Me.CancelButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton_Renamed.TabStop = True
        Me.CancelButton_Renamed.Name = "CancelButton_Renamed"
        '
        'OKButton
        '
        Me.OKButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OKButton.Text = "OK"
        Me.OKButton.Size = New System.Drawing.Size(80, 24)
        Me.OKButton.Location = New System.Drawing.Point(266, 72)
        Me.OKButton.TabIndex = 0
        Me.OKButton.BackColor = System.Drawing.SystemColors.Control
        Me.OKButton.CausesValidation = True
        Me.OKButton.Enabled = True
        Me.OKButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OKButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OKButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OKButton.TabStop = True
        Me.OKButton.Name = "OKButton"
        '
        'FRM_DIRSERVER
        '
        Me.Controls.Add(Fme_Server)
        Me.Controls.Add(CancelButton_Renamed)
        Me.Controls.Add(OKButton)
        Me.Fme_Server.Controls.Add(Txt_DirServer)
        Me.Fme_Server.Controls.Add(Cmd_SfogliaServer)
        Me.Fme_Server.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
