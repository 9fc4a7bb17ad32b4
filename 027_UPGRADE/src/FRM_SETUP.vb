' Holds the designer-side declarations of a Windows Forms setup form: its controls, the shell32
' and kernel32 imports it uses to browse for folders and read the Windows directory, and the state
' fields that the form's logic shares. The constructor must call InitializeComponent before any
' control field is used, and Dispose releases the designer's component container. Under Option
' Compare Text, string comparisons in this file ignore case, and Option Strict Off permits late
' binding.
Option Compare Text
Option Strict Off
Option Explicit On

Imports UPGRADE.BLL
Imports UPGRADE.DAL
Imports UPGRADE.VB6.Compatibility
Imports UPGRADE.COM
Imports UPGRADE.COM.DBUtils
Imports UPGRADE.FTPUtils
Imports UPGRADE.FTPZip
Imports UPGRADE.Licence
Imports UPGRADE.LingueUtils
Imports UPGRADE.ProgressBarUtils
Imports UPGRADE.Registry
Imports UPGRADE.TEXTFile
Imports UPGRADE.Utility
Imports UPGRADE.Zip
Imports UPGRADE.BLL.CLS_ENGINE
Imports UPGRADE.SHARED.EXE

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class FRM_SETUP

    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Declaring controls WithEvents lets Handles clauses bind event handlers to them, and
    ''' assigning a new control to the field moves those handlers to it.
    ''' </summary>
    Public WithEvents LST_RIEPILOGO As System.Windows.Forms.ListBox
    Public WithEvents _Lvw_Moduli_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents Lvw_Moduli As System.Windows.Forms.ListView
    Public WithEvents LBL_ModuloCorrente As System.Windows.Forms.Label
    Public WithEvents Lbl_InCorso As System.Windows.Forms.Label
    Public WithEvents _Fme_5 As System.Windows.Forms.Panel
    Public WithEvents Cmd_Indietro As System.Windows.Forms.Button
    Public WithEvents Cmd_Avanti As System.Windows.Forms.Button
    Public WithEvents Cmd_Fine As System.Windows.Forms.Button
    Public WithEvents Bar_Progress As System.Windows.Forms.ProgressBar
    Public WithEvents Fme_Pulsantiera As System.Windows.Forms.Panel
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Cmd_SfogliaScript As System.Windows.Forms.Button
    Public WithEvents Txt_DirScript As System.Windows.Forms.TextBox
    Public WithEvents Fme_DirScript As System.Windows.Forms.GroupBox
    Public WithEvents _Fme_2 As System.Windows.Forms.Panel
    Public WithEvents Txt_ErrScript As System.Windows.Forms.TextBox
    Public WithEvents _LST_DATABASE_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _LST_DATABASE_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents LST_DATABASE As System.Windows.Forms.ListView
    Public WithEvents Cmd_AllineaDB As System.Windows.Forms.Button
    Public WithEvents Lbl_DatabaseServer As System.Windows.Forms.Label
    Public WithEvents _Fme_4 As System.Windows.Forms.Panel
    Public WithEvents _Lbl_Install_1 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Install_0 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Banner As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' ANSI entry point; the Integer return is the item ID list pointer that SHGetPathFromIDList
    ''' turns into a path, and zero means the dialog was cancelled.
    ''' </summary>
    Private Declare Function SHBrowseForFolder Lib "shell32.dll" Alias "SHBrowseForFolderA" (ByRef lpBrowseInfo As BROWSEINFO) As Integer
    ''' <summary>
    ''' pszPath must be preallocated by the caller (for example, filled with spaces) because the API
    ''' writes the path into it and ends it with a null character.
    ''' </summary>
    Private Declare Function SHGetPathFromIDList Lib "shell32.dll" Alias "SHGetPathFromIDListA" (ByVal pidl As Integer, ByVal pszPath As String) As Integer
    ''' <summary>
    ''' Returns the number of characters written into lpBuffer, so the caller trims the buffer to
    ''' that length.
    ''' </summary>
    Private Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    ''' <summary>
    ''' Passed in BROWSEINFO flags so the folder dialog accepts only file-system directories.
    ''' </summary>
    Const BIF_RETURNONLYFSDIRS As Short = &H1S

    Private Gstr_IniFileName As String
    Public PannelloCorrente As tsEnumPannelli

    Private Engine As CLS_ENGINE

    ''' <summary>
    ''' Holds the script rows shared between the form's methods, alongside the open SQL connection
    ''' below.
    ''' </summary>
    Private RstScript As DataTable
    Private CurrentDBConnection As System.Data.SqlClient.SqlConnection

    Private PrimaVolta As Boolean
    Private IsOSserver As Boolean

    Public Event FormScaricato As FormScaricatoEventHandler

    'Indica se alrmeno un database è stato aggiornato
    Private AlmenoUnDBAggiornato As Boolean

    'Indica se è installato MSDE o SQLAnywhere
    Private SqlEngineInstalled As Boolean

    Private MSDEdirectory As String
    ''' <summary>
    ''' Typed Object, so its members are resolved at run time, which Option Strict Off allows.
    ''' </summary>
    Private tsExeNames As Object
    Private ProcResult As Short
    Private openProcNumber As Short

    Private IsReqMinVer As Boolean
    Private IsMajorVer As Boolean
    Private IsValidPath As Boolean
    Private IsValidProduct As Boolean
    Private IsValidSystem As Boolean
    Private IsCloseTask As Boolean
    Private UtenteIsAdmin As Boolean
    Public strUtente As String
    Private IsValidReq As Boolean

    '*****    CheckInstall
    Private versioneInstallata As String
    Private buildInstallata As String
    Private versioneFiscale As String
    ''' <summary>
    ''' These version and build bounds start as empty strings rather than Nothing, so string
    ''' comparisons against them work before they are filled.
    ''' </summary>
    Private checkVersioneMin As String = ""
    Private checkVersioneMax As String = ""
    ''' <summary>
    ''' Dim at class level declares a Private field, the same as the lines above.
    ''' </summary>
    Dim checkBuildMin As String = ""
    Dim checkBuildMax As String = ""
    Dim checkVersioneFiscaleMin As String = ""
    Dim checkVersioneFiscaleMax As String = ""

    Private MIN_REQ As String

    Private Version As String

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' Control fields are Nothing until InitializeComponent runs, so no code in the constructor
        ' may touch them before this call.
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; when the call comes from
        ' the finalizer, they are skipped.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Form dispose runs in both cases to free the window handle.
        MyBase.Dispose(Disposing)
    End Sub

End Class
