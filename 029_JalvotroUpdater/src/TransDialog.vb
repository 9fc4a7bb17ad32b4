''' <summary>
''' Base form of the updater's pop-ups (Notify): it fades in to the Opacity that the derived form
''' sets in its designer, and fades out before it closes.
''' </summary>
Public Class TransDialog
    Inherits Form

    Private WithEvents fadeTimer As New Timer()
    Private targetOpacity As Double = 1.0
    Private fadingOut As Boolean = False

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        targetOpacity = Me.Opacity
        Me.Opacity = 0
        fadeTimer.Interval = 25
        fadeTimer.Start()
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' The first close request of a visible form is held back until the fade-out ends.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        If Not e.Cancel AndAlso Not fadingOut AndAlso Me.Visible AndAlso Me.Opacity > 0 Then
            e.Cancel = True
            fadingOut = True
            fadeTimer.Start()
        End If
    End Sub

    Private Sub fadeTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles fadeTimer.Tick
        If fadingOut Then
            If Me.Opacity > 0.1 Then
                Me.Opacity -= 0.1
            Else
                fadeTimer.Stop()
                Me.Close()
            End If
        ElseIf Me.Opacity < targetOpacity Then
            Me.Opacity = Math.Min(targetOpacity, Me.Opacity + 0.1)
        Else
            fadeTimer.Stop()
        End If
    End Sub

End Class
