Imports System.Runtime.InteropServices
Imports DevExpress.XtraPivotGrid
Imports Microsoft.InteropFormTools

Imports FWBO_RESOURCE

Partial Public Class InteropUserControl

    Inherits UserControl
    Implements VBRInterfaces.Widget
    Implements _InteropUserControl

#Region "PROPERTIES"
    ''' <summary>
    ''' Set once in the constructor from the WEBRender environment variable.
    ''' </summary>
    Private _IsWebMode As Boolean = False
    Private _IsInitialized As Boolean = False 'var interna, indica il grid è inizializzato
    Private _HasActiveInterface As Boolean = False     'var interna, specifica se il control si trova all'interno di un interfaccia di FrameworkBRIRENEX
    Private _UserIsAdministrator As Boolean = False     'var interna, indica se l'utente corrente è un amministratore
    Private _CanPrsLayout As Boolean = True            'indica la possibiltà di salvare su database il layout
    'elenco dei fields aggiunti al controllo

    'PROPRIETà APPLICATE ALL'INIZIALIZZAZIONE (PUBLIC)
    '...inizializzazione
    Private ReadOnly _FieldsList As New Hashtable
    Private _ColorTemplate As enm_COLORTEMPLATE = -1
    Private _DisableLayoutManage As Boolean = False
    Private _DisableAdvancedLayout As Boolean = False
    Private _DisableColorMenu As Boolean = False
    Private _HorizontalScrollType As enm_HSCROLLTYPE = enm_HSCROLLTYPE.COLUMNAREA
    'OPTIONSELECTION
    '...selectionmode
    Private _MultiSelect As Boolean = False
    Private _EnableAppearanceFocusedCell As Boolean = False
    'OPTIONSVIEW
    '...totals
    Private _ColumnTotalsLocation As enm_TOTALSLOCATION = enm_TOTALSLOCATION.FAR
    Private _ShowRowGrandTotalHeader As Boolean = False
    Private _ShowRowGrandTotals As Boolean = False
    Private _ShowColumnGrandTotalHeader As Boolean = False
    Private _ShowColumnGrandTotals As Boolean = False
    Private _ShowGrandTotalsForSingleValues As Boolean = False
    Private _ShowDataHeaders As Boolean = False
    Private _ShowRowTotals As Boolean = False
    Private _ShowColumnTotals As Boolean = True
    'OPTIONSCUSTOMIZATION
    '...customization
    'APPEARANCE
    '...appearance
    Private _RowFieldValueHAlign As enm_PHORIZALIGN = enm_PHORIZALIGN.PREDEF
    Private _AllowResizing As Boolean = True
    Private _HideBlankRows As Boolean = False
    Private _AllowScrollEvent As Boolean = False
    Private _EnableCustomFieldSort As Boolean = False
    Private _EnableCustomFieldSortEvent As Boolean = False
    Private _FieldValuesSortList As New Dictionary(Of String, Dictionary(Of String, Integer))
    '...PROPRIETà AGGIUNTIVE
    'usate per la gestione della selezione corrente del controllo tramite codice 
    Private _CurrentRowFieldName As String = ""
    Private _CurrentRowFieldIndex As Integer = 0
    Private _PGRIDFilterField As String = ""

#End Region

#Region "EVENTI"
    '...evento FieldFilterChanged. Si genera dopo che viene aggiornato il filtro delle righe e il filtro del field se>=0
#End Region

    ''' <summary>
    ''' Shadows re-exposes the inherited property through _InteropUserControl so the COM host can
    ''' read and set it.
    ''' </summary>
    Public Shadows Property Visible() As Boolean Implements _InteropUserControl.Visible
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

    Public Shadows Property Enabled() As Boolean Implements _InteropUserControl.Enabled
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    Public Property ForegroundColor() As Integer Implements _InteropUserControl.ForegroundColor
        Get
            ' OLE colors are 0x00BBGGRR integers, so pure red reads as &HFF (255) and pure blue as
            ' &HFF0000. The helpers convert in both directions.
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property BackgroundColor() As Integer Implements _InteropUserControl.BackgroundColor
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns Nothing and the setter always clears the image. A non-null value
    ''' only shows an information message before being dropped.
    ''' </summary>
    Public Overrides Property BackgroundImage() As System.Drawing.Image Implements _InteropUserControl.BackgroundImage
        Get
            Return Nothing
        End Get
        Set(ByVal value As System.Drawing.Image)
            If value IsNot Nothing Then
                BRIRENEXMsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information, "")
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    Public Overrides Sub Refresh() Implements _InteropUserControl.Refresh
        MyBase.Refresh()
    End Sub

#Region "PRIVATE METHODS"

    ''' <summary>
    ''' Lets the Interop Forms Toolkit helper handle focus when the control loses it inside the
    ''' ActiveX host.
    ''' </summary>
    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    ''' <summary>
    ''' Web mode is on only when the WEBRender variable is exactly "1". An unset variable, "true" or
    ''' " 1" all give False. Any failure reading the environment is logged and also counts as off.
    ''' </summary>
    Private Function CheckWebMode() As Boolean
        Try
            Dim webRenderVar As String

            webRenderVar = System.Environment.GetEnvironmentVariable("WEBRender")
            widget_log_info("CheckWebMode", String.Format("WEBRender ENVVAR => {0}", webRenderVar))

            Return String.Equals("1", webRenderVar)
        Catch ex As Exception
            widget_log_error("CheckWebMode", ex)
            Return False
        End Try
    End Function
#End Region

#Region "INITIALIZATION"

    ''' <summary>
    ''' InitializeComponent runs before any access to PGRID_NET, which is declared without New and
    ''' so is Nothing until assigned.
    ''' </summary>
    Public Sub New()

        ' Add any initialization after the InitializeComponent() call.
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Read once at construction. Changing the variable later has no effect on this instance.
        _IsWebMode = CheckWebMode()
        ' Default file name for export. The host can replace it through DefaultExportFileName.
        _DefaultExportFileName = "export_pivot"

        'abilito la finestra di menù
        PGRID_NET.OptionsMenu.EnableHeaderMenu = True
        PGRID_NET.OptionsMenu.EnableHeaderAreaMenu = True
        PGRID_NET.OptionsMenu.EnableFieldValueMenu = True

        ' Must call this at the end.
        OnCreateControl()

    End Sub

#Region "CONTROL MANAGEMENT EVENTS"

    ''' <summary>
    ''' Callers linking to this override must hold unmanaged-code permission.
    ''' </summary>
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)>
    Protected Overrides Sub WndProc(ByRef m As Message)

        ' Listen for operating system messages (system or hardware level windows messages)
        Select Case m.Msg
            ' Enter is raised by hand on WM_SETFOCUS so handlers attached to Enter run when the
            ' host gives focus to the control. The message still reaches the base WndProc at the
            ' end.
            Case &H7 ' WM_SETFOCUS
                ' The following code will cause the OnEnter method to be called
                Me.OnEnter(New System.EventArgs)
            ' WM_PARENTNOTIFY arrives when a child window gets a mouse press. &H201 and &H204 are
            ' the left and right button-down messages. Enter is raised only when focus is not
            ' already inside this control, so clicking from one child to another does not raise it
            ' a second time.
            Case &H210 ' WM_PARENTNOTIFY
                If ((m.WParam.ToInt32() = &H201) _
                    OrElse (m.WParam.ToInt32() = &H204)) Then
                    If Me.ContainsFocus Then
                    Else
                        Me.OnEnter(New System.EventArgs)
                    End If
                End If

            ' On window destruction the control disposes itself unless a dispose is already
            ' running. Checking both IsDisposed and Disposing keeps Dispose from being entered
            ' again from its own handle teardown.
            Case &H2 ' WM_DESTROY
                If (Not Me.IsDisposed _
                    AndAlso Not Me.Disposing) Then
                    MyBase.Dispose()
                End If
        End Select

        ' Pass messages on to the base control's WndProc.
        MyBase.WndProc(m)

    End Sub

    ''' <summary>
    ''' Every child added to the control gets ValidationHandler wired, so leaving the control from
    ''' any child goes through the same Leave and validation sequence.
    ''' </summary>
    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded

        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    ''' <summary>
    ''' Raises Leave, Validating and Validated for the whole control when focus moves out of it from
    ''' one of its children. The order is fixed: Leave first, then Validating, and Validated only
    ''' when Validating was not cancelled.
    ''' </summary>
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Focus moving between children of this control is not a leave, so nothing is raised.
        If Me.ContainsFocus Then
            Return
        End If
        OnLeave(e)

        ' With CausesValidation off, only Leave is raised.
        If Me.CausesValidation Then
            Dim ce As New System.ComponentModel.CancelEventArgs()
            OnValidating(ce)
            ' A cancelled validation puts focus back on the active child and skips Validated.
            If ce.Cancel AndAlso Me.ActiveControl IsNot Nothing Then
                Me.ActiveControl.Focus()
                Return
            End If
            OnValidated(e)
        End If
    End Sub

    Property HasActiveInterface() As Boolean Implements _InteropUserControl.HasActiveInterface
        Get
            Return _HasActiveInterface
        End Get
        Set(ByVal Value As Boolean)
            _HasActiveInterface = Value
        End Set
    End Property
#End Region

    Property CodiceLingua() As String Implements _InteropUserControl.CodiceLingua
        Get
            Return _CodiceLingua
        End Get
        Set(ByVal Value As String)
            _CodiceLingua = Value
        End Set
    End Property

    Property idProfiloDefault() As Integer Implements _InteropUserControl.idProfiloDefault
        Get
            Return _idProfiloDefault
        End Get
        Set(ByVal Value As Integer)
            _idProfiloDefault = Value
        End Set
    End Property

    Property CanPrsLayout() As Boolean Implements _InteropUserControl.CanPrsLayout
        Get
            Return _CanPrsLayout
        End Get
        Set(ByVal Value As Boolean)
            _CanPrsLayout = Value
        End Set
    End Property

    Property UserIsAdministrator() As Boolean Implements _InteropUserControl.UserIsAdministrator
        Get
            Return _UserIsAdministrator
        End Get
        Set(ByVal Value As Boolean)
            _UserIsAdministrator = Value
        End Set
    End Property

#Region "INIZIALIZZAZIONE"

    Property DisableLayoutManage() As Boolean Implements _InteropUserControl.DisableLayoutManage
        Get
            Return _DisableLayoutManage
        End Get
        Set(ByVal Value As Boolean)
            _DisableLayoutManage = Value
        End Set
    End Property

    Property DisableAdvancedLayout() As Boolean Implements _InteropUserControl.DisableAdvancedLayout
        Get
            Return _DisableAdvancedLayout
        End Get
        Set(ByVal Value As Boolean)
            _DisableAdvancedLayout = Value
        End Set
    End Property

    Property DisableColorMenu() As Boolean Implements _InteropUserControl.DisableColorMenu
        Get
            Return _DisableColorMenu
        End Get
        Set(ByVal Value As Boolean)
            _DisableColorMenu = Value
        End Set
    End Property

    Property DefaultExportFileName() As String Implements _InteropUserControl.DefaultExportFileName
        Get
            Return _DefaultExportFileName
        End Get
        Set(ByVal Value As String)
            _DefaultExportFileName = Value
        End Set
    End Property

    Property AlternativeLayoutCode() As String Implements _InteropUserControl.AlternativeLayoutCode
        Get
            Return _AlternativeLayoutCode
        End Get
        Set(ByVal Value As String)
            _AlternativeLayoutCode = Value
        End Set
    End Property

    'OPTIONSVIEW
    Friend ReadOnly Property FieldsList() As Hashtable
        Get
            Return _FieldsList
        End Get
    End Property

    Property ShowGrandTotalsForSingleValues() As Boolean Implements _InteropUserControl.ShowGrandTotalsForSingleValues
        Get
            Return _ShowGrandTotalsForSingleValues
        End Get
        Set(ByVal Value As Boolean)
            ' Returning early on an unchanged value skips a redundant write to the grid. The same
            ' guard is on the other Show* setters.
            If _ShowGrandTotalsForSingleValues = Value Then Exit Property
            _ShowGrandTotalsForSingleValues = Value
            ' Before initialization only the backing field changes and the grid keeps its own
            ' setting.
            If _IsInitialized Then PGRID_NET.OptionsView.ShowGrandTotalsForSingleValues = _ShowGrandTotalsForSingleValues
        End Set
    End Property

    Property ShowDataHeaders() As Boolean Implements _InteropUserControl.ShowDataHeaders
        Get
            Return _ShowDataHeaders
        End Get
        Set(ByVal Value As Boolean)
            If _ShowDataHeaders = Value Then Exit Property
            _ShowDataHeaders = Value
            If _IsInitialized Then PGRID_NET.OptionsView.ShowDataHeaders = _ShowDataHeaders
        End Set
    End Property

    Property ShowFilterHeaders() As Boolean Implements _InteropUserControl.ShowFilterHeaders
        Get
            Return _ShowFilterHeaders
        End Get
        Set(ByVal Value As Boolean)
            If _ShowFilterHeaders = Value Then Exit Property
            _ShowFilterHeaders = Value
            If _IsInitialized Then PGRID_NET.OptionsView.ShowFilterHeaders = _ShowFilterHeaders
        End Set
    End Property

    Property ShowColumnHeaders() As Boolean Implements _InteropUserControl.ShowColumnHeaders
        Get
            Return _ShowColumnHeaders
        End Get
        Set(ByVal Value As Boolean)
            If _ShowColumnHeaders = Value Then Exit Property
            _ShowColumnHeaders = Value
            If _IsInitialized Then PGRID_NET.OptionsView.ShowColumnHeaders = _ShowColumnHeaders
        End Set
    End Property

    Property ShowRowTotals() As Boolean Implements _InteropUserControl.ShowRowTotals
        Get
            Return _ShowRowTotals
        End Get
        Set(ByVal Value As Boolean)
            If _ShowRowTotals = Value Then Exit Property
            _ShowRowTotals = Value
            If _IsInitialized Then PGRID_NET.OptionsView.ShowRowTotals = _ShowRowTotals
        End Set
    End Property

    Property ShowColumnGrandTotals() As Boolean Implements _InteropUserControl.ShowColumnGrandTotals
        Get
            Return _ShowColumnGrandTotals
        End Get
        Set(ByVal Value As Boolean)
            If _ShowColumnGrandTotals = Value Then Exit Property
            _ShowColumnGrandTotals = Value
            If _IsInitialized Then PGRID_NET.OptionsView.ShowColumnGrandTotals = _ShowColumnGrandTotals
        End Set
    End Property

    Property ShowColumnGrandTotalHeader() As Boolean Implements _InteropUserControl.ShowColumnGrandTotalHeader
        Get
            Return _ShowColumnGrandTotalHeader
        End Get
        Set(ByVal Value As Boolean)
            If _ShowColumnGrandTotalHeader = Value Then Exit Property
            _ShowColumnGrandTotalHeader = Value
            If _IsInitialized Then PGRID_NET.OptionsView.ShowColumnGrandTotalHeader = _ShowColumnGrandTotalHeader
        End Set
    End Property

    Property ShowRowGrandTotals() As Boolean Implements _InteropUserControl.ShowRowGrandTotals
        Get
            Return _ShowRowGrandTotals
        End Get
        Set(ByVal Value As Boolean)
            If _ShowRowGrandTotals = Value Then Exit Property
            _ShowRowGrandTotals = Value
            If _IsInitialized Then PGRID_NET.OptionsView.ShowRowGrandTotals = _ShowRowGrandTotals
        End Set
    End Property

    Property ShowRowGrandTotalHeader() As Boolean Implements _InteropUserControl.ShowRowGrandTotalHeader
        Get
            Return _ShowRowGrandTotalHeader
        End Get
        Set(ByVal Value As Boolean)
            If _ShowRowGrandTotalHeader = Value Then Exit Property
            _ShowRowGrandTotalHeader = Value
            If _IsInitialized Then PGRID_NET.OptionsView.ShowRowGrandTotalHeader = _ShowRowGrandTotalHeader
        End Set
    End Property

    'OPTIONSSELECTION
    Property MultiSelect() As Boolean Implements _InteropUserControl.MultiSelect
        Get
            Return _MultiSelect
        End Get
        Set(ByVal Value As Boolean)
            ' Unlike the Show* setters there is no unchanged-value check, so every assignment is
            ' written to the grid once initialized.
            _MultiSelect = Value
            If _IsInitialized Then PGRID_NET.OptionsSelection.MultiSelect = _MultiSelect
        End Set
    End Property

    Property EnableAppearanceFocusedCell() As Boolean Implements _InteropUserControl.EnableAppearanceFocusedCell
        Get
            Return _EnableAppearanceFocusedCell
        End Get
        Set(ByVal Value As Boolean)
            _EnableAppearanceFocusedCell = Value
            If _IsInitialized Then PGRID_NET.OptionsSelection.EnableAppearanceFocusedCell = _EnableAppearanceFocusedCell
        End Set
    End Property

    'PARAMETRI DI INIZIALIZZAZIONE
    'proprietà connectionstring, contiene la stringa di connessione
    Property ConnectionString() As String Implements _InteropUserControl.ConnectionString
        Get
            Return _ConnectionString
        End Get
        Set(ByVal Value As String)
            _ConnectionString = Value
        End Set
    End Property

    'proprietà query, contiene la query del control
    Property QueryString() As String Implements _InteropUserControl.QueryString
        Get
            Return _QueryString
        End Get
        Set(ByVal Value As String)
            _QueryString = Value
        End Set
    End Property

    'proprietà codice ditta, contine il codice dell'azienda di lavoro
    Property CodiceDitta() As Integer Implements _InteropUserControl.CodiceDitta
        Get
            Return _CodiceDitta
        End Get
        Set(ByVal Value As Integer)
            _CodiceDitta = Value
        End Set
    End Property

    'proprietà id utente, contine il codice dell'utente di lavoro
    Property IdUtente() As Integer Implements _InteropUserControl.IdUtente
        Get
            Return _idUtente
        End Get
        Set(ByVal Value As Integer)
            _idUtente = Value
        End Set
    End Property

    'proprietà id della voce di BRIRENEX dove viene inserito il controllo
    Property IdVoceTS() As Integer Implements _InteropUserControl.IdVoceTS
        Get
            Return _idVoceTS
        End Get
        Set(ByVal Value As Integer)
            _idVoceTS = Value
        End Set
    End Property

    'PROPRIETà AGGIUNTIVE
    'gestisce lo stato del controllo
    Property IsInitialized() As Boolean Implements _InteropUserControl.IsInitialized
        Get
            Return _IsInitialized
        End Get
        Set(ByVal Value As Boolean)
            ' This only changes the flag. Values stored in the backing fields before this point
            ' are not applied to the grid by this setter. From now on each option setter writes
            ' straight to PGRID_NET.
            _IsInitialized = Value
        End Set
    End Property

    'imposta la posizione del totali delle chiavi dell'area colonne
    Property ColumnTotalsLocation() As enm_TOTALSLOCATION Implements _InteropUserControl.ColumnTotalsLocation
        Get
            Return _ColumnTotalsLocation
        End Get
        Set(ByVal Value As enm_TOTALSLOCATION)
            _ColumnTotalsLocation = Value
            ' The value goes to the grid by its number, so each enm_TOTALSLOCATION member has to
            ' keep the same numeric value as the matching grid option.
            If _IsInitialized Then PGRID_NET.OptionsView.ColumnTotalsLocation = _ColumnTotalsLocation
        End Set
    End Property

    'viene applicata la posizione della griglia quando la posizione 
    'è differente dalla posizione corrente.
    '--------------------------------------------------------------------------- 
    Property LeftTopCoord() As CLSFW_PCELLCOORD Implements _InteropUserControl.LeftTopCoord
        Get
            ' The getter reads the grid even before initialization and returns a new object each
            ' time. Changing X or Y on the result does not scroll the grid, so assign the property
            ' back instead.
            Return New CLSFW_PCELLCOORD With {.X = PGRID_NET.LeftTopCoord.X, .Y = PGRID_NET.LeftTopCoord.Y}
        End Get
        Set(ByVal Value As CLSFW_PCELLCOORD)
            'controllo che l'elemento sia inizializzato
            If _IsInitialized Then
                Dim itemcoord As New Point
                itemcoord.X = Value.X
                itemcoord.Y = Value.Y
                ' An assignment is ignored until the control is initialized.
                PGRID_NET.LeftTopCoord = itemcoord
            End If
        End Set
    End Property

    ''' <summary>
    ''' Scrolls the grid so cell (X, Y) is at the top left, then selects row Y across all columns.
    ''' It does nothing before initialization.
    ''' </summary>
    Public Sub SetLeftTopCoord(ByVal X As Integer, ByVal Y As Integer) Implements _InteropUserControl.SetLeftTopCoord
        'controllo che l'elemento sia inizializzato
        If _IsInitialized Then
            Dim itemcoord As New Point
            itemcoord.X = X
            itemcoord.Y = Y
            PGRID_NET.LeftTopCoord = itemcoord
            ' For Y = 0 the far corner is moved to row 1. With both corners on row 0 the rectangle
            ' would have no height and nothing would be selected.
            If Y > 0 Then
                PGRID_NET.Cells.Selection = New Rectangle(New Point(0, Y), New System.Drawing.Size(PGRID_NET.Cells.ColumnCount, 1))
            Else
                PGRID_NET.Cells.Selection = New Rectangle(New Point(0, Y), New Point(PGRID_NET.Cells.ColumnCount, Y + 1))
            End If
        End If
    End Sub

    'allineamento orizzontale dei valori del field\fields appartenenti alle aree colonne e pagine (escluse le righe)
    'in questo caso specifico l'allineamento viene gestito indipendentemente dall'area colonne o pagine, 
    'questo in quanto i valori appartenenti all'area righe vengono gestiti diversamente dagli altri e non centrati come gli altri valori
    'specifico per tutti gli altri valori
    Property FieldValueHAlign() As enm_PHORIZALIGN Implements _InteropUserControl.FieldValueHAlign
        Get
            Return _FieldValueHAlign
        End Get
        Set(ByVal Value As enm_PHORIZALIGN)
            _FieldValueHAlign = Value
            ' enm_PHORIZALIGN is passed to the grid by number, so its members have to keep the
            ' numbering of the grid's horizontal alignment values. The same holds for the total
            ' and grand total alignments below.
            If _IsInitialized Then PGRID_NET.Appearance.FieldValue.TextOptions.HAlignment = _FieldValueHAlign
        End Set
    End Property

    Property RowFieldValueHAlign() As enm_PHORIZALIGN Implements _InteropUserControl.RowFieldValueHAlign
        Get
            Return _RowFieldValueHAlign
        End Get
        Set(ByVal Value As enm_PHORIZALIGN)
            ' Only stored. Unlike FieldValueHAlign, this setter does not touch the grid even after
            ' initialization.
            _RowFieldValueHAlign = Value
        End Set
    End Property

    'allineamento orizzontale dei valori totali dei fields appartenenti alle aree righe, colonne e pagine 
    Property FieldValueTotalHAlign() As enm_PHORIZALIGN Implements _InteropUserControl.FieldValueTotalHAlign
        Get
            Return _FieldValueTotalHAlign
        End Get
        Set(ByVal Value As enm_PHORIZALIGN)
            _FieldValueTotalHAlign = Value
            If _IsInitialized Then PGRID_NET.Appearance.FieldValueTotal.TextOptions.HAlignment = _FieldValueTotalHAlign
        End Set
    End Property

    'allineamento orizzontale dei valori grandtotal dei fields appartenenti alle aree righe, colonne e pagine 
    Property FieldsValueGrandTotalHAlign() As enm_PHORIZALIGN Implements _InteropUserControl.FieldsValueGrandTotalHAlign
        Get
            Return _FieldsValueGrandTotalHAlign
        End Get
        Set(ByVal Value As enm_PHORIZALIGN)
            _FieldsValueGrandTotalHAlign = Value
            If _IsInitialized Then PGRID_NET.Appearance.FieldValueGrandTotal.TextOptions.HAlignment = _FieldsValueGrandTotalHAlign
        End Set
    End Property

    'tipo di barra di scorrimento orizzontale direttamente visibile o se disponibile all'interno della finestra menù, finestra custom o nascosta
    Property HorizontalScrollType() As enm_HSCROLLTYPE Implements _InteropUserControl.HorizontalScrollType
        Get
            Return _HorizontalScrollType
        End Get
        Set(ByVal Value As enm_HSCROLLTYPE)
            ' Only stored. This setter does not change the grid.
            _HorizontalScrollType = Value
        End Set
    End Property

    'abilita\disabilita lo spostamento dell'header 
    'per evidenziare l'header, posizionare il cursore del mouse sul testo del fields e quindi togliendo il cursore e\o trascinando verso l'alto o
    'verso il basso l'header di esso smette di mostrare la sua originale posizione all'interno dell'area colonne e viene evidenziata dalla posizioni
    'possibili di rilascio per spostarlo in righe e\o pagine.
    Property AllowDragFieldHeaders() As Boolean Implements _InteropUserControl.AllowDragFieldHeaders
        Get
            Return _AllowDragFieldHeaders
        End Get
        Set(ByVal Value As Boolean)
            _AllowDragFieldHeaders = Value
            If _IsInitialized Then PGRID_NET.OptionsCustomization.AllowDrag = _AllowDragFieldHeaders
        End Set
    End Property

    Property AllowResizing() As Boolean Implements _InteropUserControl.AllowResizing
        Get
            Return _AllowResizing
        End Get
        Set(ByVal Value As Boolean)
            _AllowResizing = Value
            If _IsInitialized Then PGRID_NET.OptionsCustomization.AllowResizing = _AllowResizing
        End Set
    End Property

    Property HideBlankRows() As Boolean Implements _InteropUserControl.HideBlankRows
        Get
            Return _HideBlankRows
        End Get
        Set(ByVal Value As Boolean)
            ' Only stored. This setter does not change the grid.
            _HideBlankRows = Value
        End Set
    End Property

    Property FakeField() As String Implements _InteropUserControl.FakeField
        Get
            Return _FakeField
        End Get
        Set(ByVal Value As String)
            _FakeField = Value
        End Set
    End Property

    ''' <summary>
    ''' FakeValue is read through this property and written through SetFakeValue. Neither one
    ''' touches the grid.
    ''' </summary>
    Public ReadOnly Property GetFakeValue() As Object Implements _InteropUserControl.GetFakeValue
        Get
            Return _FakeValue
        End Get
    End Property

    Public Sub SetFakeValue(ByVal value As Object) Implements _InteropUserControl.SetFakeValue
        _FakeValue = value
    End Sub

    ''' <summary>
    ''' Records the field in _FieldsList under its DataField, then creates the matching grid field
    ''' and binds the two. Hashtable.Add throws on a duplicate or null DataField before any grid
    ''' field is created, so a failed add leaves the grid unchanged. Names are compared
    ''' case-sensitively, so "Qty" and "qty" are two different fields.
    ''' </summary>
    Private Sub AddPivotGridField(ByVal Area As enm_PAREA, ByVal DataField As String, ByVal Caption As String, ByVal SummaryType As enm_PSUMMARYTYPE, Optional ByVal Width As Integer = 0, Optional ByVal MinWidth As Integer = 0, Optional ByVal Visible As Boolean = True, Optional ByVal AllowEdit As Boolean = False)
        'aggiunge il fields alla lista delle variabili
        Dim PField As New CLSFW_PFIELD
        PField.Caption = Caption
        PField.DataField = DataField
        PField.Area = Area
        PField.SummaryType = SummaryType
        PField.Width = Width
        PField.MinWidth = MinWidth
        PField.Visible = Visible
        PField.AllowEdit = AllowEdit
        _FieldsList.Add(DataField, PField)

        'aggiunge il field al grid
        Dim PGRIDField As New PivotGridField(DataField, Area)
        PGRIDField.Caption = Caption
        PGRIDField.SummaryType = SummaryType
        PGRIDField.Width = Width
        PGRIDField.MinWidth = MinWidth
        ' Visible here is the parameter, which hides the control's own Visible property inside
        ' this method.
        PGRIDField.Visible = Visible
        PGRIDField.Options.AllowEdit = AllowEdit
        PGRID_NET.Fields.Add(PGRIDField)
        PField.BindField(PGRIDField)
    End Sub

    ''' <summary>
    ''' Width defaults to 100 here, while AddPivotGridField defaults to 0. The other Add*AreaField
    ''' methods differ only in the area they pass.
    ''' </summary>
    Public Sub AddDataAreaField(ByVal DataField As String, ByVal Caption As String, Optional ByVal SummaryType As enm_PSUMMARYTYPE = enm_PSUMMARYTYPE.SUM, Optional ByVal Width As Integer = 100, Optional ByVal MinWidth As Integer = 0, Optional ByVal Visible As Boolean = True, Optional ByVal AllowEdit As Boolean = False) Implements _InteropUserControl.AddDataAreaField
        AddPivotGridField(enm_PAREA.DATAAREA, DataField, Caption, SummaryType, Width, MinWidth, Visible, AllowEdit)
    End Sub

    Public Sub AddRowAreaField(ByVal DataField As String, ByVal Caption As String, Optional ByVal SummaryType As enm_PSUMMARYTYPE = enm_PSUMMARYTYPE.SUM, Optional ByVal Width As Integer = 100, Optional ByVal MinWidth As Integer = 0, Optional ByVal Visible As Boolean = True, Optional ByVal AllowEdit As Boolean = False) Implements _InteropUserControl.AddRowAreaField
        AddPivotGridField(enm_PAREA.ROWAREA, DataField, Caption, SummaryType, Width, MinWidth, Visible, AllowEdit)
    End Sub

    Public Sub AddColumnAreaField(ByVal DataField As String, ByVal Caption As String, Optional ByVal SummaryType As enm_PSUMMARYTYPE = enm_PSUMMARYTYPE.SUM, Optional ByVal Width As Integer = 100, Optional ByVal MinWidth As Integer = 0, Optional ByVal Visible As Boolean = True, Optional ByVal AllowEdit As Boolean = False) Implements _InteropUserControl.AddColumnAreaField
        AddPivotGridField(enm_PAREA.COLUMNAREA, DataField, Caption, SummaryType, Width, MinWidth, Visible, AllowEdit)
    End Sub

    Public Sub AddFilterAreaField(ByVal DataField As String, ByVal Caption As String, Optional ByVal SummaryType As enm_PSUMMARYTYPE = enm_PSUMMARYTYPE.SUM, Optional ByVal Width As Integer = 100, Optional ByVal MinWidth As Integer = 0, Optional ByVal Visible As Boolean = True, Optional ByVal AllowEdit As Boolean = False) Implements _InteropUserControl.AddFilterAreaField
        AddPivotGridField(enm_PAREA.FILTERAREA, DataField, Caption, SummaryType, Width, MinWidth, Visible, AllowEdit)
    End Sub

    'Metodi, restituiscono sttutti o solo i campi che possono essere utilizzati dal programma all'interno della griglia
    'il modo in cui sono gestiti è diverso rispetto la proprietà Fields del pivotgrid, questo per semplificare il routing delle proprietà applicate ad essi
    'che devono o possono essere tenute in considerazione da modifiche interattive o da programmazione

    'numero dei fields caricati
    Public Function FieldsCount() As Integer Implements _InteropUserControl.FieldsCount
        ' Counts entries added through the Add*AreaField methods, not the grid's own Fields
        ' collection.
        Return _FieldsList.Count
    End Function

    'restituisce tutti i fields
    Public Function Fields() As CLSFW_PFIELDS Implements _InteropUserControl.Fields
        ' Builds the list from the grid in the fixed order data, row, column, filter, so the
        ' result follows the areas the fields are in now.
        Dim PGRIDFList As New List(Of PivotGridField)
        Dim PGRIDField As PivotGridField
        Dim PField As New CLSFW_PFIELDS
        'carica i fields delle aree disponibili
        For Each PGRIDField In PGRID_NET.GetFieldsByArea(PivotArea.DataArea)
            PGRIDFList.Add(PGRIDField)
        Next
        For Each PGRIDField In PGRID_NET.GetFieldsByArea(PivotArea.RowArea)
            PGRIDFList.Add(PGRIDField)
        Next
        For Each PGRIDField In PGRID_NET.GetFieldsByArea(PivotArea.ColumnArea)
            PGRIDFList.Add(PGRIDField)
        Next
        For Each PGRIDField In PGRID_NET.GetFieldsByArea(PivotArea.FilterArea)
            PGRIDFList.Add(PGRIDField)
        Next
        'legge i fieldsCLSFW_PFIELD e vengono eseguite le opportune funzioni 
        PField.BindFields(PGRIDFList)
        Return PField
    End Function

    'restituisce un campo tramite il nome
    Function Field(ByVal DataField As String) As CLSFW_PFIELD Implements _InteropUserControl.Field
        ' The Hashtable indexer returns Nothing for an unknown name, matched case-sensitively, and
        ' throws on a null name.
        Return _FieldsList(DataField)
    End Function

    'restituisce i field che appartengono all'area dei dati
    'le proprietà che vengono applicate come le funzioni di ordinamento non sono prese in considerazione, sono funzioni basate sulla riga o la colonna corrente
    Public Function DataAreaFields() As CLSFW_PFIELDS Implements _InteropUserControl.DataAreaFields
        'definisce la lista con i field dell'area
        Dim PGRIDFList As List(Of PivotGridField)

        'carica i fields delle aree disponibili
        Dim PField As New CLSFW_PFIELDS
        PGRIDFList = PGRID_NET.GetFieldsByArea(PivotArea.DataArea)
        'legge i fieldsCLSFW_PFIELD e vengono eseguite le opportune funzioni 
        PField.BindFields(PGRIDFList)
        Return PField
    End Function

    'restituisce un fields di tipo dati tramite il nome, se indicato in modo errato o non esistente viene restituito null (nothing)
    Public Function DataAreaField(ByVal DataField As String) As CLSFW_PFIELD Implements _InteropUserControl.DataAreaField
        Dim PField As CLSFW_PFIELD = _FieldsList(DataField)
        ' Area is read from the stored CLSFW_PFIELD entry. A name that exists under another area
        ' also gives Nothing.
        If PField IsNot Nothing AndAlso PField.Area = enm_PAREA.DATAAREA Then
            Return PField
        Else
            Return Nothing
        End If
    End Function

    'restituisce i field che appartengono all'area delle righe
    'le proprietà che vengono applicate come le funzioni di ordinamento non sono prese in considerazione, sono funzioni basate sulla riga o la colonna corrente
    Public Function RowAreaFields() As CLSFW_PFIELDS Implements _InteropUserControl.RowAreaFields
        'definisce la lista con i field dell'area
        Dim PGRIDFList As List(Of PivotGridField)

        'carica i fields delle aree disponibili
        Dim PField As New CLSFW_PFIELDS
        PGRIDFList = PGRID_NET.GetFieldsByArea(PivotArea.RowArea)
        'legge i fieldsCLSFW_PFIELD e vengono eseguite le opportune funzioni 
        PField.BindFields(PGRIDFList)
        Return PField
    End Function

    'restituisce un fields di tipo delle righe tramite il nome, se indicato in modo errato o non esistente viene restituito null (nothing)
    Public Function RowAreaField(ByVal DataField As String) As CLSFW_PFIELD Implements _InteropUserControl.RowAreaField
        Dim PField As CLSFW_PFIELD = _FieldsList(DataField)
        ' This compares against the grid's PivotArea rather than enm_PAREA. It matches only while
        ' both enums give the row area the same number.
        If PField IsNot Nothing AndAlso PField.Area = PivotArea.RowArea Then
            Return PField
        Else
            Return Nothing
        End If
    End Function

    'restituisce i field che appartengono all'area delle colonne
    'le proprietà che vengono applicate come le funzioni di ordinamento non sono prese in considerazione, sono funzioni basate sulla riga o la colonna corrente
    Public Function ColumnAreaFields() As CLSFW_PFIELDS Implements _InteropUserControl.ColumnAreaFields
        'definisce la lista con i field dell'area
        Dim PGRIDFList As List(Of PivotGridField)

        'carica i fields delle aree disponibili
        Dim PField As New CLSFW_PFIELDS
        PGRIDFList = PGRID_NET.GetFieldsByArea(PivotArea.ColumnArea)
        'legge i fieldsCLSFW_PFIELD e vengono eseguite le opportune funzioni 
        PField.BindFields(PGRIDFList)
        Return PField
    End Function

    'restituisce un fields di tipo delle colonne tramite il nome, se indicato in modo errato o non esistente viene restituito null (nothing)
    Public Function ColumnAreaField(ByVal DataField As String) As CLSFW_PFIELD Implements _InteropUserControl.ColumnAreaField
        Dim PField As CLSFW_PFIELD = _FieldsList(DataField)
        If PField IsNot Nothing AndAlso PField.Area = enm_PAREA.COLUMNAREA Then
            Return PField
        Else
            Return Nothing
        End If
    End Function

    'restituisce i field che appartengono all'area del filtro
    'le proprietà che vengono applicate come le funzioni di ordinamento non sono prese in considerazione, sono funzioni basate sulla riga o la colonna corrente
    Public Function FilterAreaFields() As CLSFW_PFIELDS Implements _InteropUserControl.FilterAreaFields
        'definisce la lista con i field dell'area
        Dim PGRIDFList As List(Of PivotGridField)

        'carica i fields delle aree disponibili
        Dim PField As New CLSFW_PFIELDS
        PGRIDFList = PGRID_NET.GetFieldsByArea(PivotArea.FilterArea)
        'legge i fieldsCLSFW_PFIELD e vengono eseguite le opportune funzioni 
        PField.BindFields(PGRIDFList)
        Return PField
    End Function

    'restituisce un fields di tipo del filtro tramite il nome, se indicato in modo errato o non esistente viene restituito null (nothing)
    Public Function FilterAreaField(ByVal DataField As String) As CLSFW_PFIELD Implements _InteropUserControl.FilterAreaField
        Dim PField As CLSFW_PFIELD = _FieldsList(DataField)
        If PField IsNot Nothing AndAlso PField.Area = enm_PAREA.FILTERAREA Then
            Return PField
        Else
            Return Nothing
        End If
    End Function
#End Region
#End Region
End Class
