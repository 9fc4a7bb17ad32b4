<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MESExternalViewForm4
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MESExternalViewForm4))
        Me.MyMESExternalViewControl = New MESExternalViewControl4()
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

    Friend WithEvents MyMESExternalViewControl As MESExternalViewControl4

End Class
