' Hosts the view control, passing Initialize and OpenView through to it, and after a resize while
' maximized makes the nested frames of the front panel's layout lay themselves out again. The
' resize handler is attached in Initialize, so OpenView and resizes before that run without it.
Imports MESExternalView4.MES.InteropFormTools
<InteropForm()> _
Public Class MESExternalViewForm4

    Public Sub Initialize(MESFolderPath As String, dbServer As String, dbName As String, UsernameUtente As String, PassUtente As String)
        MyMESExternalViewControl.Initialize(MESFolderPath, dbServer, dbName, UsernameUtente, PassUtente)

        ' Each Initialize call attaches one more handler, so a second call makes every resize run
        ' the handler twice.
        AddHandler MyMESExternalViewControl.SizeChanged, AddressOf MyMESExternalViewControl_SizeChanged
    End Sub

    Public Sub OpenView(codAzienda As Integer, viewType As ViewTypeEnum4)
        MyMESExternalViewControl.OpenView(codAzienda, viewType)
    End Sub

    Private Sub MyMESExternalViewControl_SizeChanged(sender As Object, e As EventArgs)
        ' Controls(0) is the panel OpenView added last, because BringToFront moves it to index 0.
        If Me.WindowState = FormWindowState.Maximized AndAlso MyMESExternalViewControl.Controls.Count > 0 Then
            Dim panelControl As DevExpress.XtraEditors.PanelControl = TryCast(MyMESExternalViewControl.Controls(0), DevExpress.XtraEditors.PanelControl)

            If panelControl IsNot Nothing AndAlso panelControl.Controls.Count > 0 Then
                Dim layoutControl As DevExpress.ExpressApp.Win.Layout.XafLayoutControl = TryCast(panelControl.Controls(0), DevExpress.ExpressApp.Win.Layout.XafLayoutControl)
                If layoutControl Is Nothing Then Exit Sub
                layoutControl.BeginUpdate()

                For Each ctrl As Control In layoutControl.Controls
                    Dim nestedFrameCtrl As DevExpress.ExpressApp.Win.Templates.NestedFrameTemplate = TryCast(ctrl, DevExpress.ExpressApp.Win.Templates.NestedFrameTemplate)

                    If nestedFrameCtrl IsNot Nothing Then
                        Dim c As Control = nestedFrameCtrl
                        ' Scaling by 2 then by 0.5 brings the size back, e.g. 300 to 600 to 300,
                        ' while making the frame lay out again.
                        c.Scale(New SizeF(2.0F, 2.0F))
                        c.Scale(New SizeF(0.5F, 0.5F))
                    End If
                Next ctrl
                layoutControl.EndUpdate()
            End If
        End If
    End Sub
End Class
