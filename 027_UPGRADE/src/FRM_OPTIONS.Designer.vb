<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_OPTIONS
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Cmd_No As System.Windows.Forms.Button
	Public WithEvents Cmd_NoTutti As System.Windows.Forms.Button
	Public WithEvents Cmd_SiTutti As System.Windows.Forms.Button
	Public WithEvents Cmd_Si As System.Windows.Forms.Button
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents Lbl_Commento As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FRM_OPTIONS))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Cmd_No = New System.Windows.Forms.Button()
        Me.Cmd_NoTutti = New System.Windows.Forms.Button()
        Me.Cmd_SiTutti = New System.Windows.Forms.Button()
        Me.Cmd_Si = New System.Windows.Forms.Button()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.Lbl_Commento = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'FRM_OPTIONS
        '
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Jalvotro Enterprise Setup"
        Me.ClientSize = New System.Drawing.Size(402, 116)
        Me.Location = New System.Drawing.Point(184, 250)
        Me.ControlBox = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "FRM_OPTIONS"
        '
        'Cmd_No
        '
        Me.Cmd_No.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cmd_No.Text = "No"
        Me.Cmd_No.Size = New System.Drawing.Size(81, 25)
        Me.Cmd_No.Location = New System.Drawing.Point(204, 82)
        Me.Cmd_No.TabIndex = 2
        Me.Cmd_No.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_No.CausesValidation = True
        Me.Cmd_No.Enabled = True
        Me.Cmd_No.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_No.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_No.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_No.TabStop = True
        Me.Cmd_No.Name = "Cmd_No"
        '
        'Cmd_NoTutti
        '
        Me.Cmd_NoTutti.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cmd_NoTutti.Text = "No tutti"
        Me.Cmd_NoTutti.Size = New System.Drawing.Size(81, 25)
        Me.Cmd_NoTutti.Location = New System.Drawing.Point(294, 82)
        Me.Cmd_NoTutti.TabIndex = 3
        Me.Cmd_NoTutti.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_NoTutti.CausesValidation = True
        Me.Cmd_NoTutti.Enabled = True
        Me.Cmd_NoTutti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_NoTutti.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_NoTutti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_NoTutti.TabStop = True
        Me.Cmd_NoTutti.Name = "Cmd_NoTutti"
        '
        'Cmd_SiTutti
        '
        Me.Cmd_SiTutti.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cmd_SiTutti.Text = "Si tutti"
        Me.Cmd_SiTutti.Size = New System.Drawing.Size(81, 25)
        Me.Cmd_SiTutti.Location = New System.Drawing.Point(112, 82)
        Me.Cmd_SiTutti.TabIndex = 1
        Me.Cmd_SiTutti.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_SiTutti.CausesValidation = True
        Me.Cmd_SiTutti.Enabled = True
        Me.Cmd_SiTutti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_SiTutti.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_SiTutti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_SiTutti.TabStop = True
        Me.Cmd_SiTutti.Name = "Cmd_SiTutti"
        '
        'Cmd_Si
        '
        Me.Cmd_Si.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cmd_Si.Text = "Si"
        Me.Cmd_Si.Size = New System.Drawing.Size(81, 25)
        Me.Cmd_Si.Location = New System.Drawing.Point(22, 82)
        Me.Cmd_Si.TabIndex = 0
        Me.Cmd_Si.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_Si.CausesValidation = True
        Me.Cmd_Si.Enabled = True
        Me.Cmd_Si.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Si.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Si.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Si.TabStop = True
        Me.Cmd_Si.Name = "Cmd_Si"
        '
        'Image1
        '
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.Location = New System.Drawing.Point(22, 8)
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Enabled = True
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.Image1.Visible = True
        Me.Image1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Image1.Name = "Image1"
        '
        'Lbl_Commento
        '
        Me.Lbl_Commento.Size = New System.Drawing.Size(293, 61)
        Me.Lbl_Commento.Location = New System.Drawing.Point(80, 10)
        Me.Lbl_Commento.TabIndex = 4
        Me.Lbl_Commento.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Lbl_Commento.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl_Commento.Enabled = True
        Me.Lbl_Commento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_Commento.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_Commento.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_Commento.UseMnemonic = True
        Me.Lbl_Commento.Visible = True
        Me.Lbl_Commento.AutoSize = False
        Me.Lbl_Commento.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Lbl_Commento.Name = "Lbl_Commento"
        '
        'FRM_OPTIONS
        '
        Me.Controls.Add(Cmd_No)
        Me.Controls.Add(Cmd_NoTutti)
        Me.Controls.Add(Cmd_SiTutti)
        Me.Controls.Add(Cmd_Si)
        Me.Controls.Add(Image1)
        Me.Controls.Add(Lbl_Commento)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
