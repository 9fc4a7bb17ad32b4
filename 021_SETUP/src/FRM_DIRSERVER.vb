' A dialog form that lets the user type or browse to a directory and hands it back through the
' public SelDirectory field. The caller sets SelDirectory before showing the form; Load moves it
' into the text box and clears it, so after the form closes the field holds the text box contents
' if OK was pressed and an empty string if Cancel was. The browse button opens the shell folder
' picker through BrowseFolder and copies a non-empty choice into the text box.
Option Compare Text

Imports System
Imports System.IO

Friend Class FRM_DIRSERVER
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ANSI shell entry points, so the path comes back as a byte-based string in a preallocated
    ''' buffer.
    ''' </summary>
    Private Declare Function SHBrowseForFolder Lib "shell32.dll" Alias "SHBrowseForFolderA" (ByRef lpBrowseInfo As BROWSEINFO) As Integer
    Private Declare Function SHGetPathFromIDList Lib "shell32.dll" Alias "SHGetPathFromIDListA" (ByVal pidl As Integer, ByVal pszPath As String) As Integer
    ''' <summary>
    ''' Field order and sizes must stay as shown, because the structure is passed by reference to
    ''' the shell picker as its BROWSEINFO argument.
    ''' </summary>
    Private Structure BROWSEINFO
        Dim hOwner As Integer
        Dim pidlRoot As Integer
        Dim pszDisplayName As String
        Dim lpszTitle As String
        Dim ulFlags As Integer
        Dim lpfn As Integer
        Dim lParam As Integer
        Dim iImage As Integer
    End Structure
    Private Const BIF_RETURNONLYFSDIRS As Short = &H1s

    Private Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    Public SelDirectory As String


    Private Sub CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click
        SelDirectory = ""
        Me.Close()
    End Sub

    Private Sub Cmd_SfogliaServer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_SfogliaServer.Click
        On Error GoTo ErrHandler
        Dim sel As String
        Dim hwnd As Integer
        Dim msg As String

        hwnd = Me.Handle.ToInt32
        msg = "Selezionare la directory"
        sel = BrowseFolder(hwnd, msg)
        If sel <> "" Then
            Txt_DirServer.Text = sel
        End If
        Exit Sub
ErrHandler:
        ShowError(Err, "Cmd_SfogliaServer_Click")
    End Sub


    ''' <summary>
    ''' Strips one trailing backslash for display, e.g. "D:\Server\" becomes "D:\Server", then
    ''' clears the field so that closing by any route other than OK leaves it empty.
    ''' </summary>
    Private Sub FRM_DIRSERVER_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        If MDL_SETUP.Right(SelDirectory, 1) = "\" Then
            Txt_DirServer.Text = MDL_SETUP.Left(SelDirectory, Len(SelDirectory) - 1)
        Else
            Txt_DirServer.Text = SelDirectory
        End If
        SelDirectory = ""
    End Sub

    Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click
        SelDirectory = Txt_DirServer.Text
        Me.Close()
    End Sub

    Private Function BrowseFolder(ByRef hwnd As Integer, ByRef DialogTitle As String) As String
        On Error GoTo ErrHandler

        Dim BInfo As BROWSEINFO
        BInfo.hOwner = hwnd
        BInfo.lpszTitle = DialogTitle
        ' Limits the picker to file-system directories.
        BInfo.ulFlags = BIF_RETURNONLYFSDIRS
        BInfo.pszDisplayName = "Directory"

        'Main Call that shows the FileDialog
        Dim IDL As Integer = SHBrowseForFolder(BInfo)

        'Receive Information, returns String
        Dim sPath As String = Space(512) 'Holds dir.
        Dim RC As Integer
        RC = SHGetPathFromIDList(IDL, sPath)
        ' The item list is allocated by the shell with the COM task allocator, so it is freed
        ' after the path has been read out of it.
        If IDL <> 0 Then System.Runtime.InteropServices.Marshal.FreeCoTaskMem(New IntPtr(IDL))

        'If Successfull return 
        If RC Then
            ' The buffer starts as 512 spaces and the shell writes a null-terminated path into it;
            ' cutting before the first null, e.g. "C:\Data" with the null at position 8, keeps 7
            ' characters.
            Dim pos As Short = InStr(sPath, Chr(0))
            BrowseFolder = MDL_SETUP.Left(sPath, pos - 1)
        Else
            BrowseFolder = ""
        End If
        Exit Function
ErrHandler:
        ' Errors are shown here and the function then returns its default empty value, so the
        ' caller leaves the text box unchanged.
        MsgBox("Errore: " & Err.Number & " " & Err.Description, MsgBoxStyle.Critical, "Errore")
        Exit Function
    End Function

End Class
