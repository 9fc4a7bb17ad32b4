''' <summary>
''' A four-button dialog that stores a code for the button that closed it in ButtonPressed and then
''' closes itself: Cmd_Si gives 0, Cmd_SiTutti 1, Cmd_No 2 and Cmd_NoTutti 3.
''' </summary>
Friend Class FRM_OPTIONS
  Inherits System.Windows.Forms.Form
  ''' <summary>
  ''' Stays 0 if the form is closed any other way, which callers cannot tell apart from Cmd_Si.
  ''' </summary>
  Public ButtonPressed As Short

  Private Sub Cmd_No_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_No.Click
    ButtonPressed = 2
    Me.Close()
  End Sub

  Private Sub Cmd_NoTutti_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_NoTutti.Click
    ButtonPressed = 3
    Me.Close()
  End Sub

  Private Sub Cmd_Si_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Si.Click
    ButtonPressed = 0
    Me.Close()
  End Sub

  Private Sub Cmd_SiTutti_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_SiTutti.Click
    ButtonPressed = 1
    Me.Close()
  End Sub

End Class
