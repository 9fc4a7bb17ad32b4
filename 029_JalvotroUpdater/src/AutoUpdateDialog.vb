''' <summary>
''' Asks whether to install the newer Jalvotro Updater found in UpdtaterUpdatePath. The answer is
''' left in MainModule.dresult, which Autoupdate reads after Application.Run returns.
''' </summary>
Public Class AutoUpdateDialog

    Private Sub AutoUpdateDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        MainModule.dresult = False
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpdate.Click
        MainModule.dresult = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        MainModule.dresult = False
        Me.Close()
    End Sub

End Class
