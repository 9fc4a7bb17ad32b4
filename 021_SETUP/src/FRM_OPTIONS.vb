' Stores which of the four buttons closed the dialog in ButtonPressed for the caller to read: 0
' for Si, 1 for SiTutti, 2 for No and 3 for NoTutti. Each click closes the form at once.
Option Strict Off
Option Explicit On
Friend Class FRM_OPTIONS
	Inherits System.Windows.Forms.Form
	Public ButtonPressed As Short
	
	Private Sub Cmd_No_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_No.Click
		ButtonPressed = 2
		Close()
	End Sub
	
	Private Sub Cmd_NoTutti_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_NoTutti.Click
		ButtonPressed = 3
		Close()
	End Sub
	
	Private Sub Cmd_Si_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Si.Click
		ButtonPressed = 0
		Close()
	End Sub
	
	Private Sub Cmd_SiTutti_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_SiTutti.Click
		ButtonPressed = 1
		Close()
	End Sub
End Class
