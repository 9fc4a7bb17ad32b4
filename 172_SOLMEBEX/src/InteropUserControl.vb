' A COM-visible Windows Forms user control that hosts a DevExpress pivot grid and a right-click
' menu for layout handling, group layouts, export and filters. InitializeComponent builds the grid
' and menus, and the three GUID constants give the control its COM identity. The public PGRID
' events are what COM clients can subscribe to, and the private fields hold connection, user,
' language, appearance and color settings. Option Strict Off lets members typed as Object be
' called late-bound.
Option Strict Off
Imports FWBO_RESOURCE.SOLMEBEX.MSG
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraPrinting.Native
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Customization

Imports System.IO
Imports DevExpress.XtraPivotGrid.Data
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors

<ComClass("e0b7615b-1716-47f8-93a2-e93d025de850", "da0029a5-5d32-4ff7-9aab-6b651b5ae132", "b3b02130-f58a-46c2-a911-0418721b9ce7")> _
Partial Public Class InteropUserControl
    Inherits System.Windows.Forms.UserControl
    Implements VBRInterfaces.Widget

#Region " Componenti generati da Progettazione Windows Form "

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Both context menus and the tooltip are created with the components container, so disposing
    ''' that container releases them. The grid is a child control and is released by the base
    ''' UserControl.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, so other managed objects are
        ' left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This is always called last so the base control can release its window handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

    ' NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    ' Può essere modificata in Progettazione Windows Form.  
    ' Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.PGRID_NET = New DevExpress.XtraPivotGrid.PivotGridControl
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.LayoutMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SalvaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CaricaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EliminaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.CaricaLayoutBaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NascondiColonnaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.LayoutGruppiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LayoutGruppiSubMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SalvaLayoutGruppi1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CaricaLayoutGruppi1 = New System.Windows.Forms.ToolStripMenuItem
        Me.EliminaLayoutGruppi1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.EsportazioneToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ExcelToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.XMLToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.HTMLToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.PDFToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.FiltriToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.menuToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.PGRID_NET, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.LayoutGruppiSubMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'PGRID_NET
        '
        Me.PGRID_NET.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PGRID_NET.Appearance.HeaderGroupLine.Options.UseBackColor = True
        Me.PGRID_NET.Appearance.SelectedCell.BackColor = System.Drawing.Color.White
        Me.PGRID_NET.Appearance.SelectedCell.BackColor2 = System.Drawing.Color.White
        Me.PGRID_NET.Appearance.SelectedCell.Options.UseBackColor = True
        Me.PGRID_NET.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.PGRID_NET.ForeColor = System.Drawing.Color.Black
        Me.PGRID_NET.Location = New System.Drawing.Point(0, 0)
        Me.PGRID_NET.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.PGRID_NET.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PGRID_NET.Name = "PGRID_NET"
        Me.PGRID_NET.OptionsSelection.EnableAppearanceFocusedCell = True
        Me.PGRID_NET.OptionsSelection.MultiSelect = False
        Me.PGRID_NET.Size = New System.Drawing.Size(606, 390)
        Me.PGRID_NET.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LayoutMenuItem, Me.ToolStripSeparator1, Me.EsportazioneToolStripMenuItem1, Me.FiltriToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(150, 76)
        '
        'LayoutMenuItem
        '
        Me.LayoutMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SalvaToolStripMenuItem, Me.CaricaToolStripMenuItem, Me.EliminaToolStripMenuItem, Me.ToolStripSeparator2, Me.CaricaLayoutBaseToolStripMenuItem, Me.NascondiColonnaToolStripMenuItem, Me.ToolStripSeparator3, Me.LayoutGruppiToolStripMenuItem})
        Me.LayoutMenuItem.Name = "LayoutMenuItem"
        Me.LayoutMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.LayoutMenuItem.Text = "Gestione layout"
        '
        'SalvaToolStripMenuItem
        '
        Me.SalvaToolStripMenuItem.Name = "SalvaToolStripMenuItem"
        Me.SalvaToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.SalvaToolStripMenuItem.Text = "Salva"
        '
        'CaricaToolStripMenuItem
        '
        Me.CaricaToolStripMenuItem.Name = "CaricaToolStripMenuItem"
        Me.CaricaToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.CaricaToolStripMenuItem.Text = "Carica"
        '
        'EliminaToolStripMenuItem
        '
        Me.EliminaToolStripMenuItem.Name = "EliminaToolStripMenuItem"
        Me.EliminaToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.EliminaToolStripMenuItem.Text = "Elimina"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(156, 6)
        '
        'CaricaLayoutBaseToolStripMenuItem
        '
        Me.CaricaLayoutBaseToolStripMenuItem.Name = "CaricaLayoutBaseToolStripMenuItem"
        Me.CaricaLayoutBaseToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.CaricaLayoutBaseToolStripMenuItem.Text = "Imposta standard"
        '
        'NascondiColonnaToolStripMenuItem
        '
        Me.NascondiColonnaToolStripMenuItem.Name = "NascondiColonnaToolStripMenuItem"
        Me.NascondiColonnaToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.NascondiColonnaToolStripMenuItem.Text = "Personalizza..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(156, 6)
        '
        'LayoutGruppiToolStripMenuItem
        '
        Me.LayoutGruppiToolStripMenuItem.DropDown = Me.LayoutGruppiSubMenu
        Me.LayoutGruppiToolStripMenuItem.Name = "LayoutGruppiToolStripMenuItem"
        Me.LayoutGruppiToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.LayoutGruppiToolStripMenuItem.Text = "Layout gruppi"
        '
        'LayoutGruppiSubMenu
        '
        Me.LayoutGruppiSubMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SalvaLayoutGruppi1, Me.CaricaLayoutGruppi1, Me.EliminaLayoutGruppi1})
        Me.LayoutGruppiSubMenu.Name = "LayoutGruppiSubMenu"
        Me.LayoutGruppiSubMenu.OwnerItem = Me.LayoutGruppiToolStripMenuItem
        Me.LayoutGruppiSubMenu.Size = New System.Drawing.Size(107, 70)
        '
        'SalvaLayoutGruppi1
        '
        Me.SalvaLayoutGruppi1.Name = "SalvaLayoutGruppi1"
        Me.SalvaLayoutGruppi1.Size = New System.Drawing.Size(106, 22)
        Me.SalvaLayoutGruppi1.Text = "Salva"
        '
        'CaricaLayoutGruppi1
        '
        Me.CaricaLayoutGruppi1.Name = "CaricaLayoutGruppi1"
        Me.CaricaLayoutGruppi1.Size = New System.Drawing.Size(106, 22)
        Me.CaricaLayoutGruppi1.Text = "Carica"
        '
        'EliminaLayoutGruppi1
        '
        Me.EliminaLayoutGruppi1.Name = "EliminaLayoutGruppi1"
        Me.EliminaLayoutGruppi1.Size = New System.Drawing.Size(106, 22)
        Me.EliminaLayoutGruppi1.Text = "Elimina"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(146, 6)
        Me.ToolStripSeparator1.Visible = False
        '
        'EsportazioneToolStripMenuItem1
        '
        Me.EsportazioneToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExcelToolStripMenuItem1, Me.XMLToolStripMenuItem1, Me.HTMLToolStripMenuItem1, Me.PDFToolStripMenuItem1})
        Me.EsportazioneToolStripMenuItem1.Name = "EsportazioneToolStripMenuItem1"
        Me.EsportazioneToolStripMenuItem1.Size = New System.Drawing.Size(149, 22)
        Me.EsportazioneToolStripMenuItem1.Text = "Esportazione"
        '
        'ExcelToolStripMenuItem1
        '
        Me.ExcelToolStripMenuItem1.Name = "ExcelToolStripMenuItem1"
        Me.ExcelToolStripMenuItem1.Size = New System.Drawing.Size(100, 22)
        Me.ExcelToolStripMenuItem1.Text = "Excel"
        '
        'XMLToolStripMenuItem1
        '
        Me.XMLToolStripMenuItem1.Name = "XMLToolStripMenuItem1"
        Me.XMLToolStripMenuItem1.Size = New System.Drawing.Size(100, 22)
        Me.XMLToolStripMenuItem1.Text = "XML"
        '
        'HTMLToolStripMenuItem1
        '
        Me.HTMLToolStripMenuItem1.Name = "HTMLToolStripMenuItem1"
        Me.HTMLToolStripMenuItem1.Size = New System.Drawing.Size(100, 22)
        Me.HTMLToolStripMenuItem1.Text = "HTML"
        '
        'PDFToolStripMenuItem1
        '
        Me.PDFToolStripMenuItem1.Name = "PDFToolStripMenuItem1"
        Me.PDFToolStripMenuItem1.Size = New System.Drawing.Size(100, 22)
        Me.PDFToolStripMenuItem1.Text = "PDF"
        '
        'FiltriToolStripMenuItem
        '
        Me.FiltriToolStripMenuItem.Name = "FiltriToolStripMenuItem"
        Me.FiltriToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.FiltriToolStripMenuItem.Text = "Filtri"
        '
        'menuToolTip
        '
        Me.menuToolTip.IsBalloon = True
        '
        'InteropUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PGRID_NET)
        Me.Name = "InteropUserControl"
        Me.Size = New System.Drawing.Size(609, 393)
        CType(Me.PGRID_NET, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.LayoutGruppiSubMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' The grid is anchored on all four sides and starts 3 pixels smaller than the 609x393 control.
    ''' It therefore resizes with the host and keeps that margin.
    ''' </summary>
    Friend WithEvents PGRID_NET As DevExpress.XtraPivotGrid.PivotGridControl
    ''' <summary>
    ''' The top-level menu order is layout management, a hidden separator, export and filters.
    ''' Inserting items shifts this order.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' The separator is created with Visible set to False, so the layout and export entries sit
    ''' next to each other.
    ''' </summary>
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The tooltip is set to balloon style.
    ''' </summary>
    Friend WithEvents menuToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents LayoutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CaricaLayoutBaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalvaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CaricaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NascondiColonnaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EsportazioneToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcelToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents XMLToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HTMLToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PDFToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This item uses LayoutGruppiSubMenu as its DropDown rather than inline DropDownItems.
    ''' LayoutGruppiSubMenu in turn names this item as its OwnerItem.
    ''' </summary>
    Friend WithEvents LayoutGruppiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FiltriToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' LayoutGruppiSubMenu is a separate ContextMenuStrip that holds the save, load and delete
    ''' entries for group layouts.
    ''' </summary>
    Friend WithEvents LayoutGruppiSubMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SalvaLayoutGruppi1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CaricaLayoutGruppi1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminaLayoutGruppi1 As System.Windows.Forms.ToolStripMenuItem

#End Region

#Region "Dichiarazione delle componenti COM aggiuntive"
    'GUID fisso identificativo della classe del controllo
    Public Const ClassId As String = "e0b7615b-1716-47f8-93a2-e93d025de850"
    ''' <summary>
    ''' These constants repeat the strings passed to the ComClass attribute and must stay identical
    ''' to them. Changing any of them gives the class a new COM identity, so clients registered
    ''' against the old one stop resolving.
    ''' </summary>
    Public Const InterfaceId As String = "da0029a5-5d32-4ff7-9aab-6b651b5ae132"
    Public Const EventsId As String = "b3b02130-f58a-46c2-a911-0418721b9ce7"

    'Dichiarazione degli eventi Pgrid
    Public Event PGRIDCustomDrawCell As PGRIDCustomDrawCellEventHandler
    ''' <summary>
    ''' Because of ComClass, these public events are exposed to COM through the EventsId interface.
    ''' </summary>
    Public Event PGRIDEditValueChanged As PGRIDEditValueChangedEventHandler
    Public Event PGRIDCellClick As PGRIDCellClickEventHandler
    Public Event PGRIDCellDoubleClick As PGRIDCellDoubleClickEventHandler
    Public Event PGRIDCustomCellDisplayText As PGRIDCustomCellDisplayTextEventHandler
    Public Event PGRIDFieldValueDisplayText As PGRIDFieldValueDisplayTextEventHandler
    Public Event PGRIDLeftTopCellChanged As PGRIDLeftTopCellChangedEventHandler
    Public Event PGRIDFieldWidthChanged As PGRIDFieldWidthChangedEventHandler
    Public Event PGRIDCustomDrawFieldValue As PGRIDCustomDrawFieldValueEventHandler
    Public Event PGRIDRowClick As PGRIDRowClickEventHandler
    Public Event PGRIDColumnClick As PGRIDColumnClickEventHandler
    Public Event PGRIDFieldFilterChanged As PGRIDFieldFilterChangedEventHandler

#End Region

#Region "Dichiarazione delle variabili pubbliche interne al controllo"

    ''' <summary>
    ''' These hold the database connection and query text used by the control's data loading.
    ''' </summary>
    Private _ConnectionString As String
    Private _QueryString As String
    ''' <summary>
    ''' These fields identify the company code, user id, user name and language code.
    ''' </summary>
    Private _CodiceDitta As Long
    Private _idUtente As Long
    Private _Utente As String
    Private _CodiceLingua As String
    Private _idProfiloDefault As Integer

    Private _Gruppo As String
    Private _idVoceTS As Integer 'idvoce trascodifica usata alla sorgente per la gestione dei permessi
    ''' <summary>
    ''' This stores an alternative layout code kept alongside the group and the permission item id.
    ''' </summary>
    Private _AlternativeLayoutCode As String

    '-- Proprietà per la personalizzazione della skin e del layout
    Private _ShowFilterHeaders As Boolean
    ''' <summary>
    ''' These flags control whether header areas are shown and whether field headers can be dragged.
    ''' </summary>
    Private _ShowColumnHeaders As Boolean
    Private _AllowDragFieldHeaders As Boolean
    ''' <summary>
    ''' These alignments apply separately to field values, totals and grand totals.
    ''' </summary>
    Private _FieldValueHAlign As enm_PHORIZALIGN
    Private _FieldValueTotalHAlign As enm_PHORIZALIGN
    Private _FieldsValueGrandTotalHAlign As enm_PHORIZALIGN
    '-- Questo stream viene caricato ad ogni refresh quando viene caricato un layout definito nei parametri con LDEF
    '-- e contiene lo stream del layout standard, in modo da gestire il reset layout senza accedere di nuovo a db
    Private _StandardLayoutStream As Stream
    '-- Proprietà utilizzata nella gestione dell'esporazione
    Private _DefaultExportFileName As String

    '-- Campo usato come un fake nella gestione della colorazione dinamica delle celle
    Private _FakeField As String
    '-- Valore fake iniettato nella colorazione dinamica delle celle
    Private _FakeValue As Object

    '-- Variabile usata per la gestione dello scroll orizzontale in modo da impostare il valore solo per la prima colonna

    '-- Variabili di gestione della cache sul sort. (Nota: Si è lasciata la funzionalità di sort centralizzato per via delle performance
    '-- nei precedenti test ma la gestione interna sembra più stabile rispetto a quella centralizzata)

    '-- Proprietà utilizzate nella gestione della colorazione dinamica delle righe e delle colonne

    '-- Proprietà che indica il nome del campo della riga attualmente processato

    '-- Proprità che indica il valore della riga attualmente processato
    Private _CurrentRowFieldValue As Object

    '-- Proprietà che indica l'indice della riga attualmente processata

    Private _PGRIDErrorContext As String

    '-- Contiene la variabile del nome del campo su cui è posto il filtro eseguito sull'evento PopupMenuShowed

    '-- Definizione delle proprietà ricavate dai parametri dell'oggetto di tipo Legenda colori
    Private _HeaderColor As System.Drawing.Color
    ''' <summary>
    ''' The header background and text colors, alternating row colors, border, footer and highlight
    ''' colors are kept as separate Color values.
    ''' </summary>
    Private _HeaderForeColor As System.Drawing.Color
    Private _OddRowColor As System.Drawing.Color
    Private _EvenRowColor As System.Drawing.Color
    Private _BorderColor As System.Drawing.Color
    Private _FooterColor As System.Drawing.Color
    Private _HighLightColor As System.Drawing.Color

    ''' <summary>
    ''' This field is Shared and typed as Object, so every instance of the control uses the same
    ''' multilingual object through late-bound calls.
    ''' </summary>
    Friend Shared gcls_MULTILINGUA As Object
#End Region

    ''' <summary>
    ''' This holds a reference to the hosting VBRInterfaces.Form.
    ''' </summary>
    Private m_IWCForm As VBRInterfaces.Form

    ''' <summary>
    ''' The Win32 GetParent function returns the parent or owner window handle of hWnd, or
    ''' IntPtr.Zero when there is none. ExactSpelling is set because user32 exports it with no A/W
    ''' suffix.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetParent", ExactSpelling:=True, CharSet:=CharSet.Auto)> _
    Private Shared Function GetParent(ByVal hWnd As IntPtr) As IntPtr
    End Function

End Class
