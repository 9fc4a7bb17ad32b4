Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' The three GUIDs identify the class, its interface and its events to COM. Changing any of them
''' stops hosts registered against the old values from finding the control.
''' </summary>
<ComClass(MESExternalViewControl2.ClassId, MESExternalViewControl2.InterfaceId, MESExternalViewControl2.EventsId)> _
Public Class MESExternalViewControl2

    Public Const ClassId As String = "cfd6b5b2-8386-4d05-9571-6c54fd89b18f"
    Public Const InterfaceId As String = "dc363be4-2acb-4da3-a641-a4f06e4a12ce"
    Public Const EventsId As String = "2263397a-8e11-4f44-a67f-953af83576e3"
    ''' <summary>
    ''' Stays Nothing until Initialize runs. OpenView throws while it is Nothing.
    ''' </summary>
    Dim _opener As MESExternalOpener2 = Nothing

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        OnCreateControl()

    End Sub

#Region " Required members "
    ''' <summary>
    ''' Runs when the assembly is registered for COM, with t the type being registered.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), ComRegisterFunction()> _
      Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub

    <ComUnregisterFunction(), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub
#End Region
#Region "Click Method"
    ''' <summary>
    ''' Re-raised from the base Click so COM hosts can receive it through the events interface.
    ''' </summary>
    Public Event Click()
    Private Sub MESEXternalViewControl2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub
#End Region

#Region "DblClick Method"
    Public Event DblClick()
    Private Sub MESEXternalViewControl2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub
#End Region

#Region "Interop Helpers"
    ' All methods that are exposed as members of the COM object are placed in the 
    ' Region "InterOp Helpers" to allow the collapsing of the massive amount of
    ' extra public methods and properties that have nothing to do with the actual
    ' functionality of the class.

#Region "Property Definitions"
    ''' <summary>
    ''' Redeclared so the property appears on the COM class interface. It only forwards to the base
    ''' member.
    ''' </summary>
    Public Overloads Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Visible = Value
        End Set
    End Property
    '/  This function determines whether or not the control will react to user actions
    Public Overloads Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Enabled = Value
        End Set
    End Property

    '/  This function sets the forground color of the control
    Public Overloads Property ForegroundColor() As Integer
        Get
            ' COM hosts pass colours as OLE colour integers, so both directions convert through
            ' the helper.
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal Value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property
    '/  This function sets the background color of the control
    Public Overloads Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal Value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns Nothing and the setter always clears the image. A non-null value
    ''' also shows a message box first.
    ''' </summary>
    Public Overloads Overrides Property BackgroundImage() As System.Drawing.Image
        Get
            Return Nothing
        End Get
        Set(ByVal Value As System.Drawing.Image)
            If Value IsNot Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is " & _
                    "not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property
#End Region
#Region "Method Definitions"
    Public Overloads Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub
#End Region
#Region "Event Handling"
    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub
#End Region

#Region "Focus Handling"
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
       Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' &H7 is WM_SETFOCUS. &H210 is WM_PARENTNOTIFY, and wParam 513 and 516 are WM_LBUTTONDOWN
        ' and WM_RBUTTONDOWN.
        If m.Msg = &H7 Then
            OnEnter(New EventArgs)
        ElseIf m.Msg = &H210 AndAlso (m.WParam.ToInt32 = 513 OrElse m.WParam.ToInt32 = 516) Then
            'WM_PARENTNOTIFY on a mouse click: raise Enter only if the focus is not already within the control
            If Not Me.ContainsFocus Then
                OnEnter(New EventArgs)
            End If
        ElseIf m.Msg = &H2 AndAlso Not Me.IsDisposed AndAlso Not Me.Disposing Then
            'WM_DESTROY: dispose the control
            Dispose()
        End If
        ' Every message still reaches the base procedure, including WM_DESTROY after Dispose.
        MyBase.WndProc(m)
    End Sub

    ' e' stato aggiunto questo handle per prendere l'evento della aggiunta dei form nidificati
    Private Sub MESEXternalViewControl2_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        ' Each added control is wired to ValidationHandler, so leaving a nested form can raise
        ' this control's Leave and validation events.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    ''' <summary>
    ''' http://www.codeproject.com/KB/string/ActiveXDotNetControls.aspx? msg=3206335
    ''' </summary>
    ''' <param name="sender">The sender of the event.</param>
    ''' <param name="e">The EventArgs describing the event.</param>
    ''' <remarks>Handle any control present within preventing the control from validating.</remarks>
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Exit if the parent control and a child control has the focus.
        If Me.ContainsFocus Then
            Return
        End If

        ' Call OnLeave to raise the Control.Leave event.
        Me.OnLeave(e)

        If Me.CausesValidation Then
            Dim ce As New CancelEventArgs
            ' Call OnValidating to raise the Control.Validating event.
            Me.OnValidating(ce)
            ' A cancelled validation returns focus to the active child, if any. Validated is
            ' raised only when Cancel was not set.
            If ce.Cancel Then
                If Not Me.ActiveControl Is Nothing Then Me.ActiveControl.Focus()
            Else
                Me.OnValidated(e)
            End If
        End If

    End Sub
#End Region
#End Region

#Region "Questo codice e' l'interop reale"
    ''' <summary>
    ''' Must run before OpenView. Each call that succeeds replaces the opener. The cursor is
    ''' restored even when initialisation throws, and the exception reaches the host.
    ''' </summary>
    Public Sub Initialize(ByVal MESFolderPath As String, _
                                    ByVal dbServer As String, _
                                    ByVal dbName As String, _
                                    ByVal UsernameUtente As String, _
                                    ByVal PassUtente As String)
        Dim ov As Cursor = Cursor
        Try
            Cursor = Cursors.WaitCursor
            Dim opener As New MESExternalOpener2
            opener.SetMESFolderPath(MESFolderPath)
            opener.InitXafApplication(dbServer, dbName, UsernameUtente, PassUtente)
            _opener = opener
        Finally
            Cursor = ov
        End Try
    End Sub

    ''' <summary>
    ''' Throws before Initialize has run. Each call adds another panel, and earlier panels stay in
    ''' Controls.
    ''' </summary>
    Public Overloads Sub OpenView(ByVal codAzienda As Integer, ByVal viewType As ViewTypeEnum2)
        If _opener Is Nothing Then
            Throw New NullReferenceException("Opener not initialized.")
        End If
        Dim ov As Cursor = Cursor
        Try
            Cursor = Cursors.WaitCursor
            ' The handle comes back as an Integer and is wrapped here. doSetParent is False, so
            ' reparenting happens through Controls.Add below. If the handle is not a control of
            ' this process, FromHandle returns Nothing and the next lookup throws.
            Dim handleform As IntPtr = New IntPtr(_opener.OpenXafViewWithHandle(codAzienda, viewType, False, 0))
            Dim ctrl As Control
            Dim form As Control = Control.FromHandle(handleform)
            ' The lookup is by Name. If there is no child called viewSitePanel, ctrl is Nothing
            ' and setting Dock throws.
            ctrl = form.Controls("viewSitePanel")

            ctrl.Dock = DockStyle.Fill
            ' A control has one parent, so adding the panel here removes it from the form whose
            ' handle was returned.
            Me.Controls.Add(ctrl)
            ctrl.BringToFront()
        Finally
            Cursor = ov
        End Try
    End Sub
#End Region

#Region "Questo codice serve prevalentemente per il RC"

    ''' <summary>
    ''' Lets the host release the control explicitly.
    ''' </summary>
    Public Sub Terminate()
        MyBase.Dispose()
    End Sub

#End Region
End Class

#Region "enum"
''' <summary>
''' The GUID is fixed for COM. Members are numbered from 0 by position, so inserting or reordering
''' them changes the values hosts pass.
''' </summary>
<System.Runtime.InteropServices.Guid("1321a02e-b61f-4a99-bc8b-74b15a0de853")> _
Public Enum ViewTypeEnum2
    SinotticoImpianti
    SinotticoOperatori
    SitOrd
    OrdInMacc
    OrdSosp
    DichDiProd
    FermiPerMacc
    FermiPerOper
    Scarti
    MatScar
    IntLotti
    StatProd
    StatFermi
    StatScarti
    IntParamEstODL
    IntParamEstRis
    IntPresenze
    IntOreDip
    IntStatoImpDich
    EventiDiProdConf
End Enum
#End Region
