' Hosts the view control in a form and forwards initialization and view opening to it. After
' initialization the form listens for the control's size changes. Only while the form is
' maximized, it rescales each nested frame in the current view's layout.
Imports MESExternalView5.MES.InteropFormTools
Imports DevExpress.ExpressApp.Win.Layout
Imports DevExpress.ExpressApp.Win.Templates
Imports DevExpress.XtraEditors


Public Class MESExternalViewForm5

    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()


        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

    End Sub

    Public Sub Initialize(MESFolderPath As String, dbServer As String, dbName As String, UsernameUtente As String, PassUtente As String)
        MyMESExternalViewControl.Initialize(MESFolderPath, dbServer, dbName, UsernameUtente, PassUtente)

        ' Subscribed here rather than in New, so resizes that happen before Initialize are not
        ' handled.
        AddHandler MyMESExternalViewControl.SizeChanged, AddressOf MyMESExternalViewControl_SizeChanged
    End Sub

    Public Sub OpenView(codAzienda As Integer, viewType As ViewTypeEnum5)
        MyMESExternalViewControl.OpenView(codAzienda, viewType)
    End Sub


    Private Sub MyMESExternalViewControl_SizeChanged(sender As Object, e As EventArgs)

        If Me.WindowState <> FormWindowState.Maximized Then Exit Sub

        If MyMESExternalViewControl.Controls.Count > 0 Then
            ' Controls(0) is the current view panel because OpenView brings each new panel to the
            ' front; any other layout exits quietly.
            Dim myPnlControl As PanelControl = TryCast(MyMESExternalViewControl.Controls(0), PanelControl)
            If myPnlControl Is Nothing OrElse myPnlControl.Controls.Count = 0 Then Exit Sub

            Dim myLayoutControl As XafLayoutControl = TryCast(myPnlControl.Controls(0), XafLayoutControl)
            If myLayoutControl Is Nothing Then Exit Sub

            myLayoutControl.BeginUpdate()

            For Each innerControl As Control In myLayoutControl.Controls
                Dim myNestedFrameTemplate As NestedFrameTemplate = TryCast(innerControl, NestedFrameTemplate)

                If myNestedFrameTemplate IsNot Nothing Then
                    ' The two scalings cancel out in size, so a width of 300 becomes 600 and then
                    ' 300 again, while each frame still runs its scaling pass.
                    myNestedFrameTemplate.Scale(New SizeF(2.0!, 2.0!))
                    myNestedFrameTemplate.Scale(New SizeF(0.50!, 0.50!))
                End If
            Next innerControl

            myLayoutControl.EndUpdate()

        End If

    End Sub


End Class
