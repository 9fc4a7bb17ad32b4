<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_OPENPROGRAMS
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
	Public WithEvents CMD_ANNULLA As System.Windows.Forms.Button
	Public WithEvents CMD_CONTINUA As System.Windows.Forms.Button
	Public WithEvents _List1_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents List1 As System.Windows.Forms.ListView
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FRM_OPENPROGRAMS))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.CMD_ANNULLA = New System.Windows.Forms.Button
        Me.CMD_CONTINUA = New System.Windows.Forms.Button
        Me.List1 = New System.Windows.Forms.ListView
        Me._List1_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
        Me.Label1 = New System.Windows.Forms.Label
        Me.List1.SuspendLayout()
        Me.SuspendLayout()
        Me.ToolTip1.Active = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Text = "Form1"
        Me.ClientSize = New System.Drawing.Size(349, 289)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.ControlBox = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "FRM_OPENPROGRAMS"
        Me.CMD_ANNULLA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CMD_ANNULLA.Text = "Annulla"
        Me.CMD_ANNULLA.Size = New System.Drawing.Size(76, 25)
        Me.CMD_ANNULLA.Location = New System.Drawing.Point(270, 261)
        Me.CMD_ANNULLA.TabIndex = 2
        Me.CMD_ANNULLA.BackColor = System.Drawing.SystemColors.Control
        Me.CMD_ANNULLA.CausesValidation = True
        Me.CMD_ANNULLA.Enabled = True
        Me.CMD_ANNULLA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMD_ANNULLA.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMD_ANNULLA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMD_ANNULLA.TabStop = True
        Me.CMD_ANNULLA.Name = "CMD_ANNULLA"
        Me.CMD_CONTINUA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CMD_CONTINUA.Text = "Ignora..."
        Me.CMD_CONTINUA.Size = New System.Drawing.Size(76, 25)
        Me.CMD_CONTINUA.Location = New System.Drawing.Point(189, 261)
        Me.CMD_CONTINUA.TabIndex = 1
        Me.CMD_CONTINUA.BackColor = System.Drawing.SystemColors.Control
        Me.CMD_CONTINUA.CausesValidation = True
        Me.CMD_CONTINUA.Enabled = True
        Me.CMD_CONTINUA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMD_CONTINUA.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMD_CONTINUA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMD_CONTINUA.TabStop = True
        Me.CMD_CONTINUA.Name = "CMD_CONTINUA"
        Me.List1.Size = New System.Drawing.Size(346, 206)
        Me.List1.Location = New System.Drawing.Point(0, 51)
        Me.List1.TabIndex = 0
        Me.List1.View = System.Windows.Forms.View.Details
        Me.List1.LabelEdit = False
        Me.List1.LabelWrap = True
        Me.List1.HideSelection = True
        Me.List1.FullRowSelect = True
        Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List1.BackColor = System.Drawing.SystemColors.Window
        Me.List1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.List1.Name = "List1"
        Me._List1_ColumnHeader_1.Text = "Nome"
        Me._List1_ColumnHeader_1.Width = 518
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.Label1.Text = "I seguenti programmi sono in esecuzione sul sistema e potrebbero compromettere l" & _
            "'installazione/aggiornamento del gestionale. Si raccomanda di chiuderli prima di" & _
            " proseguire."
        Me.Label1.Size = New System.Drawing.Size(346, 47)
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.TabIndex = 3
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label1.Enabled = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.UseMnemonic = True
        Me.Label1.Visible = True
        Me.Label1.AutoSize = False
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label1.Name = "Label1"
        Me.Controls.Add(CMD_ANNULLA)
        Me.Controls.Add(CMD_CONTINUA)
        Me.Controls.Add(List1)
        Me.Controls.Add(Label1)
        Me.List1.Columns.Add(_List1_ColumnHeader_1)
        Me.List1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
	End Sub
#End Region 
End Class
