' Declares the state of a setup wizard form. The state includes open, save, font, colour and print
' dialogs, step labels and images, and two tab pages whose text boxes hold a database name, a
' backup path and data and log file names. It imports ANSI shell32 and kernel32 entry points for
' browsing folders and reading the Windows directory. It also keeps one SQL Server connection,
' lists of executable and Windows service names, Boolean check flags, and strings for the
' installed version, build and generation.
Imports System.Data.SqlClient
Imports System.Security.Permissions
Imports Ionic.Zip

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class FRM_SETUP
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These dialog fields are declared without WithEvents, so Handles clauses cannot bind to their
    ''' events, and any handlers must be attached with AddHandler.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    Public CommonDialog1Font As System.Windows.Forms.FontDialog
    Public CommonDialog1Color As System.Windows.Forms.ColorDialog
    Public CommonDialog1Print As System.Windows.Forms.PrintDialog
    Public CmnDlgOpen As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' WithEvents fields can be named in Handles clauses, and assigning a new control to one moves
    ''' those handlers onto the new control.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents SQLIco1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_directory As System.Windows.Forms.Label
    Friend WithEvents Banner As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_restorevuoto As System.Windows.Forms.Label
    Friend WithEvents lbl_scegliscrystal As System.Windows.Forms.Label
    Friend WithEvents lbl_scegliserver As System.Windows.Forms.Label
    Friend WithEvents lbl_scegliscript As System.Windows.Forms.Label
    Friend WithEvents lbl_connessione As System.Windows.Forms.Label
    Friend WithEvents lbl_restore As System.Windows.Forms.Label
    Friend WithEvents lbl_installamoduli As System.Windows.Forms.Label
    Friend WithEvents lbl_fine As System.Windows.Forms.Label
    Friend WithEvents SQLIco3 As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents TabDatabase As System.Windows.Forms.TabPage
    Friend WithEvents Txt_DatabaseName2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabFile As System.Windows.Forms.TabPage
    Friend WithEvents Cmd_SfogliaBackup2 As System.Windows.Forms.Button
    Friend WithEvents Txt_BackupPath2 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Cmd_SfogliaLogPath2 As System.Windows.Forms.Button
    Friend WithEvents Txt_BackupLogPhysicalFile2 As System.Windows.Forms.TextBox
    Friend WithEvents Cmd_SfogliaDataPath2 As System.Windows.Forms.Button
    Friend WithEvents Txt_BackupDataPhysicalFile2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The data file and the log file each get two boxes, one for a logical name and one for a
    ''' physical file, so four values describe them.
    ''' </summary>
    Friend WithEvents Txt_BackupLogLogicalFile2 As System.Windows.Forms.TextBox
    Friend WithEvents Txt_BackupDataLogicalFile2 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Img_ModuliGS As System.Windows.Forms.PictureBox
    Friend WithEvents LabelReq As System.Windows.Forms.Label

    ''' <summary>
    ''' The value 1 is the BROWSEINFO flag that limits SHBrowseForFolder to file system folders, and
    ''' the S suffix types the literal as Short.
    ''' </summary>
    Private Const BIF_RETURNONLYFSDIRS As Short = &H1S

    Private Gstr_IniFileName As String
    Public PannelloCorrente As tsEnumPannelli
    Private Engine As CLS_ENGINE

    ''' <summary>
    ''' The A aliases bind the ANSI entry points, so Declare marshals String arguments as ANSI text.
    ''' SHGetPathFromIDList writes the folder path into pszPath, so that string must already be long
    ''' enough to receive it.
    ''' </summary>
    Private Declare Function SHBrowseForFolder Lib "shell32.dll" Alias "SHBrowseForFolderA" (ByRef lpBrowseInfo As BROWSEINFO) As Integer
    Private Declare Function SHGetPathFromIDList Lib "shell32.dll" Alias "SHGetPathFromIDListA" (ByVal pidl As Integer, ByVal pszPath As String) As Integer
    ''' <summary>
    ''' GetWindowsDirectory copies the path into lpBuffer, writing at most nSize characters, and
    ''' returns the copied length, so the usable text is that many leading characters of the buffer.
    ''' </summary>
    Private Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    ''' <summary>
    ''' A single connection field is shared by the whole form instead of being passed between
    ''' methods.
    ''' </summary>
    Private CurrentDBConnection As SqlConnection

    Private PrimaVolta As Boolean
    Private IsOSserver As Boolean

    ''' <summary>
    ''' Raising FormScaricato runs each handler subscribed through AddHandler or Handles, and every
    ''' handler must match the FormScaricatoEventHandler signature.
    ''' </summary>
    Public Event FormScaricato As FormScaricatoEventHandler

    'variabile che tiene il path di archiviazione dei file scaricati con gli update
    Private MSDEdirectory As String
    'listing dei nomi degli eseguibili Jalvotro/Crystal/Server ESISTENTI sulla macchina locale da fermare
    Private tsExeNames As List(Of String)
    'listing dei nomi dei servizi Windows Jalvotro/Crystal/Server/License/Additional/Authentication/Session/Indexer da stoppare
    Private tsServiceNames As List(Of String)
    'listing dei nomi dei servizi Windows Jalvotro/Crystal/Server/License/Additional/Authentication/Session/Indexer precedentemente fermati
    Private tsServiceStopped As List(Of String)

    'variabile per tener traccia del flusso di esecuzione DBSetup.exe 
    Private ProcResult As Short
    'variabile che mi dice quante DBSetup.exe ho lanciato (0 StandAlone, >1 Update con 4,5,6,7 update)
    Private openProcNumber As Short
    Private IsReqMinVer As Boolean
    Private IsMajorVer As Boolean
    'flag abilitazione avanti in giallo sull'intero percorso
    Private IsValidPath As Boolean
    Private IsValidProduct As Boolean
    'bit per il discrimine del sistema operativo server o desktop
    Private IsValidSystem As Boolean
    'flag di chiusra  task per Office
    Private IsCloseTask As Boolean
    'flag sintetico condivisione percorso/componenti Jalvotro/requisiti hardware
    Private IsValidReq As Boolean

    Private VERSIONEAPP As Boolean

    Private versioneInstallata As String
    Private buildInstallata As String
    Private dataGenerazioneInstallata As String
    Private Is64bit As Boolean
    Private Versione As String

    Private SelectedSqlVersion As sqlVersion
    Private Const BLOCK_KEY_OLD As String = "BLOCK_KEY_OLD_PLACEHOLDER"
End Class
