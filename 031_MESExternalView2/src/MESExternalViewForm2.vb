Option Strict On
Option Explicit On 
Option Infer On

Imports DevExpress.ExpressApp.Win.Layout
Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors
Imports DevExpress.ExpressApp.Win.Templates

<Global.MESExternalView2.MES.InteropFormTools.InteropForm()> _
Public Class MESExternalViewForm2

    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

    End Sub

    ''' <summary>
    ''' passa la cartella, il server, il nome database, il nome utente e la password al contenitore di XAF.
    ''' </summary>
    ''' <param name="MESFolderPath">percorso della cartella</param>
    ''' <param name="dbServer">nome o percorso sul server</param>
    ''' <param name="dbName">nome database (es) MESTEST</param>
    ''' <param name="UsernameUtente">nome utente dell' utente corrente</param>
    ''' <param name="PassUtente">password</param>
    Public Sub Initialize(ByVal MESFolderPath As String, ByVal dbServer As String, ByVal dbName As String, ByVal UsernameUtente As String, ByVal PassUtente As String)

        ' Must run before OpenView, which throws otherwise.
        MyMESExternalViewControl.Initialize(MESFolderPath, dbServer, dbName, UsernameUtente, PassUtente)

        ' The handler is added on every call. Calling Initialize twice makes the rescale run twice
        ' per size change.
        AddHandler MyMESExternalViewControl.SizeChanged, AddressOf MyMESExternalViewControl_SizeChanged
    End Sub

    ''' <summary>
    ''' Apre una view del tipo indicato.
    ''' </summary>
    ''' <param name="codAzienda">codice azienda</param>
    ''' <param name="viewType">tipo di view</param>
    Public Sub OpenView(ByVal codAzienda As Integer, ByVal viewType As MESExternalView2.ViewTypeEnum2)
        MyMESExternalViewControl.OpenView(codAzienda, viewType)

    End Sub

    Private Sub MyMESExternalViewControl_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Rescaling happens only while the form is maximised.
        If (Me.WindowState <> FormWindowState.Maximized) Then
            Exit Sub
        End If
        If MyMESExternalViewControl.Controls.Count = 0 Then
            Exit Sub
        End If

        ' Controls(0) is the panel OpenView added last. If it is not a PanelControl, nothing is
        ' rescaled.
        Dim panel As PanelControl = TryCast(MyMESExternalViewControl.Controls(0), PanelControl)
        If panel IsNot Nothing Then
            If panel.Controls.Count = 0 Then
                Exit Sub
            End If
            ' If the panel's first child is not an XafLayoutControl, nothing is rescaled.
            Dim layoutControl As XafLayoutControl = TryCast(panel.Controls(0), XafLayoutControl)
            If layoutControl Is Nothing Then
                Exit Sub
            End If

            layoutControl.BeginUpdate()
            For Each ctrl As Control In layoutControl.Controls
                If (TypeOf ctrl Is NestedFrameTemplate) Then
                    Dim xTemplate As NestedFrameTemplate = CType(ctrl, NestedFrameTemplate)
                    ' The two calls multiply to a factor of 1. A 300×200 template goes to 600×400
                    ' and back to 300×200, so only the scaling pass over the template and its
                    ' children remains.
                    xTemplate.Scale(New SizeF(2, 2))
                    xTemplate.Scale(New SizeF(0.5F, 0.5F))
                End If
            Next
            layoutControl.EndUpdate()
        End If

    End Sub
End Class


#Region "Interfacce"
''' <summary>
''' The GUID is fixed for COM. Changing it breaks hosts bound to this interface.
''' </summary>
<System.Runtime.InteropServices.Guid("2791ad2d-1a88-4b00-9253-c70e67d0ad4f")> _
Public Interface IMESExternalOpener2

    Sub SetMESFolderPath(ByVal MESFolderPath As String)

    Sub InitXafApplication(ByVal dbServer As String, _
                                    ByVal dbName As String, _
                                    ByVal UsernameUtente As String, _
                                    ByVal PassUtente As String)

    ''' <summary>
    ''' apre una particolare view
    ''' </summary>
    ''' <param name="codAzienda">codice azienda</param>
    ''' <param name="viewType">tipo di view</param>
    Sub OpenXafView(ByVal codAzienda As Integer, ByVal viewType As MESExternalView2.ViewTypeEnum2)

    ''' <summary>
    ''' apre una particolare view e restituisce l'handle della form che la contiene
    ''' </summary>
    ''' <param name="codAzienda">codice azienda</param>
    ''' <param name="view">tipo di view</param>
    ''' <returns>handle della form</returns>
    Function OpenXafViewWithHandle(ByVal codAzienda As Integer, _
     ByVal view As MESExternalView2.ViewTypeEnum2, Optional ByVal doSetParent As Boolean = False, Optional ByVal handleParent As Integer = 0) As Integer


End Interface
#End Region

#Region "NativeMethods"
Friend Module NativeMethods

    ''' <summary>
    ''' SetLastError makes the failure code readable through Marshal.GetLastWin32Error after a zero
    ''' return.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SetParent", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
Public Function SetParent(ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As IntPtr

    End Function

End Module
#End Region
