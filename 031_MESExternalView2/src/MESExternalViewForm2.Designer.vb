<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MESExternalViewForm2
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MESExternalViewForm2))
        Me.MyMESExternalViewControl = New MESExternalView2.MESExternalViewControl2()
        Me.SuspendLayout()
        '
        'MyMESExternalViewControl
        '
        Me.MyMESExternalViewControl.BackColor = System.Drawing.SystemColors.Control
        Me.MyMESExternalViewControl.BackgroundColor = -2147483633
        Me.MyMESExternalViewControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyMESExternalViewControl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MyMESExternalViewControl.ForegroundColor = -2147483630
        Me.MyMESExternalViewControl.Location = New System.Drawing.Point(0, 0)
        Me.MyMESExternalViewControl.Name = "MyMESExternalViewControl"
        Me.MyMESExternalViewControl.Size = New System.Drawing.Size(769, 447)
        Me.MyMESExternalViewControl.TabIndex = 0
        '
        'MESExternalViewForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(769, 447)
        Me.Controls.Add(Me.MyMESExternalViewControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MESExternalViewForm"
        Me.Text = "MESExternalViewForm"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MyMESExternalViewControl As MESExternalView2.MESExternalViewControl2

End Class
