Option Strict On
Option Explicit On

' Written by hand (the generated file is missing): FRM_SETUP is the main form.
Namespace My

    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.UPGRADE.FRM_SETUP
            ' Under a window manager Mono leaves the client area short of the designed one by its own title bar:
            ' once shown, the form is given room down to its button bar (Avanti, Esci).
            AddHandler Me.MainForm.Shown, Sub() FRM_SETUP.ClientSize = New Global.System.Drawing.Size(FRM_SETUP.ClientSize.Width, FRM_SETUP.Fme_Pulsantiera.Bottom)
        End Sub
    End Class
End Namespace
