Imports MESExternalView4.MES.InteropFormTools
Imports DevExpress.ExpressApp.Win.Layout
Module NativeMethods
    Public Declare Auto Function SetParent Lib "user32.dll" Alias "SetParent" (ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As IntPtr
End Module

''' <summary>
''' The Guid fixes this interface's COM identity; changing it breaks clients built against it.
''' </summary>
<System.Runtime.InteropServices.Guid("D46A3293-614C-4EEE-8E79-88CFC57E5A93")> _
Public Interface IMESExternalOpener4

#Region "Metodi pubblici"
    ''' <summary>
    ''' Imposta la cartella principale di MESE
    ''' </summary>
    ''' <param name="MESFolderPath"></param>
    ''' <remarks></remarks>
    Sub SetMESFolderPath(ByVal MESFolderPath As String)

    ''' <summary>
    ''' Inizializza l'oggetto XafApplication
    ''' </summary>
    ''' <param name="dbServer"></param>
    ''' <param name="dbName"></param>
    ''' <param name="UsernameUtente"></param>
    ''' <param name="PassUtente"></param>
    ''' <remarks></remarks>
    Sub InitXafApplication(ByVal dbServer As String, ByVal dbName As String, ByVal UsernameUtente As String, ByVal PassUtente As String)

    ''' <summary>
    ''' Visualizza (come finestra a parte) una view dell'applicazione XaF
    ''' </summary>
    ''' <param name="codAzienda">Codice dell'azienda (se GROUP ONLY lasciare 0)</param>
    ''' <param name="viewType">Identificativo della view da visualizzare</param>
    ''' <remarks></remarks>
    Sub OpenXafView(ByVal codAzienda As Integer, ByVal viewType As ViewTypeEnum4)

    ''' <summary>
    ''' Visualizza una view dell'applicazione XaF
    ''' </summary>
    ''' <param name="codAzienda">Codice dell'azienda (se GROUP ONLY lasciare 0)</param>
    ''' <param name="view">Indica quale view visualizzare</param>
    ''' <param name="doSetParent">Se vero la view diventa figlia dell'handle restituito; Se falso la view figlia questo control</param>
    ''' <param name="handleParent">Indica l'handle parent cui settare (non necessita se doSetParent = falso)</param>
    ''' <returns>Restituisce l'handle della view creata</returns>
    ''' <remarks></remarks>
    Function OpenXafViewWithHandle(ByVal codAzienda As Integer, ByVal view As ViewTypeEnum4, Optional doSetParent As Boolean = False, Optional handleParent As Integer = 0) As Integer
#End Region

End Interface

<Microsoft.VisualBasic.ComClass("cfd6b5b2-8386-4d05-9571-6c54fd89b18f", "dc363be4-2acb-4da3-a641-a4f06e4a12ce", "2263397a-8e11-4f44-a67f-953af83576e3")> _
Partial Public Class MESExternalViewControl4
    Inherits UserControl

#Region "Identificativi (GUID)"
    ''' <summary>
    ''' These three strings must match the ComClass attribute above; changing them makes COM hosts
    ''' see a different class.
    ''' </summary>
    Public Const ClassId As String = "cfd6b5b2-8386-4d05-9571-6c54fd89b18f"
    Public Const InterfaceId As String = "dc363be4-2acb-4da3-a641-a4f06e4a12ce"
    Public Const EventsId As String = "2263397a-8e11-4f44-a67f-953af83576e3"
#End Region

#Region "Registrazione COM"
    ''' <summary>
    ''' Called when the assembly is registered for COM, for example by regasm; Unregister below is
    ''' its counterpart.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.Runtime.InteropServices.ComRegisterFunction()> _
    Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.Runtime.InteropServices.ComUnregisterFunction()> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub
#End Region

#Region "Interfaces and Events"

#Region "Proprietà e metodi dell'interface"
#Region "Proprietà"
    ''' <summary>
    ''' ComClass exposes only members declared in this class, so these redeclare inherited ones for
    ''' COM hosts.
    ''' </summary>
    Public Overloads Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property
    Public Overloads Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property
    ''' <summary>
    ''' COM hosts pass colors as OLE_COLOR integers; both directions convert through
    ''' ActiveXControlHelpers.
    ''' </summary>
    Public Overloads Property ForegroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property
    Public Overloads Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property
    ''' <summary>
    ''' Always reads as Nothing; any image that is set is discarded after a message box.
    ''' </summary>
    Overrides Property BackgroundImage() As Image
        Get
            Return Nothing
        End Get
        Set(ByVal value As Image)
            If Not value Is Nothing Then MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            MyBase.BackgroundImage = Nothing
        End Set
    End Property
#End Region
#Region "Metodi"
    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub
#End Region
#End Region

#Region "Events dell'interface"
    ''' <summary>
    ''' Parameterless events that COM hosts can sink; the handlers below forward the base Click and
    ''' DoubleClick.
    ''' </summary>
    Public Event Click()
    Public Event DblClick()

    Private Sub MESEXternalViewControl2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub MESEXternalViewControl2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub
#End Region

#End Region

#Region "Methods"
    ''' <summary>
    ''' Chiamato al LostFocus del controllo
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        OnCreateControl()
    End Sub
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Provides handling for custom control layout and validation over ActiveX containers
        Const WM_SETFOCUS As Integer = 7
        Const WM_PARENTNOTIFY As Integer = &H210
        Const WM_LBUTTONDOWN As Integer = &H201
        Const WM_RBUTTONDOWN As Integer = &H204
        Const WM_DESTROY As Integer = 2
        ' WM_SETFOCUS, and a click on a child while focus is elsewhere, both raise Enter here.
        If m.Msg = WM_SETFOCUS Then
            Me.OnEnter(New System.EventArgs)
        ElseIf m.Msg = WM_PARENTNOTIFY Then
            If m.WParam.ToInt32 = WM_LBUTTONDOWN OrElse m.WParam.ToInt32 = WM_RBUTTONDOWN Then
                If Not Me.ContainsFocus Then
                    Me.OnEnter(New System.EventArgs)
                End If
            End If
        ElseIf m.Msg = WM_DESTROY AndAlso Not Me.IsDisposed AndAlso Not Me.Disposing Then
            ' When the window is destroyed the control disposes itself; the IsDisposed and
            ' Disposing checks stop a second Dispose.
            Me.Dispose()
        End If
        ' Base processing still runs for every message, including those handled above.
        MyBase.WndProc(m)
    End Sub
    ''' <summary>
    ''' Every added child gets ValidationHandler, so focus leaving any child is checked.
    ''' </summary>
    Private Sub MESEXternalViewControl2_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles MyBase.ControlAdded
        ' Useful to handle validation of focus changes
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf Me.ValidationHandler)
    End Sub
    ''' <summary>
    ''' Acts only once focus has left the whole control. It raises Leave, then Validating if
    ''' CausesValidation is set. A cancel sends focus back to the active child; otherwise Validated
    ''' follows.
    ''' </summary>
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Me.ContainsFocus Then
            Me.OnLeave(e)
            If Me.CausesValidation Then
                Dim ea As New System.ComponentModel.CancelEventArgs
                Me.OnValidating(ea)
                If ea.Cancel Then
                    If Me.ActiveControl IsNot Nothing Then Me.ActiveControl.Focus()
                Else
                    Me.OnValidated(e)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a new opener on every call and, once it is set up, replaces any earlier one. The
    ''' folder path is set before the application is created.
    ''' </summary>
    Public Sub Initialize(MESFolderPath As String, dbServer As String, dbName As String, UsernameUtente As String, PassUtente As String)
        ' Restored in Finally so a failed initialization does not leave the wait cursor showing.
        Dim cursore As Cursor = Me.Cursor
        Try
            'setta il cursore ad uno di attesa
            Me.Cursor = Cursors.WaitCursor

            'Questa classe crea l'applicazione
            Dim opener As New MESExternalOpener4()
            'setta la cartella principale di MESE
            opener.SetMESFolderPath(MESFolderPath)
            'crea l'oggetto XafApplication
            opener.InitXafApplication(dbServer, dbName, UsernameUtente, PassUtente)
            _opener = opener
        Finally
            'ripristina il cursore
            Me.Cursor = cursore
        End Try
    End Sub

    ''' <summary>
    ''' Stays Nothing until Initialize runs; OpenView checks it.
    ''' </summary>
    Private _opener As MESExternalOpener4 = Nothing

    Public Sub OpenView(codAzienda As Integer, viewType As ViewTypeEnum4)
        If _opener Is Nothing Then
            Throw New NullReferenceException("Opener not initialized.")
        End If
        Dim cursore As Cursor = Me.Cursor
        Try
            'setta il cursore ad uno di attesa
            Me.Cursor = Cursors.WaitCursor
            ' With doSetParent False no parent handle is used; the returned handle is mapped back
            ' to its managed control.
            Dim cntrl = Control.FromHandle(New IntPtr(_opener.OpenXafViewWithHandle(codAzienda, viewType, False, 0)))

            ' Only the child named viewSitePanel is moved here and docked to fill; adding it
            ' removes it from its previous parent.
            Dim viewControl As Control = cntrl.Controls("viewSitePanel")
            viewControl.Dock = DockStyle.Fill
            ' Each call adds another panel and brings it to the front. The form's resize handler
            ' looks only at Controls(0), the panel most recently added.
            Me.Controls.Add(viewControl)
            viewControl.BringToFront()

        Finally
            'ripristina il cursore
            Me.Cursor = cursore
        End Try
    End Sub

    ''' <summary>
    ''' Gives COM hosts a Dispose through the class interface.
    ''' </summary>
    Public Sub Terminate()
        Dispose()
    End Sub

#End Region

End Class
