<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConfigurazione
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpClient = New System.Windows.Forms.GroupBox()
        Me.grpServer = New System.Windows.Forms.GroupBox()
        Me.lblClientPath = New System.Windows.Forms.Label()
        Me.txbClientPath = New System.Windows.Forms.TextBox()
        Me.lblCrystalClient = New System.Windows.Forms.Label()
        Me.txbCrystalClient = New System.Windows.Forms.TextBox()
        Me.lblLogPath = New System.Windows.Forms.Label()
        Me.txbLogPath = New System.Windows.Forms.TextBox()
        Me.lblServerPath = New System.Windows.Forms.Label()
        Me.txbServerPath = New System.Windows.Forms.TextBox()
        Me.lblCrystalServer = New System.Windows.Forms.Label()
        Me.txbCrystalServer = New System.Windows.Forms.TextBox()
        Me.lblUpdaterPath = New System.Windows.Forms.Label()
        Me.txbUpdaterPath = New System.Windows.Forms.TextBox()
        Me.lblIniFile = New System.Windows.Forms.Label()
        Me.txbIniFile = New System.Windows.Forms.TextBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnAdvanced = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grpClient.SuspendLayout()
        Me.grpServer.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpClient
        '
        Me.grpClient.Controls.Add(Me.lblClientPath)
        Me.grpClient.Controls.Add(Me.txbClientPath)
        Me.grpClient.Controls.Add(Me.lblCrystalClient)
        Me.grpClient.Controls.Add(Me.txbCrystalClient)
        Me.grpClient.Controls.Add(Me.lblLogPath)
        Me.grpClient.Controls.Add(Me.txbLogPath)
        Me.grpClient.Location = New System.Drawing.Point(12, 12)
        Me.grpClient.Name = "grpClient"
        Me.grpClient.Size = New System.Drawing.Size(460, 112)
        Me.grpClient.TabIndex = 0
        Me.grpClient.TabStop = False
        Me.grpClient.Text = "Client"
        '
        'lblClientPath
        '
        Me.lblClientPath.AutoSize = True
        Me.lblClientPath.Location = New System.Drawing.Point(8, 27)
        Me.lblClientPath.Name = "lblClientPath"
        Me.lblClientPath.Text = "Percorso Jalvotro client"
        '
        'txbClientPath
        '
        Me.txbClientPath.Location = New System.Drawing.Point(190, 24)
        Me.txbClientPath.Name = "txbClientPath"
        Me.txbClientPath.Size = New System.Drawing.Size(260, 20)
        Me.txbClientPath.TabIndex = 1
        '
        'lblCrystalClient
        '
        Me.lblCrystalClient.AutoSize = True
        Me.lblCrystalClient.Location = New System.Drawing.Point(8, 55)
        Me.lblCrystalClient.Name = "lblCrystalClient"
        Me.lblCrystalClient.Text = "Percorso Crystal client"
        '
        'txbCrystalClient
        '
        Me.txbCrystalClient.Location = New System.Drawing.Point(190, 52)
        Me.txbCrystalClient.Name = "txbCrystalClient"
        Me.txbCrystalClient.Size = New System.Drawing.Size(260, 20)
        Me.txbCrystalClient.TabIndex = 2
        '
        'lblLogPath
        '
        Me.lblLogPath.AutoSize = True
        Me.lblLogPath.Location = New System.Drawing.Point(8, 83)
        Me.lblLogPath.Name = "lblLogPath"
        Me.lblLogPath.Text = "Percorso file di log"
        '
        'txbLogPath
        '
        Me.txbLogPath.Location = New System.Drawing.Point(190, 80)
        Me.txbLogPath.Name = "txbLogPath"
        Me.txbLogPath.Size = New System.Drawing.Size(260, 20)
        Me.txbLogPath.TabIndex = 3
        '
        'grpServer
        '
        Me.grpServer.Controls.Add(Me.lblServerPath)
        Me.grpServer.Controls.Add(Me.txbServerPath)
        Me.grpServer.Controls.Add(Me.lblCrystalServer)
        Me.grpServer.Controls.Add(Me.txbCrystalServer)
        Me.grpServer.Controls.Add(Me.lblUpdaterPath)
        Me.grpServer.Controls.Add(Me.txbUpdaterPath)
        Me.grpServer.Location = New System.Drawing.Point(12, 128)
        Me.grpServer.Name = "grpServer"
        Me.grpServer.Size = New System.Drawing.Size(460, 112)
        Me.grpServer.TabIndex = 4
        Me.grpServer.TabStop = False
        Me.grpServer.Text = "Server"
        '
        'lblServerPath
        '
        Me.lblServerPath.AutoSize = True
        Me.lblServerPath.Location = New System.Drawing.Point(8, 27)
        Me.lblServerPath.Name = "lblServerPath"
        Me.lblServerPath.Text = "Percorso Jalvotro server"
        '
        'txbServerPath
        '
        Me.txbServerPath.Location = New System.Drawing.Point(190, 24)
        Me.txbServerPath.Name = "txbServerPath"
        Me.txbServerPath.Size = New System.Drawing.Size(260, 20)
        Me.txbServerPath.TabIndex = 5
        '
        'lblCrystalServer
        '
        Me.lblCrystalServer.AutoSize = True
        Me.lblCrystalServer.Location = New System.Drawing.Point(8, 55)
        Me.lblCrystalServer.Name = "lblCrystalServer"
        Me.lblCrystalServer.Text = "Percorso Crystal server"
        '
        'txbCrystalServer
        '
        Me.txbCrystalServer.Location = New System.Drawing.Point(190, 52)
        Me.txbCrystalServer.Name = "txbCrystalServer"
        Me.txbCrystalServer.Size = New System.Drawing.Size(260, 20)
        Me.txbCrystalServer.TabIndex = 6
        '
        'lblUpdaterPath
        '
        Me.lblUpdaterPath.AutoSize = True
        Me.lblUpdaterPath.Location = New System.Drawing.Point(8, 83)
        Me.lblUpdaterPath.Name = "lblUpdaterPath"
        Me.lblUpdaterPath.Text = "Percorso aggiornamento updater"
        '
        'txbUpdaterPath
        '
        Me.txbUpdaterPath.Location = New System.Drawing.Point(190, 80)
        Me.txbUpdaterPath.Name = "txbUpdaterPath"
        Me.txbUpdaterPath.Size = New System.Drawing.Size(260, 20)
        Me.txbUpdaterPath.TabIndex = 7
        '
        'lblIniFile
        '
        Me.lblIniFile.AutoSize = True
        Me.lblIniFile.Location = New System.Drawing.Point(20, 251)
        Me.lblIniFile.Name = "lblIniFile"
        Me.lblIniFile.Text = "File landatia.ini"
        '
        'txbIniFile
        '
        Me.txbIniFile.Location = New System.Drawing.Point(202, 248)
        Me.txbIniFile.Name = "txbIniFile"
        Me.txbIniFile.Size = New System.Drawing.Size(260, 20)
        Me.txbIniFile.TabIndex = 9
        '
        'lblMessage
        '
        Me.lblMessage.ForeColor = System.Drawing.Color.DarkRed
        Me.lblMessage.Location = New System.Drawing.Point(12, 280)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(460, 20)
        '
        'btnAdvanced
        '
        Me.btnAdvanced.Location = New System.Drawing.Point(12, 308)
        Me.btnAdvanced.Name = "btnAdvanced"
        Me.btnAdvanced.Size = New System.Drawing.Size(90, 25)
        Me.btnAdvanced.TabIndex = 10
        Me.btnAdvanced.Text = "Avanzate..."
        '
        'btnSave
        '
        Me.btnSave.Image = Global.Configurazione.My.Resources.Resources.camera_test
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(286, 308)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(90, 25)
        Me.btnSave.TabIndex = 11
        Me.btnSave.Text = "Salva"
        '
        'btnClose
        '
        Me.btnClose.Image = Global.Configurazione.My.Resources.Resources.button_cancel
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(382, 308)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(90, 25)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "Chiudi"
        '
        'FrmConfigurazione
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 345)
        Me.Controls.Add(Me.grpClient)
        Me.Controls.Add(Me.grpServer)
        Me.Controls.Add(Me.lblIniFile)
        Me.Controls.Add(Me.txbIniFile)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnAdvanced)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmConfigurazione"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurazione Jalvotro Updater"
        Me.grpClient.ResumeLayout(False)
        Me.grpClient.PerformLayout()
        Me.grpServer.ResumeLayout(False)
        Me.grpServer.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpClient As System.Windows.Forms.GroupBox
    Friend WithEvents grpServer As System.Windows.Forms.GroupBox
    Friend WithEvents lblClientPath As System.Windows.Forms.Label
    Friend WithEvents txbClientPath As System.Windows.Forms.TextBox
    Friend WithEvents lblCrystalClient As System.Windows.Forms.Label
    Friend WithEvents txbCrystalClient As System.Windows.Forms.TextBox
    Friend WithEvents lblLogPath As System.Windows.Forms.Label
    Friend WithEvents txbLogPath As System.Windows.Forms.TextBox
    Friend WithEvents lblServerPath As System.Windows.Forms.Label
    Friend WithEvents txbServerPath As System.Windows.Forms.TextBox
    Friend WithEvents lblCrystalServer As System.Windows.Forms.Label
    Friend WithEvents txbCrystalServer As System.Windows.Forms.TextBox
    Friend WithEvents lblUpdaterPath As System.Windows.Forms.Label
    Friend WithEvents txbUpdaterPath As System.Windows.Forms.TextBox
    Friend WithEvents lblIniFile As System.Windows.Forms.Label
    Friend WithEvents txbIniFile As System.Windows.Forms.TextBox
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnAdvanced As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
