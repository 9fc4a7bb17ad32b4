Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports DevExpress.Xpo
Imports DevExpress.XtraEditors


<Global.Microsoft.VisualBasic.ComClass("cfd6b5b2-8386-4d05-9571-6c54fd89b18f", "dc363be4-2acb-4da3-a641-a4f06e4a12ce", _
    "2263397a-8e11-4f44-a67f-953af83576e3")> _
Public Class MESExternalViewControl5

#Region "COM GUIDs"
        ' These  GUIDs provide the COM identity for this class 
        ' and its COM interfaces. If you change them, existing 
        ' clients will no longer be able to access the class.
        Public Const ClassId As String = "cfd6b5b2-8386-4d05-9571-6c54fd89b18f"
    ''' <summary>
    ''' These must equal the strings in the ComClass attribute above, or the registered identity and
    ''' the constants disagree.
    ''' </summary>
    Public Const InterfaceId As String = "dc363be4-2acb-4da3-a641-a4f06e4a12ce"
    Public Const EventsId As String = "2263397a-8e11-4f44-a67f-953af83576e3"
#End Region
#Region "COM Registration"
    ' These routines perform the additional COM registration needed by Visual Basic Controls

    <ComRegisterFunction(), EditorBrowsable(EditorBrowsableState.Never)>
    Private Shared Sub Register(ByVal t As System.Type)
        ComRegistration.RegisterControl(t)
    End Sub

    <ComUnregisterFunction(), EditorBrowsable(EditorBrowsableState.Never)>
    Private Shared Sub Unregister(ByVal t As System.Type)
        ComRegistration.UnregisterControl(t)
    End Sub
#End Region

#Region "COM Events"
    ''' <summary>
    ''' Shadows the inherited Click so COM clients see a parameterless event.
    ''' </summary>
    Public Shadows Event Click()
        Public Event DblClick()
#End Region

    'Regione aggiunta per le proprietà, metodi ed eventi relative ai controlli has-a
    Private Sub MESEXternalViewControl2_Click(sender As Object, e As EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub MESEXternalViewControl2_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub

    Public Property Visible As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

    Public Property Enabled As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property


    ''' <summary>
    ''' COM hosts pass colors as OLE_COLOR integers, which include system colors, converted through
    ''' ActiveXControlHelpers in both directions.
    ''' </summary>
    Public Property ForegroundColor() As System.Int32
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(Me.ForeColor)
        End Get
        Set(ByVal Value As Int32)
            Me.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property

    Public Property BackgroundColor() As System.Int32
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(Me.BackColor)
        End Get
        Set(ByVal Value As Int32)
            Me.BackColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns Nothing, and the setter always clears the base image; any non-null
    ''' value only shows a message.
    ''' </summary>
    Public Overrides Property BackgroundImage As Image
        Get
            Return Nothing
        End Get
        Set(ByVal Value As System.Drawing.Image)
            If Value IsNot Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        OnCreateControl()

    End Sub


    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Catch focus-entered messages so that we can trigger our OnEnter, to make sure Client-side ActiveX events fire.

        If m.Msg = &H7 Then ' WM_SETFOCUS
            OnEnter(New EventArgs())

        ElseIf m.Msg = &H210 AndAlso (m.WParam.ToInt32 = &H201 OrElse m.WParam.ToInt32 = &H204) Then ' WM_PARENTNOTIFY with WM_LBUTTONDOWN or WM_RBUTTONDOWN
            ' Entering only when focus is outside, so a click on a child that already has focus
            ' does not raise Enter again.
            If Not ContainsFocus Then
                OnEnter(New EventArgs())
            End If

        ElseIf m.Msg = &H2 Then ' WM_DESTROY
            ' When the host destroys the window, the control disposes itself; the guard stops
            ' Dispose running twice.
            If Not IsDisposed AndAlso Not Disposing Then
                Dispose()
            End If
        End If
        ' The base procedure always runs, even after Dispose on WM_DESTROY.
        MyBase.WndProc(m)
    End Sub

    ' Occurs when a control on the UserControl is added.  Wires up special handlers for validation logic.
    Private Sub MESEXternalViewControl2_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        ' Every child added, including each panel from OpenView, gets the validation handler.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    ' This handler is attached to all the constituent child controls in this UserControl.
    ' The basic idea is that we only want to fire the Validate event when the focus passes completely out of this UserControl.
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        ' If focus has gone to one of my child controls, don't do anything, otherwise we get into a recursive loop
        If ContainsFocus Then Return
        ' Notify Client-side VB6 since our implementation of Validate is client-side native to VB6
        OnLeave(e)
        If CausesValidation Then
            ' Raise .NET validation events, and pay attention to the cancel arg
            Dim validationArgs As System.ComponentModel.CancelEventArgs = New CancelEventArgs()
            OnValidating(validationArgs)
            If validationArgs.Cancel Then
                ' Reset focus to the control that had focus before the validation was canceled
                If ActiveControl IsNot Nothing Then ActiveControl.Focus()
            Else
                OnValidated(e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stays Nothing until Initialize, and OpenView throws until then.
    ''' </summary>
    Private _opener As MESExternalOpener5 = Nothing

    Private _viewPanel As Control = Nothing

    Public Sub Initialize(MESFolderPath As String, dbServer As String, dbName As String, UsernameUtente As String, PassUtente As String)
        Dim oldCursor As Cursor = Me.Cursor

        Try
            Me.Cursor = Cursors.WaitCursor
            ' Assigned only after the setup calls succeed, so if they throw, OpenView still
            ' reports the opener uninitialized.
            Dim opener As New MESExternalOpener5
            opener.SetMESFolderPath(MESFolderPath)
            opener.InitXafApplication(dbServer, dbName, UsernameUtente, PassUtente)
            _opener = opener

        Finally
            ' Restored in Finally so a failed connection does not leave the wait cursor showing.
            Me.Cursor = oldCursor
        End Try
    End Sub

    Public Sub OpenView(codAzienda As Integer, viewType As ViewTypeEnum5)
        If _opener Is Nothing Then Throw New NullReferenceException("Opener not initialized.")

        Dim oldCursor As Cursor = Me.Cursor

        Try
            Me.Cursor = Cursors.WaitCursor

            ' The opener returns the handle as a 32-bit Integer; doSetParent is False, so only the
            ' panel below is moved into this control.
            Dim outputView = New IntPtr(_opener.OpenXafViewWithHandle(codAzienda, viewType, False, 0))


            ' FromHandle returns Nothing when the handle is not a control of this process.
            Dim outPutControl As Control = Control.FromHandle(outputView)

            ' Only the panel named viewSitePanel is taken, and adding it here moves it out of its
            ' former parent. Each call replaces the previous panel and brings the new one to the
            ' front, so the form's resize code, which reads Controls(0), gets the current view.
            Dim pnlControl As Control = outPutControl.Controls("viewSitePanel")
            pnlControl.Dock = DockStyle.Fill
            If _viewPanel IsNot Nothing AndAlso _viewPanel IsNot pnlControl Then
                Me.Controls.Remove(_viewPanel)
                _viewPanel.Dispose()
            End If
            Me.Controls.Add(pnlControl)
            pnlControl.BringToFront()
            _viewPanel = pnlControl

        Finally
            Me.Cursor = oldCursor
        End Try

    End Sub


    Public Sub Terminate()
        ' After this the control is disposed and cannot open views again.
        Me.Dispose()
    End Sub


End Class
