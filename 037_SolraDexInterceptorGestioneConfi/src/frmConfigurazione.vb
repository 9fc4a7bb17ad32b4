' Declares the controls and private state of a Windows Forms configuration form: tab pages, path
' text boxes, browse buttons and dialogs, two data grids with their binding sources and two
' binding navigators, plus data tables kept across calls. Each control is a Friend WithEvents
' field, so any method of the class can attach to its events with a Handles clause. Assigning a
' new object to such a field moves those handlers from the old object to the new one. Data runs
' from a data source through a BindingSource to the grids, text boxes and combo boxes bound to it,
' and a BindingNavigator moves, adds and deletes rows in whichever source it is set to.
Imports System.Web
Imports SolraDex.Framework.DataAccessLayer
Imports System.Runtime.Serialization.Formatters.Binary
Imports SolraDex.Interceptor.PropertyCodes
Imports System.Web.Security

Imports System.ComponentModel
Imports System.Security.Permissions


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmConfigurazione
  Inherits System.Windows.Forms.Form

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' Friend makes these columns, like every control below, reachable from any code in the same
  ''' assembly, not only from this form.
  ''' </summary>
  Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn

  ''' <summary>
  ''' A BindingSource keeps one current position over its data, so every control and navigator bound
  ''' to the same source shows and edits the same row; moving one moves them all.
  ''' </summary>
  Friend WithEvents ConfigurazioneBindingSource As System.Windows.Forms.BindingSource
  Friend WithEvents ElencoControlloriBindingSource As System.Windows.Forms.BindingSource
  Friend WithEvents ProprietaTecnicheBindingSource As System.Windows.Forms.BindingSource
  Friend WithEvents ProprietaTipoControlloBindingSource As System.Windows.Forms.BindingSource
  Friend WithEvents cmdSave As System.Windows.Forms.Button
  ''' <summary>
  ''' A single ToolTip component serves many controls, with a separate hint text set for each
  ''' control it covers.
  ''' </summary>
  Friend WithEvents ttip As System.Windows.Forms.ToolTip
  ''' <summary>
  ''' These dialogs hand back their choice only through SelectedPath or FileName after ShowDialog
  ''' returns OK, so code must check that result before reading the path.
  ''' </summary>
  Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
  Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
  Friend WithEvents TabConfigurazione As System.Windows.Forms.TabControl
  Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
  Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
  Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
  Friend WithEvents cmdBrowseTemp As System.Windows.Forms.Button
  Friend WithEvents cmdBrowseOrig As System.Windows.Forms.Button
  Friend WithEvents cmdBrowseDest As System.Windows.Forms.Button
  Friend WithEvents PercorsoDestinazioneTextBox As System.Windows.Forms.TextBox
  Friend WithEvents PercorsoOrigineTextBox As System.Windows.Forms.TextBox
  Friend WithEvents PercorsoTemporaneoTextBox As System.Windows.Forms.TextBox
  ''' <summary>
  ''' The items suffixed 1 belong to this first navigator and are kept apart from the same-named
  ''' items without the suffix, which belong to ConnessioniBindingNavigator.
  ''' </summary>
  Friend WithEvents BindingNavigator1 As System.Windows.Forms.BindingNavigator
  Friend WithEvents BindingNavigatorAddNewItem1 As System.Windows.Forms.ToolStripButton
  Friend WithEvents BindingNavigatorCountItem1 As System.Windows.Forms.ToolStripLabel
  Friend WithEvents BindingNavigatorDeleteItem1 As System.Windows.Forms.ToolStripButton
  Friend WithEvents BindingNavigatorMoveFirstItem1 As System.Windows.Forms.ToolStripButton
  Friend WithEvents BindingNavigatorMovePreviousItem1 As System.Windows.Forms.ToolStripButton
  Friend WithEvents BindingNavigatorSeparator3 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents BindingNavigatorPositionItem1 As System.Windows.Forms.ToolStripTextBox
  Friend WithEvents BindingNavigatorSeparator4 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents BindingNavigatorMoveNextItem1 As System.Windows.Forms.ToolStripButton
  Friend WithEvents BindingNavigatorMoveLastItem1 As System.Windows.Forms.ToolStripButton
  Friend WithEvents BindingNavigatorSeparator5 As System.Windows.Forms.ToolStripSeparator
  ''' <summary>
  ''' This second TabControl has its own pages, separate from the tab pages of TabConfigurazione.
  ''' </summary>
  Friend WithEvents TabRegola As System.Windows.Forms.TabControl
  Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
  Friend WithEvents txtDescrizione As System.Windows.Forms.TextBox
  Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
  Friend WithEvents ElencoControlloriDataGridView As System.Windows.Forms.DataGridView
  Friend WithEvents ConnessioniBindingSource As System.Windows.Forms.BindingSource
  ''' <summary>
  ''' Besides the standard navigation items, this strip carries a save item and, further down, the
  ''' test and crypt buttons with a separator.
  ''' </summary>
  Friend WithEvents ConnessioniBindingNavigator As System.Windows.Forms.BindingNavigator
  Friend WithEvents BindingNavigatorAddNewItem As System.Windows.Forms.ToolStripButton
  Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
  Friend WithEvents BindingNavigatorDeleteItem As System.Windows.Forms.ToolStripButton
  Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
  Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
  Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
  Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
  Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
  Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ConnessioniBindingNavigatorSaveItem As System.Windows.Forms.ToolStripButton
  Friend WithEvents ConnessioniDataGridView As System.Windows.Forms.DataGridView
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents SqlPasswordTextBox As System.Windows.Forms.TextBox
  Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
  Friend WithEvents CodiceTextBox As System.Windows.Forms.TextBox
  Friend WithEvents NomeDbTextBox As System.Windows.Forms.TextBox
  ''' <summary>
  ''' The date is held both by a DateTimePicker and by plain text boxes for date, hour and minute,
  ''' so text read from the boxes must be parsed and range-checked before use as a number or a date.
  ''' </summary>
  Friend WithEvents dtpDataPianificata As System.Windows.Forms.DateTimePicker
  Friend WithEvents MinutoPianificatoTextBox As System.Windows.Forms.TextBox
  Friend WithEvents OraPianificataTextBox As System.Windows.Forms.TextBox
  Friend WithEvents DataPianificataTextBox As System.Windows.Forms.TextBox
  ''' <summary>
  ''' Despite its name this field is a ComboBox, so its value comes from the selected item or its
  ''' Text, not from a plain text box.
  ''' </summary>
  Friend WithEvents TrattamentoTextBox As System.Windows.Forms.ComboBox
  Friend WithEvents ConnessioneComboBox As System.Windows.Forms.ComboBox
  Friend WithEvents lbl2Punti As System.Windows.Forms.Label
  Friend WithEvents DescrizioneDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents PercorsoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
  ''' <summary>
  ''' Though their names end in TextBoxColumn, these three fields and Trattamento are combo box
  ''' columns; a cell value missing from the column's list raises the grid's DataError event.
  ''' </summary>
  Friend WithEvents ModalitaRecuperoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewComboBoxColumn
  Friend WithEvents StrutturaFileDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewComboBoxColumn
  Friend WithEvents FiltroDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents ConnessioneDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewComboBoxColumn
  Friend WithEvents Trattamento As System.Windows.Forms.DataGridViewComboBoxColumn

  Friend WithEvents cmdTestConnection As System.Windows.Forms.ToolStripButton
  ''' <summary>
  ''' cmdCryptSqlPwd is a form Button, while cmdCrypt and cmdTestConnection are ToolStripButtons, so
  ''' their Click events come from different control types.
  ''' </summary>
  Friend WithEvents cmdCryptSqlPwd As System.Windows.Forms.Button
  Friend WithEvents cmdCrypt As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
  ''' <summary>
  ''' TxtMesiToPreserve is a plain TextBox, so any month count read from it needs parsing and can
  ''' fail on non-numeric text.
  ''' </summary>
  Friend WithEvents ChkDelFiles As System.Windows.Forms.CheckBox
  Friend WithEvents TxtMesiToPreserve As System.Windows.Forms.TextBox
  ''' <summary>
  ''' This column is declared on its own, apart from the grid columns grouped above.
  ''' </summary>
  Friend WithEvents DataGridViewComboBoxColumn4 As System.Windows.Forms.DataGridViewComboBoxColumn
  ''' <summary>
  ''' cmdBrowseLog and txtFileLog are declared as a separate pair from the three path browse buttons
  ''' and text boxes.
  ''' </summary>
  Friend WithEvents cmdBrowseLog As System.Windows.Forms.Button
  Friend WithEvents txtFileLog As System.Windows.Forms.TextBox
  ''' <summary>
  ''' A plain Button field, like the browse buttons, whose Click can be handled through WithEvents.
  ''' </summary>
  Friend WithEvents btnLkpTracciato As System.Windows.Forms.Button

  ' Dichiarazione dell'Oggetto conf, dove andremo a caricare il contenuto del Config

  ' Dichiarazione di una variabile che servirà a gestire l'enumerativo che contiene 
  ' i codici delle proprietà sia tecniche che da controllo
  Dim PTs As TipiProprieta
  ' Dichiarazione di un datatable che conterrà tutti i possibili valori di ogni 
  ' proprietà che dobbiamo inserire in un Config di un controllore
  Dim dtValoriPossibili As DataTable

  ' Dichiarazione di una datatable dove andremo a mettere un pò di codici, servirà a rinominare i
  ' valori nelle combobox dove non vogliamo far comparire il codice
  Dim dttps As DataTable

  ' Dichiarazione di una dataview che servirà a caricare la datagrid delle condizioni
  ' dovrà essere uguale alla datatable contenente le condizioni
  Dim dvProp As DataView

  ' Dichiarazione di una variabile che conterrà la tabella temporanea utilizzata per 
  ' caricare alla pressione del tasto Apri tutte le impostazioni della gestione
  ' del controllore selezionato nel datagrid del'elenco controllori.
  Dim tcdt As DataTable


  ''' <summary>
  ''' Dim at class level makes this and the data tables above Private fields, shared by every
  ''' partial declaration of frmConfigurazione, and each starts as Nothing until assigned.
  ''' </summary>
  Dim InGotFocus As String

End Class
