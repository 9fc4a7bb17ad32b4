<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetAccountForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbtLocalAccount = New System.Windows.Forms.RadioButton()
        Me.rbtAccount = New System.Windows.Forms.RadioButton()
        Me.txbCPass = New System.Windows.Forms.MaskedTextBox()
        Me.txbPass = New System.Windows.Forms.MaskedTextBox()
        Me.btnAddUser = New System.Windows.Forms.Button()
        Me.lblCPass = New System.Windows.Forms.Label()
        Me.lblPass = New System.Windows.Forms.Label()
        Me.txbAccount = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(249, 247)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Annulla"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbtLocalAccount)
        Me.GroupBox1.Controls.Add(Me.rbtAccount)
        Me.GroupBox1.Controls.Add(Me.txbCPass)
        Me.GroupBox1.Controls.Add(Me.txbPass)
        Me.GroupBox1.Controls.Add(Me.btnAddUser)
        Me.GroupBox1.Controls.Add(Me.lblCPass)
        Me.GroupBox1.Controls.Add(Me.lblPass)
        Me.GroupBox1.Controls.Add(Me.txbAccount)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 112)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(388, 130)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'rbtLocalAccount
        '
        Me.rbtLocalAccount.AutoSize = True
        Me.rbtLocalAccount.Location = New System.Drawing.Point(6, 19)
        Me.rbtLocalAccount.Name = "rbtLocalAccount"
        Me.rbtLocalAccount.Size = New System.Drawing.Size(129, 17)
        Me.rbtLocalAccount.TabIndex = 17
        Me.rbtLocalAccount.Text = "Locale (Local System)"
        Me.rbtLocalAccount.UseVisualStyleBackColor = True
        '
        'rbtAccount
        '
        Me.rbtAccount.AutoSize = True
        Me.rbtAccount.Checked = True
        Me.rbtAccount.Location = New System.Drawing.Point(6, 45)
        Me.rbtAccount.Name = "rbtAccount"
        Me.rbtAccount.Size = New System.Drawing.Size(65, 17)
        Me.rbtAccount.TabIndex = 16
        Me.rbtAccount.TabStop = True
        Me.rbtAccount.Text = "Account"
        Me.rbtAccount.UseVisualStyleBackColor = True
        '
        'txbCPass
        '
        Me.txbCPass.Location = New System.Drawing.Point(118, 97)
        Me.txbCPass.Name = "txbCPass"
        Me.txbCPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txbCPass.Size = New System.Drawing.Size(264, 20)
        Me.txbCPass.TabIndex = 4
        '
        'txbPass
        '
        Me.txbPass.Location = New System.Drawing.Point(118, 71)
        Me.txbPass.Name = "txbPass"
        Me.txbPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txbPass.Size = New System.Drawing.Size(264, 20)
        Me.txbPass.TabIndex = 3
        '
        'btnAddUser
        '
        Me.btnAddUser.Location = New System.Drawing.Point(234, 16)
        Me.btnAddUser.Margin = New System.Windows.Forms.Padding(6)
        Me.btnAddUser.Name = "btnAddUser"
        Me.btnAddUser.Size = New System.Drawing.Size(148, 23)
        Me.btnAddUser.TabIndex = 15
        Me.btnAddUser.Text = "Aggiungi utente corrente"
        Me.btnAddUser.UseVisualStyleBackColor = True
        Me.btnAddUser.Visible = False
        '
        'lblCPass
        '
        Me.lblCPass.AutoSize = True
        Me.lblCPass.Location = New System.Drawing.Point(3, 100)
        Me.lblCPass.Name = "lblCPass"
        Me.lblCPass.Size = New System.Drawing.Size(101, 13)
        Me.lblCPass.TabIndex = 4
        Me.lblCPass.Text = "Conferma Password"
        '
        'lblPass
        '
        Me.lblPass.AutoSize = True
        Me.lblPass.Location = New System.Drawing.Point(3, 74)
        Me.lblPass.Name = "lblPass"
        Me.lblPass.Size = New System.Drawing.Size(53, 13)
        Me.lblPass.TabIndex = 3
        Me.lblPass.Text = "Password"
        '
        'txbAccount
        '
        Me.txbAccount.Location = New System.Drawing.Point(118, 45)
        Me.txbAccount.MaxLength = 30
        Me.txbAccount.Name = "txbAccount"
        Me.txbAccount.Size = New System.Drawing.Size(264, 20)
        Me.txbAccount.TabIndex = 2
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox1.Image = Global.JalvotroUpdaterService.My.Resources.Resources.UpdaterBanner
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(400, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(383, 33)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Specificare l'account AMMINISTRATIVO con il quale ""JalvotroUpdaterService"" sarà mes" & _
            "so in esecuzione"
        '
        'SetAccountForm
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(400, 279)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SetAccountForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configurazione account servizio"
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPass As System.Windows.Forms.Label
    Friend WithEvents txbAccount As System.Windows.Forms.TextBox
    Friend WithEvents lblCPass As System.Windows.Forms.Label
    Friend WithEvents btnAddUser As System.Windows.Forms.Button
    Friend WithEvents txbPass As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txbCPass As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbtLocalAccount As System.Windows.Forms.RadioButton
    Friend WithEvents rbtAccount As System.Windows.Forms.RadioButton

End Class
