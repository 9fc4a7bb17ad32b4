' Installs, upgrades and removes application modules, runs database scripts and updates version
' counters for a Windows Forms setup program. Files come either from folder trees, through
' UpgradeDirectory and UpgradeDirectoryRuntime, or from zip archives, through UpgradeDirectoryZip
' and UpgradeFileZip; both paths apply date-based overwrite rules and register or unregister
' ActiveX and type-library DLLs around each copy. All methods share the DirNumFiles/DirCurNumFiles
' counters behind mMainForm.Bar_Progress, the StopExecution flag and the ErroriInstallazione flag
' with its Txt_ErroriInst log, so MainForm must be assigned first. Script work runs in this order:
' GetRstScript builds a table of .sql files, and UpdateDatabaseFix passes it to ExecuteScript,
' which runs each file through sqlcmd in ExecuteSingleScript. Option Compare Text makes every
' string comparison here case-insensitive, including Select Case labels and the version-prefix
' comparisons.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Ionic.Zip
Imports System.IO
Imports System.Security.Principal
Imports System.Text
Imports System.Security.AccessControl
Imports System.Data.SqlClient
Friend Class CLS_ENGINE
	''' <summary>
	''' Passed to WaitForSingleObject so the wait for sqlcmd blocks until the process ends, with no
	''' time limit.
	''' </summary>
	Private Const INFINITE As Integer = -1

	' Variabili pubbliche
    Private mMainForm As FRM_SETUP
    ''' <summary>
    ''' Every upgrade, uninstall and script method writes to labels, the progress bar or the error
    ''' text boxes of this form, so it must be set before any of them is called.
    ''' </summary>
    Friend WriteOnly Property MainForm() As FRM_SETUP
        Set(ByVal Value As FRM_SETUP)
            mMainForm = Value
        End Set
    End Property

	''' <summary>
	''' Polled after each file in the copy and delete loops; once True, the current loop exits at
	''' that point and the remaining files stay as they are.
	''' </summary>
	Public StopExecution As Boolean

	' Variabili private
	Private DirNumFiles As Object
	''' <summary>
	''' DirNumFiles is the total file count for the current step and DirCurNumFiles the number done;
	''' both are Object, so their arithmetic is late-bound under Option Strict Off. Upgrades show
	''' DirCurNumFiles / DirNumFiles * 100 and uninstalls show 100 minus that value, so file 3 of 12
	''' shows 25 when copying and 75 when deleting.
	''' </summary>
	Private DirCurNumFiles As Object
	''' <summary>
	''' Only released in Class_Terminate_Renamed; RieseguiScript declares a local variable with the
	''' same name, which hides this field.
	''' </summary>
	Private Frm_AskOpt As FRM_OPTIONS
	Private RowsNumber As Object
	Private EffectiveRowsNumber As Object

    ''' <summary>
    ''' Version and minVersion are filled from release.ini by CaricaReleaseIni and exposed through
    ''' the two read-only properties below; they stay Nothing until that method finds the file.
    ''' </summary>
    Dim Version As String
	Dim minVersion As String

	''' <summary>
	''' Holds the archive opened by UpgradeDirectoryZip for the whole extraction. UpgradeFileZip
	''' looks entries up in it by name, so UpgradeFileZip works only while that archive is open.
	''' </summary>
	Dim ZipManager As Object

    Public ReadOnly Property VersioneProdottoRelease() As String
        Get
            Return Version
        End Get
    End Property

    Public ReadOnly Property PrerequisitoVersioneRelease() As String
        Get
            Return minVersion
        End Get
    End Property

	''' <summary>
	''' Chooses the source and target layout from the module name. DOC and HELP extract one zip
	''' named after the module. RISORSE copies XMLTables with date-based overwrite and Runtime with
	''' copy-if-missing. Any other module extracts one zip per EXE, RPT or NET subfolder. For a
	''' module MOD1, for example, the file SourceDirectory\MOD1\NET\MOD1_NET.zip is extracted into
	''' DestinationDirectory\MOD1\NET with .NET handling.
	''' </summary>
	Friend Sub UpgradeModulo(ByVal Modulo As String)
		' Errors only skip the failing statement, so one failed step does not stop the steps that
		' follow it.
		On Error Resume Next

		' Clears the remembered "overwrite all" answer that RieseguiScript relies on.
		SovrascriviTutti = False

		Dim CurSourceDirectoryPath As String
		Dim CurDestDirectoryPath As String
		Dim CurDirectoryInfo As DirectoryInfo
		Dim SourceDirectoryInfo As DirectoryInfo
		Dim DestDirectoryInfo As DirectoryInfo

		' The upper-cased name is also what appears in the status labels and in the built paths
		' and zip names.
		Modulo = UCase(Modulo)

		' Azzeramento numero files
		DirCurNumFiles = 0
		' The zip paths replace DirNumFiles with the archive's entry count anyway; only the
		' RISORSE branch depends on this reset.
		DirNumFiles = 0

		Select Case Modulo
            Case "DOC", "HELP"
                mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & " - Passo 1/1 (Documenti)"
                mMainForm.Lbl_InCorso.Text = ""
                ' For HELP, for example, the archive read is SourceDirectory\HELP\HELP.zip and it
                ' is extracted into DestinationDirectory\HELP.
                CurSourceDirectoryPath = SourceDirectory & "\" & Modulo
                CurDestDirectoryPath = DestinationDirectory & "\" & Modulo
                UpgradeDirectoryZip(CurSourceDirectoryPath & "\" & Modulo & ".zip", CurDestDirectoryPath)
            Case "RISORSE"
                mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & "\XMLTables - Passo 1/1 (Archivi XML)"
                mMainForm.Lbl_InCorso.Text = ""
                CurSourceDirectoryPath = SourceDirectory & "\Risorse\XMLTables"
                CurDestDirectoryPath = DestinationDirectory & "\Risorse\XMLTables"
                ' Both Risorse subtrees are added into one total, and DirCurNumFiles is not reset
                ' between them, so the bar covers XMLTables and Runtime as a single run.
                DirNumFiles += GetDirectoryFileCount(CurSourceDirectoryPath, True)
                UpgradeDirectory(CurSourceDirectoryPath, CurDestDirectoryPath)
                mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & "\Runtime - Passo 1/1 (Runtime)"
                mMainForm.Lbl_InCorso.Text = ""
                CurSourceDirectoryPath = SourceDirectory & "\Risorse\Runtime"
                CurDestDirectoryPath = DestinationDirectory & "\Risorse\Runtime"
                DirNumFiles += GetDirectoryFileCount(CurSourceDirectoryPath, True)
                ' Runtime files are copied only when missing at the destination; existing runtime
                ' files are never replaced.
                UpgradeDirectoryRuntime(CurSourceDirectoryPath, CurDestDirectoryPath)

            Case Else
                mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo
                CurSourceDirectoryPath = SourceDirectory & "\" & Modulo
                SourceDirectoryInfo = New DirectoryInfo(CurSourceDirectoryPath)
                If SourceDirectoryInfo Is Nothing Then Exit Sub

                CurDestDirectoryPath = DestinationDirectory & "\" & Modulo
                ' Creates the module's destination root before its subfolders are extracted into
                ' it.
                DestDirectoryInfo = CreatePath(CurDestDirectoryPath)

                ' Only subfolders named EXE, RPT or NET are processed; any other subfolder of the
                ' module is ignored.
                For Each CurDirectoryInfo In SourceDirectoryInfo.GetDirectories()
                    ' Editing constructs according to directory name
                    Select Case UCase(CurDirectoryInfo.Name)
                        Case "EXE"
                            mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & " - Passo 1/2 (Programmi)"
                            mMainForm.Lbl_InCorso.Text = ""
                            ' The zip name combines the module folder name with the upper-cased
                            ' subfolder name, for example MOD1_EXE.zip inside
                            ' SourceDirectory\MOD1\EXE.
                            UpgradeDirectoryZip(CurDirectoryInfo.FullName & "\" & SourceDirectoryInfo.Name & "_" & UCase(CurDirectoryInfo.Name) & ".zip", CurDestDirectoryPath & "\" & CurDirectoryInfo.Name)
                        Case "RPT"
                            mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & " - Passo 2/2 (Modelli di stampa)"
                            mMainForm.Lbl_InCorso.Text = ""
                            UpgradeDirectoryZip(CurDirectoryInfo.FullName & "\" & SourceDirectoryInfo.Name & "_" & UCase(CurDirectoryInfo.Name) & ".zip", CurDestDirectoryPath & "\" & CurDirectoryInfo.Name)

                        Case "NET"
                            mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & " - Passo 2/3 (Programmi .NET)"
                            mMainForm.Lbl_InCorso.Text = ""
                            ' The True argument makes UpgradeDirectoryZip unregister the DLLs
                            ' paired with .tlb files before extraction and register them again
                            ' afterwards.
                            UpgradeDirectoryZip(CurDirectoryInfo.FullName & "\" & SourceDirectoryInfo.Name & "_" & UCase(CurDirectoryInfo.Name) & ".zip", CurDestDirectoryPath & "\" & CurDirectoryInfo.Name, True)

                    End Select
                Next CurDirectoryInfo
        End Select

        Exit Sub
ErrTrap:
		ShowError(Err, "UpgradeModulo")
	End Sub

	''' <summary>
	''' Mirrors UpgradeModulo in reverse: each branch counts the files it will delete, resets
	''' DirCurNumFiles and then deletes, so the bar counts down from 100. Only files are removed;
	''' the folders themselves are left in place.
	''' </summary>
	Friend Sub UninstallModulo(ByVal Modulo As String)
		On Error Resume Next

		Dim CurDestDirectoryPath As String
		Dim DestinationDirectoryInfo As DirectoryInfo
		Dim CurDirectoryInfo As DirectoryInfo

		Modulo = UCase(Modulo)

		' Contare numero files e directories
		Select Case UCase(Modulo)
            Case "HELP", "DOC"
                CurDestDirectoryPath = DestinationDirectory & "\" & Modulo
                ' The count is taken from the installed folder, not from the source, because that
                ' folder is what gets deleted.
                DirNumFiles = GetDirectoryFileCount(CurDestDirectoryPath, True)
                ' Azzeramento numero files
                DirCurNumFiles = 0
                UninstallDirectory(CurDestDirectoryPath)
            Case "RISORSE"
                CurDestDirectoryPath = DestinationDirectory & "\" & Modulo & "\XMLTables"
                ' The counters are reset separately for XMLTables and Runtime, so the bar restarts
                ' for each subtree.
                DirNumFiles = GetDirectoryFileCount(CurDestDirectoryPath, True)
                ' Azzeramento numero files
                DirCurNumFiles = 0
                UninstallDirectory(CurDestDirectoryPath)
                CurDestDirectoryPath = DestinationDirectory & "\" & Modulo & "\Runtime"
                DirNumFiles = GetDirectoryFileCount(CurDestDirectoryPath, True)
                DirCurNumFiles = 0
                ' Runtime goes through UninstallDirectoryRuntime, which also deletes INI files and
                ' does not unregister ActiveX components at that level.
                UninstallDirectoryRuntime(CurDestDirectoryPath)
            Case Else
                CurDestDirectoryPath = DestinationDirectory & "\" & Modulo
                DestinationDirectoryInfo = New DirectoryInfo(CurDestDirectoryPath)
                ' Contare il numero di files in tutte le directories
                DirNumFiles = 0
                For Each CurDirectoryInfo In DestinationDirectoryInfo.GetDirectories()
                    If UCase(CurDirectoryInfo.Name) = "EXE" Or UCase(CurDirectoryInfo.Name) = "RPT" Or UCase(CurDirectoryInfo.Name) = "NET" Then
                        DirNumFiles += GetDirectoryFileCount(CurDirectoryInfo.FullName, True)
                    End If
                Next CurDirectoryInfo
                DirCurNumFiles = 0
                For Each CurDirectoryInfo In DestinationDirectoryInfo.GetDirectories()
                    If UCase(CurDirectoryInfo.Name) = "EXE" Or UCase(CurDirectoryInfo.Name) = "RPT" Or UCase(CurDirectoryInfo.Name) = "NET" Then
                        ' Only the NET folder is handled in .NET mode, which unregisters its
                        ' type-library DLLs before deletion.
                        UninstallDirectory(CurDirectoryInfo.FullName, UCase(CurDirectoryInfo.Name) = "NET")
                    End If
                Next CurDirectoryInfo
        End Select

        Exit Sub
ErrTrap:
		ShowError(Err, "UninstallModulo")
	End Sub

	''' <summary>
	''' Deletes the files of a folder tree. In .NET mode it first unregisters each DLL that has a
	''' .tlb of the same base name in the folder. Every other file except .INI files is deleted, and
	''' a non-.NET ActiveX component is unregistered before its file goes. Because errors are
	''' ignored, each failed deletion is detected by checking whether the file still exists.
	''' Subfolders are handled recursively in non-.NET mode, and the shared progress counters keep
	''' advancing across the recursion.
	''' </summary>
	Friend Sub UninstallDirectory(ByRef DestinationDirectoryPath As String, Optional ByVal isNet As Boolean = False)
		On Error Resume Next

		Dim CurDirectoryInfo As DirectoryInfo
		Dim CurFileInfo As FileInfo
		Dim DestinationDirectoryInfo As DirectoryInfo
		Dim FilePath As String
		Dim aFileSecurity As FileSecurity


        DestinationDirectoryInfo = New DirectoryInfo(DestinationDirectoryPath)

        If isNet Then
            ' Disregistrazione tlb
            For Each CurFileInfo In DestinationDirectoryInfo.GetFiles
                ' For example, Foo.tlb leads to unregistering Foo.dll in the same folder.
                If CurFileInfo.Extension.ToUpper = ".TLB" Then
                    ' When the first unregistration fails, the current user is granted FullControl
                    ' and the attributes are reset to Normal on both the DLL and the .tlb; then
                    ' the unregistration is tried once more, and only a second failure is logged.
                    If Not DllUnregisterServer(DestinationDirectoryPath & "\" & System.IO.Path.GetFileNameWithoutExtension(CurFileInfo.FullName) & ".dll") Then
                        'modifica effettuata per poter procedere all'installazione se il file dlll risulta protetto durante la deregistrazione
                        'dal sistema operativo WIN64 (come spesso accade)
                        aFileSecurity = File.GetAccessControl(DestinationDirectoryPath & "\" & System.IO.Path.GetFileNameWithoutExtension(CurFileInfo.FullName) & ".dll")
                        aFileSecurity.AddAccessRule(New FileSystemAccessRule(Environment.UserName, FileSystemRights.FullControl, AccessControlType.Allow))
                        File.SetAccessControl(DestinationDirectoryPath & "\" & System.IO.Path.GetFileNameWithoutExtension(CurFileInfo.FullName) & ".dll", aFileSecurity)
                        File.SetAttributes(DestinationDirectoryPath & "\" & System.IO.Path.GetFileNameWithoutExtension(CurFileInfo.FullName) & ".dll", FileAttributes.Normal)
                        'modifica effettuata per poter procedere all'installazione se il file dlll risulta protetto durante la deregistrazione
                        'dal sistema operativo WIN64 (come spesso accade)
                        aFileSecurity = File.GetAccessControl(CurFileInfo.FullName)
                        aFileSecurity.AddAccessRule(New FileSystemAccessRule(Environment.UserName, FileSystemRights.FullControl, AccessControlType.Allow))
                        File.SetAccessControl(CurFileInfo.FullName, aFileSecurity)
                        File.SetAttributes(CurFileInfo.FullName, FileAttributes.Normal)
                        If Not DllUnregisterServer(DestinationDirectoryPath & "\" & System.IO.Path.GetFileNameWithoutExtension(CurFileInfo.FullName) & ".dll") Then
                            ' Err.Description is appended only when an error is pending, otherwise
                            ' the line ends with a period.
                            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & CurFileInfo.FullName & " non deregistrato" & IIf(Err.Description & "" <> "", ": " & Err.Description, ".") & vbCrLf
                        End If
                    End If
                End If
            Next CurFileInfo
        End If

        CurFileInfo = Nothing
        ' Eliminazione files
        For Each CurFileInfo In DestinationDirectoryInfo.GetFiles
            ' Eliminazione condizionale allo stato di attuazione
            Dim extension As String = GetFileExtension(CurFileInfo.Name)
            Select Case UCase(extension)
                ' INI files are kept, so configuration in the installed folder survives an
                ' uninstall.
                Case "INI"
                Case Else
                    mMainForm.Lbl_InCorso.Text = "Eliminazione file " & CurFileInfo.Name
                    System.Windows.Forms.Application.DoEvents()
                    ' Disregistrazione ActiveX
                    If Not isNet AndAlso IsActiveXComponent(CurFileInfo.Name) Then
                        UnregisterActiveXComponent(CurFileInfo.FullName)
                    End If
                    ' Impostazione variabile ausilio traccia errori
                    FilePath = CurFileInfo.FullName
                    System.IO.File.Delete(CurFileInfo.FullName)
                    ' Delete failures are silent under On Error Resume Next, so this existence
                    ' check is the only way a failure shows up.
                    If System.IO.File.Exists(FilePath) Then
                        ' Log dell'errore e settaggio flag errore
                        If UCase(CurFileInfo.Name) <> UCase(LabelApplicazione & " SETUP.EXE") Then
                            ErroriInstallazione = True
                            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & FilePath & " non eliminato." & vbCrLf
                        End If
                    End If
                    ' Se è stato premuto il tasto di stop
                    If (StopExecution) Then Exit Sub
                    ' Modifica dello stato di attuazione
                    DirCurNumFiles = DirCurNumFiles + 1
                    ' Countdown: with 8 files counted, the fourth deletion shows 100 - 4/8*100 =
                    ' 50. A zero count or an out-of-range result cannot be assigned, and the
                    ' statement is then skipped.
                    mMainForm.Bar_Progress.Value = 100 - ((DirCurNumFiles / DirNumFiles) * 100)
            End Select
        Next CurFileInfo

        ' Eliminazione ricorsiva delle directory di livello inferiore
        For Each CurDirectoryInfo In DestinationDirectoryInfo.GetDirectories
            ' Recursion uses the default isNet False, so .tlb handling applies only to the top
            ' folder.
            UninstallDirectory(CurDirectoryInfo.FullName)
        Next CurDirectoryInfo

        CurFileInfo = Nothing
        DestinationDirectoryInfo = Nothing
        CurDirectoryInfo = Nothing
    End Sub

	''' <summary>
	''' Same loop as UninstallDirectory with no exceptions: INI files and LabelApplicazione &amp; "
	''' SETUP.EXE" are deleted too, and no ActiveX unregistration is done. Subfolders, however, go
	''' through UninstallDirectory, so the usual rules apply below the top level.
	''' </summary>
	Friend Sub UninstallDirectoryRuntime(ByRef DestinationDirectoryPath As String)
		On Error Resume Next

		Dim CurDirectoryInfo As DirectoryInfo
		Dim CurFileInfo As FileInfo
		Dim DestinationDirectoryInfo As DirectoryInfo
		Dim FilePath As String

		DestinationDirectoryInfo = New DirectoryInfo(DestinationDirectoryPath)

		' Eliminazione files
		For	Each CurFileInfo In DestinationDirectoryInfo.GetFiles
            mMainForm.Lbl_InCorso.Text = "Eliminazione file " & CurFileInfo.Name
            System.Windows.Forms.Application.DoEvents()
            ' Impostazione variabile ausilio traccia errori
            FilePath = CurFileInfo.FullName
            System.IO.File.Delete(CurFileInfo.FullName)
            If System.IO.File.Exists(FilePath) Then
                ' Log dell'errore e settaggio flag errore
                ErroriInstallazione = True
                mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & FilePath & " non eliminato." & vbCrLf
            End If
            ' Se è stato premuto il tasto di stop
            If (StopExecution) Then Exit Sub
            ' Modifica dello stato di attuazione 
            DirCurNumFiles = DirCurNumFiles + 1
            mMainForm.Bar_Progress.Value = 100 - ((DirCurNumFiles / DirNumFiles) * 100)
        Next CurFileInfo

        ' Ricerca ricorsiva delle directory e dei files 
        For Each CurDirectoryInfo In DestinationDirectoryInfo.GetDirectories
            UninstallDirectory(CurDirectoryInfo.FullName)
        Next CurDirectoryInfo

        CurFileInfo = Nothing
        DestinationDirectoryInfo = Nothing
        CurDirectoryInfo = Nothing
    End Sub

	''' <summary>
	''' Copies the CRUFL files and the two CRUFL batch files from the given folder into
	''' CrystalDirectory through UpgradeFile, so the date and extension rules apply. DirNumFiles is
	''' increased here, not reset, so it adds to whatever the caller left in it. Any error other
	''' than a progress-bar error ends the copy with a message box.
	''' </summary>
	Friend Sub UpgradeCRUFL(ByRef SourceDirectory As DirectoryInfo)
		On Error GoTo ErrTrap

		Dim DestinationFilePath As String
		Dim CurFileInfo As FileInfo
		Dim FilePath As String

		' Contare files da copiare
		For Each CurFileInfo In SourceDirectory.GetFiles
			' Matching is on the first five characters upper-cased, so crufl_a.dll matches as well
			' as CRUFL_A.DLL.
			If UCase(Left(CurFileInfo.Name, 5)) = "CRUFL" Or UCase(CurFileInfo.Name) = "DEREGCRUFL.BAT" Or UCase(CurFileInfo.Name) = "AGGCRUFL.BAT" Then DirNumFiles = DirNumFiles + 1
		Next CurFileInfo
		
		' Azzeramento numero files
		DirCurNumFiles = 0
		
		' Aggiornamento file
		For Each CurFileInfo In SourceDirectory.GetFiles
			FilePath = CurFileInfo.FullName
			If UCase(Left(CurFileInfo.Name, 5)) = "CRUFL" Or UCase(CurFileInfo.Name) = "DEREGCRUFL.BAT" Or UCase(CurFileInfo.Name) = "AGGCRUFL.BAT" Then
				DestinationFilePath = CrystalDirectory & "\" & CurFileInfo.Name
				UpgradeFile(CurFileInfo.FullName, DestinationFilePath)
				' Se è stato premuto il tasto di stop
				If (StopExecution) Then Exit Sub
				' Modifica dello stato di attuazione
				DirCurNumFiles = DirCurNumFiles + 1
				' A temporary Resume Next keeps a bad progress ratio from jumping to ErrTrap and
				' aborting the remaining copies.
				On Error Resume Next
				' With 3 matching files and DirNumFiles starting at 0, the bar shows 33, 67 and
				' then 100.
				mMainForm.Bar_Progress.Value = ((DirCurNumFiles / DirNumFiles)) * 100
				On Error GoTo ErrTrap
			End If
        Next CurFileInfo
        Exit Sub
ErrTrap:
        MsgBox("Errore n. " & Err.Number & " " & Err.Description & ". UpgradeCRUFL", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
    End Sub

    ''' <summary>
    ''' Disinstallazione CRUFL
    ''' </summary>
    Friend Sub UninstallCRUFL()
        ' Deletes CRUFL files from WindowsDirectory()\Crystal, unregistering each one before
        ' deleting it, and records deletion failures in the error log.
        On Error Resume Next

        Dim CurFileInfo As FileInfo
        Dim FilePath As String
        Dim CurDirectoryInfo As DirectoryInfo

        ' Step
        mMainForm.Lbl_InCorso.Text = "Rimozione CRUFL in corso..."
        System.Windows.Forms.Application.DoEvents()

        ' Azzeramento numero files
        DirCurNumFiles = 0


        ' The path is built from WindowsDirectory(), not from CrystalDirectory, which the upgrade
        ' side uses.
        CurDirectoryInfo = New DirectoryInfo(WindowsDirectory() & "\Crystal")
        If CurDirectoryInfo Is Nothing Then Exit Sub

        ' Cancellazione file
        For Each CurFileInfo In CurDirectoryInfo.GetFiles
            If UCase(Left(CurFileInfo.Name, 5)) = "CRUFL" Then
                ' Step per file
                mMainForm.Lbl_InCorso.Text = "Eliminazione file " & CurFileInfo.Name
                System.Windows.Forms.Application.DoEvents()

                ' Impostazione variabile ausilio traccia errori
                FilePath = CurFileInfo.FullName
                UnregisterActiveXComponent(FilePath)
                System.IO.File.Delete(CurFileInfo.FullName)
                If System.IO.File.Exists(FilePath) Then
                    ' Log dell'errore e settaggio flag errore
                    ErroriInstallazione = True
                    mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & FilePath & " non eliminato." & vbCrLf
                End If
                ' Se è stato premuto il tasto di stop
                If (StopExecution) Then Exit Sub
                ' Modifica dello stato di attuazione
                DirCurNumFiles = DirCurNumFiles + 1
                ' The divisor is a fixed 6, not a file count: the third file shows 100 - 3/6*100 =
                ' 50, and a value below zero cannot be assigned to the bar and is skipped.
                mMainForm.Bar_Progress.Value = (100 - ((DirCurNumFiles / 6) * 100))
            End If
        Next CurFileInfo
        ' Clears any error swallowed by Resume Next so the caller does not see a leftover Err.
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Recursively copies a folder tree into the destination, creating folders as needed and
    ''' passing each file to UpgradeFile for the overwrite decision. In .NET mode, the DLLs paired
    ''' with .tlb files in the destination are unregistered before the copy and registered again
    ''' after it. Subfolders recurse in non-.NET mode. An error in this folder goes to ErrTrap; an
    ''' error during the recursion goes to ErrTrapSub, which names the failing subfolder. Either
    ''' handler ends this call, so any later subfolders are skipped.
    ''' </summary>
    Friend Sub UpgradeDirectory(ByRef SourceDirectoryPath As String, ByRef DestinationDirectoryPath As String, Optional ByVal isNet As Boolean = False)
        On Error GoTo ErrTrap

        ' A missing source folder is not an error: nothing is copied and nothing is logged.
        If Not Directory.Exists(SourceDirectoryPath) Then Exit Sub

        Dim CurDirectoryInfo As DirectoryInfo
        Dim SourceDirectoryInfo As DirectoryInfo
        Dim DestinationDirectoryInfo As DirectoryInfo
        Dim CurDestinationDirectoryPath As String
        Dim CurDestinationFilePath As String
        Dim CurFileInfo As FileInfo
        Dim CurFilePath As String

        SourceDirectoryInfo = New DirectoryInfo(SourceDirectoryPath)
        If SourceDirectoryInfo Is Nothing Then Exit Sub

        DestinationDirectoryInfo = CreatePath(DestinationDirectoryPath)
        ' A Nothing result from CreatePath counts as failure: it is logged, the error flag is set,
        ' and this whole subtree is skipped.
        If DestinationDirectoryInfo Is Nothing Then
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Directory " & DestinationDirectoryPath & " non creata." & vbCrLf
            ErroriInstallazione = True
            Exit Sub
        End If

        If isNet Then
            ' Disregistrazione tlb
            For Each CurFileInfo In DestinationDirectoryInfo.GetFiles
                If CurFileInfo.Extension.ToUpper = ".TLB" Then
                    ' Unregistering before the copy pairs with the DllRegisterServer pass below,
                    ' so the registration is redone against the files just copied.
                    DllUnregisterServer(DestinationDirectoryPath & "\" & System.IO.Path.GetFileNameWithoutExtension(CurFileInfo.FullName) & ".dll")
                End If
            Next CurFileInfo
        End If

        ' Aggiornamento file
        For Each CurFileInfo In SourceDirectoryInfo.GetFiles
            CurFilePath = CurFileInfo.FullName
            CurDestinationFilePath = DestinationDirectoryInfo.FullName & "\" & CurFileInfo.Name
            UpgradeFile(CurFilePath, CurDestinationFilePath, isNet)
            ' Se è stato premuto il tasto di stop
            If (StopExecution) Then Exit Sub
            ' Modifica dello stato di attuazione
            DirCurNumFiles = DirCurNumFiles + 1
            ' Counts up: with 12 files in total, the third file shows 25.
            mMainForm.Bar_Progress.Value = (DirCurNumFiles / DirNumFiles) * 100
        Next CurFileInfo

        If isNet Then
            ' Re Registrazione tlb
            For Each CurFileInfo In DestinationDirectoryInfo.GetFiles
                If CurFileInfo.Extension.ToUpper = ".TLB" Then
                    DllRegisterServer(DestinationDirectoryPath & "\" & System.IO.Path.GetFileNameWithoutExtension(CurFileInfo.FullName) & ".dll")
                End If
            Next CurFileInfo
        End If


        ' Aggiornamento ricorsivo delle directory di livello inferiore
        On Error GoTo ErrTrapSub
        For Each CurDirectoryInfo In SourceDirectoryInfo.GetDirectories
            CurDestinationDirectoryPath = DestinationDirectoryInfo.FullName & "\" & CurDirectoryInfo.Name
            UpgradeDirectory(CurDirectoryInfo.FullName, CurDestinationDirectoryPath)
        Next CurDirectoryInfo

        SourceDirectoryInfo = Nothing
        DestinationDirectoryInfo = Nothing
        CurFileInfo = Nothing
        CurDirectoryInfo = Nothing
        Exit Sub
ErrTrap:
        ShowError(Err, "UpgradeDirectory")
        Exit Sub
ErrTrapSub:
        ShowError(Err, "UpgradeSubDirectory: " & CurDirectoryInfo.Name)
    End Sub

    ''' <summary>
    ''' Copies only the files missing from the destination and never replaces an existing file,
    ''' whatever its date. It does not descend into subfolders and does no registration.
    ''' UpgradeFile's exclusions do not apply, so an INI file is copied when it is absent.
    ''' </summary>
    Friend Sub UpgradeDirectoryRuntime(ByRef SourceDirectoryPath As String, ByRef DestinationDirectoryPath As String)
        On Error GoTo ErrTrap

        If Not Directory.Exists(SourceDirectoryPath) Then Exit Sub

        Dim CurDirectoryInfo As DirectoryInfo
        Dim SourceDirectoryInfo As DirectoryInfo
        Dim DestinationDirectoryInfo As DirectoryInfo
        Dim CurDestinationFilePath As String
        Dim CurFileInfo As FileInfo
        Dim CurFilePath As String

        SourceDirectoryInfo = New DirectoryInfo(SourceDirectoryPath)
        If SourceDirectoryInfo Is Nothing Then Exit Sub

        DestinationDirectoryInfo = CreatePath(DestinationDirectoryPath)
        If DestinationDirectoryInfo Is Nothing Then
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Directory " & DestinationDirectoryPath & " non creata." & vbCrLf
            ErroriInstallazione = True
            Exit Sub
        End If

        ' Aggiornamento file
        For Each CurFileInfo In SourceDirectoryInfo.GetFiles
            CurFilePath = CurFileInfo.FullName
            CurDestinationFilePath = DestinationDirectoryInfo.FullName & "\" & CurFileInfo.Name
            If Not System.IO.File.Exists(CurDestinationFilePath) Then
                System.IO.File.Copy(CurFilePath, CurDestinationFilePath, True)
            End If
            ' Se è stato premuto il tasto di stop
            If (StopExecution) Then Exit Sub
            ' Modifica dello stato di attuazione
            DirCurNumFiles = DirCurNumFiles + 1
            mMainForm.Bar_Progress.Value = (DirCurNumFiles / DirNumFiles) * 100
        Next CurFileInfo

        SourceDirectoryInfo = Nothing
        DestinationDirectoryInfo = Nothing
        CurFileInfo = Nothing
        CurDirectoryInfo = Nothing
        Exit Sub
ErrTrap:
        ShowError(Err, "UpgradeDirectoryRuntime")
    End Sub

    ''' <summary>
    ''' Decides whether one file is copied and then registers it. INI, OCA, LIB and EXP files and
    ''' LabelApplicazione &amp; " SETUP.EXE" are always skipped. A missing destination is always
    ''' copied. An existing one is replaced when the two last-write times differ in either
    ''' direction, and only when isNet is False. ActiveX files are registered after the copy and VBL
    ''' files go to RegisterVBL. Each error label either logs and continues or logs and ends,
    ''' depending on whether the destination ended up correct.
    ''' </summary>
    Private Sub UpgradeFile(ByVal SourceFilePath As String, ByVal DestinationFilePath As String, Optional ByVal isNet As Boolean = False)
        Dim SourceFile As FileInfo
        Dim DestinationFile As FileInfo
        Dim SourceFileLastModifyDate As DateTime
        Dim DestinationFileLastModifyDate As DateTime
        Dim Ver As Boolean

        Err.Clear()

        '
        ' Copia singolo file
        ' Tenendo conto delle directives di aggiornamento
        '
        On Error GoTo ErrTrapFile
        SourceFile = New FileInfo(SourceFilePath)

        If SourceFile Is Nothing Then
            ErroriInstallazione = True
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & SourceFilePath & " non copiato."
            Exit Sub
        End If

        mMainForm.Lbl_InCorso.Text = "Aggiornamento file " & SourceFile.Name
        System.Windows.Forms.Application.DoEvents()

        ' Dal 30/11/2010 se sto gestendo il file INI lo salto, non devo andarlo a sovrascrivere
        Select Case GetFileExtension(SourceFile.Name)
            Case "INI"
                Exit Sub
            Case "OCA", "LIB", "EXP"
                Exit Sub
        End Select

        ' Esclusioni per nome su file specifici 
        On Error GoTo ErrTrap
        ' The setup program of this application is never copied over.
        If UCase(SourceFile.Name) = UCase(LabelApplicazione & " SETUP.EXE") Then Exit Sub

        On Error GoTo ErrTrapCopy
        If Not File.Exists(DestinationFilePath) Then
            File.Copy(SourceFilePath, DestinationFilePath, True)
        Else
            DestinationFile = New FileInfo(DestinationFilePath)
            SourceFileLastModifyDate = SourceFile.LastWriteTime()
            DestinationFileLastModifyDate = DestinationFile.LastWriteTime()
            ' An older source also replaces a newer destination. For example, a source written at
            ' 10:00 and a destination written at 11:00 give Ver = True; only identical times skip
            ' the copy and any registration.
            Select Case SourceFileLastModifyDate
                Case Is > DestinationFileLastModifyDate
                    Ver = True
                Case Is < DestinationFileLastModifyDate
                    Ver = True
                Case DestinationFileLastModifyDate
                    Ver = False
            End Select

            ' Copia condizionale al modificarsi del campo Ver
            On Error GoTo ErrTrapDateLess
            If Ver Then
                ' Attivazione traper ActiveX
                If Not isNet Then
                    ' The old component is unregistered before it is replaced, so its registration
                    ' does not outlive the old file.
                    If IsActiveXComponent(DestinationFile.Name) Then UnregisterActiveXComponent(DestinationFile.FullName)
                    ' Setting Attributes to Archive replaces all other attributes, which clears
                    ' ReadOnly so the overwriting Copy can succeed.
                    DestinationFile.Attributes = FileAttributes.Archive
                    ' Copia del file source nel file di destinazione, anche se aperto
                    File.Copy(SourceFilePath, DestinationFilePath, True)
                End If
            Else
                Exit Sub
            End If
        End If

        ' Registrazione ActiveX
        If Not isNet Then
            ' ActiveX components return here after registration, before the VBL step.
            If IsActiveXComponent(SourceFile.Name) Then
                RegisterActiveXComponent(DestinationFilePath)
                Exit Sub
            End If
        End If

        DestinationFile = New FileInfo(DestinationFilePath)

        Select Case GetFileExtension(SourceFile.Name)
            Case "VBL"
                ' VBL files are handed to RegisterVBL at their destination path after they are
                ' copied.
                RegisterVBL(DestinationFile.FullName)
                Exit Sub
        End Select

        SourceFile = Nothing
        DestinationFile = Nothing
        Exit Sub

' Logs a write error and continues with the next statement.
ErrTrapFile:
        On Error Resume Next
        ErroriInstallazione = True
        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Errori nella scrittura del file " & DestinationFilePath & vbCrLf
        Resume Next
ErrTrap:
        On Error Resume Next
        ErroriInstallazione = True
        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Errore nell'aggiornamento del file " & LabelApplicazione & " Setup" & vbCrLf
        Resume Next
' A copy failure is logged and ends the method only when the destination is still missing; if the
' file exists anyway, execution resumes.
ErrTrapCopy:
        On Error Resume Next
        If Not File.Exists(DestinationFilePath) Then
            ErroriInstallazione = True
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & DestinationFilePath & " non copiato." & vbCrLf
        Else
            Resume Next
        End If
        Exit Sub
' Logged as not updated and ended only when the destination is still older than the source;
' otherwise execution resumes.
ErrTrapDateLess:
        On Error Resume Next
        If DestinationFile.LastWriteTime() < SourceFile.LastWriteTime() Then
            ErroriInstallazione = True
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & DestinationFilePath & " non aggiornato." & vbCrLf
        Else
            Resume Next
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Extracts a zip archive into a folder entry by entry through UpgradeFileZip, which applies
    ''' the overwrite rules. DirNumFiles is replaced by the archive's entry count and DirCurNumFiles
    ''' reset, so each archive fills the bar from 0 to 100 on its own. An archive with no entries is
    ''' logged as damaged, but the method still continues. In .NET mode the .tlb-paired DLLs in the
    ''' destination are unregistered before extraction and registered again after it.
    ''' </summary>
    Friend Sub UpgradeDirectoryZip(ByRef SourceZipFilePath As String, ByRef DestinationDirectoryPath As String, Optional ByVal isNet As Boolean = False)
        On Error GoTo ErrTrap

        ' A missing archive is skipped silently, with no error flag.
        If Not File.Exists(SourceZipFilePath) Then
            Exit Sub
        End If

        Dim DestinationDirectoryInfo As DirectoryInfo

        ' CreateDirectory also creates missing parent folders and returns the existing folder if
        ' it is already there.
        DestinationDirectoryInfo = Directory.CreateDirectory(DestinationDirectoryPath)
        If DestinationDirectoryInfo Is Nothing Then
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Directory " & DestinationDirectoryPath & " non creata." & vbCrLf
            ErroriInstallazione = True
            Exit Sub
        End If

        ' Stored in the field rather than a local so UpgradeFileZip can look entries up by name in
        ' the same open archive.
        ZipManager = ZipFile.Read(SourceZipFilePath)

        ' Il numero di files da elaborare e' quello contenuto nell'archivio
        DirNumFiles = ZipManager.Count
        DirCurNumFiles = 0

        If DirNumFiles = 0 Then
            ErroriInstallazione = True
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & SourceZipFilePath & " danneggiato(estratti 0 files)." & vbCrLf
        End If

        If isNet Then
            ' Disregistrazione tlb per assicurare successiva registrazione
            Dim CurFileInfo As FileInfo
            For Each CurFileInfo In DestinationDirectoryInfo.GetFiles
                If CurFileInfo.Extension.ToUpper = ".TLB" Then
                    DllUnregisterServer(DestinationDirectoryPath & "\" & System.IO.Path.GetFileNameWithoutExtension(CurFileInfo.FullName) & ".dll")
                End If
            Next CurFileInfo
        End If


        ' Campie di files
        Dim CurFileEntry As ZipEntry
        For Each CurFileEntry In ZipManager
            ' Entries with an empty name are not extracted but are still counted, so the bar still
            ' reaches 100.
            If (CurFileEntry.FileName <> "") Then UpgradeFileZip(CurFileEntry, DestinationDirectoryPath, isNet)
            CurFileEntry = Nothing
            DirCurNumFiles = DirCurNumFiles + 1
            ' Counts up per entry: entry 5 of 20 shows 25.
            mMainForm.Bar_Progress.Value = (DirCurNumFiles / DirNumFiles) * 100
        Next CurFileEntry
        ZipManager.Dispose()
        ZipManager = Nothing

        If isNet Then
            ' Registrazione tlb
            Dim CurFileInfo As FileInfo
            ' The destination is listed after extraction, so .tlb files that came from the archive
            ' are included.
            For Each CurFileInfo In DestinationDirectoryInfo.GetFiles
                If CurFileInfo.Extension.ToUpper = ".TLB" Then
                    DllRegisterServer(DestinationDirectoryPath & "\" & System.IO.Path.GetFileNameWithoutExtension(CurFileInfo.FullName) & ".dll")
                End If
            Next CurFileInfo
        End If

        ' Elimnazione oggetti
        DestinationDirectoryInfo = Nothing

        Exit Sub
ErrTrap:
        ' Releases the archive when an error occurs partway through, so the zip file is not left
        ' open.
        If ZipManager IsNot Nothing Then ZipManager.Dispose()
        ZipManager = Nothing
        ShowError(Err, "UpgradeDirectoryZip")
    End Sub

    ''' <summary>
    ''' Applies the UpgradeFile rules to one archive entry. INI, OCA, LIB and EXP entries are
    ''' skipped. A missing destination file is extracted. An existing one is re-extracted with
    ''' silent overwrite only when the two timestamps differ after formatting. The entry's internal
    ''' path is kept under DestinationDirectoryPath. ActiveX files are registered after extraction
    ''' and VBL files go to RegisterVBL.
    ''' </summary>
    Private Sub UpgradeFileZip(ByVal FileOri As ZipEntry, ByVal DestinationDirectoryPath As String, Optional ByVal isNet As Boolean = False)

        Dim Ver As Boolean
        Dim SourceFileLastModifyDate As DateTime
        Dim DestinationFileLastModifyDate As DateTime
        Dim SourceFileName As String
        Dim DestinationFilePath As String
        Dim DestinationFile As FileInfo
        Dim CurFileItemName As String
        Dim CurEntry As ZipEntry

        '
        ' Copia singolo file
        ' Tenendo conto delle directives di aggiornamento
        '
        SourceFileName = FileOri.FileName
        SourceFileLastModifyDate = FileOri.LastModified

        ' The collection holds only this entry's name, so each loop below extracts exactly this
        ' one entry.
        Dim Item As Collection
        Item = New Collection

        Err.Clear()

        On Error GoTo ErrTrap
        mMainForm.Lbl_InCorso.Text = "Aggiornamento file " & SourceFileName
        System.Windows.Forms.Application.DoEvents()

        Select Case GetFileExtension(SourceFileName)
            Case "INI"
                Exit Sub
            Case "OCA", "LIB", "EXP"
                Exit Sub
        End Select

        ' The entry's FileName can contain folder parts, so this path points inside any subfolder
        ' that the extraction creates.
        DestinationFilePath = DestinationDirectoryPath & "\" & SourceFileName

        ' Esclusioni per nome su file specifici 	
        Item.Add(SourceFileName)
        ' Copia incondizionata in caso di file non esistente
        On Error GoTo ErrTrapCopy
        ' The destination is absent here, so the default Extract call has no existing file to
        ' conflict with.
        If Not File.Exists(DestinationFilePath) Then
            For Each CurFileItemName In Item
                CurEntry = ZipManager.Item(CurFileItemName)
                CurEntry.Extract(DestinationDirectoryPath)
            Next CurFileItemName
        Else
            ' Successivo if presente
            DestinationFile = New FileInfo(DestinationFilePath)

            DestinationFileLastModifyDate = DestinationFile.LastWriteTime()

            ' Copia condizionale al modificarsi del campo Ver
            Ver = (SourceFileLastModifyDate.ToString("d/MM/yyyy mm:ss") <> DestinationFileLastModifyDate.ToString("d/MM/yyyy mm:ss"))
            On Error GoTo ErrTrapDateLess
            If Ver Then
                ' Attivazione check per ActiveX utilizzabili
                If IsActiveXComponent(DestinationFile.Name) Then UnregisterActiveXComponent(DestinationFile.FullName)
                ' Clears ReadOnly and the other attributes so the silent overwrite can replace the
                ' file.
                DestinationFile.Attributes = FileAttributes.Archive

                ' Copia del file source nel file di destinazione, anche se aperto
                For Each CurFileItemName In Item
                    ZipManager.Item(CurFileItemName).Extract(DestinationDirectoryPath, ExtractExistingFileAction.OverwriteSilently)
                Next CurFileItemName

            Else
                Exit Sub
            End If
        End If

        ' Registrazione activex utilizzabili
        If IsActiveXComponent(SourceFileName) Then
            ' The component is registered at its extracted path and the method returns before the
            ' VBL step.
            RegisterActiveXComponent(DestinationFilePath)
            Exit Sub
        End If

        ' Recupero file informazioni se estratto

        DestinationFile = New FileInfo(DestinationFilePath)

        ' Selezione per copia specifica
        Select Case GetFileExtension(SourceFileName)
            Case "VBL"
                Dim pathVBL As String
                pathVBL = DestinationFile.FullName
                RegisterVBL(pathVBL)
                Exit Sub
        End Select
        DestinationFile = Nothing
        Exit Sub
ErrTrap:
        On Error Resume Next
        ErroriInstallazione = True
        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Errori nella scrittura del file " & DestinationFilePath & vbCrLf
        Resume Next
ErrTrapCopy:
        On Error Resume Next
        If Not File.Exists(DestinationFilePath) Then
            ErroriInstallazione = True
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & DestinationFilePath & " non copiato." & vbCrLf
        Else
            Resume Next
        End If
        Exit Sub
' Any error during the re-extraction is logged as not updated and ends the method, without
' checking the file's date.
ErrTrapDateLess:
        On Error Resume Next
        ErroriInstallazione = True
        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & DestinationFilePath & " non aggiornato." & vbCrLf
    End Sub

    ''' <summary>
    ''' Copies every file in CrystalDirectory into WindowsDirectory()\system32, overwriting existing
    ''' files, except CRUFL files and .BAT files. Skipped files still advance the bar, so it reaches
    ''' 100 at the last file. Errors are ignored file by file.
    ''' </summary>
    Friend Sub CopyDLLSystem32()
        On Error Resume Next

        Dim DestinationDirectoryInfo As DirectoryInfo
        Dim CurSourceFileInfo As FileInfo
        Dim CurSourceFilePath As String
        Dim CurSystemFileNum As Short
        Dim TotalSystemFileNum As Short
        Dim SourceDirectoryInfo As DirectoryInfo

        If Directory.Exists(CrystalDirectory) Then
            SourceDirectoryInfo = New DirectoryInfo(CrystalDirectory)
        End If
        ' SourceDirectoryInfo stays Nothing unless the Crystal folder exists, which is the case
        ' this check catches.
        If SourceDirectoryInfo Is Nothing Then
            MsgBox("Cartella 'Crystal' non trovata o non accessibile", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
            Exit Sub
        End If

        TotalSystemFileNum = SourceDirectoryInfo.GetFiles.Length
        DestinationDirectoryInfo = New DirectoryInfo(WindowsDirectory() & "\system32")

        ' Contare numero files
        DirNumFiles = GetDirectoryFileCount(SourceDirectoryInfo.FullName, False)

        For Each CurSourceFileInfo In SourceDirectoryInfo.GetFiles
            CurSourceFilePath = CurSourceFileInfo.FullName
            ' Libs excluded
            If (Not UCase(Left(CurSourceFileInfo.Name, 5)) = "CRUFL") And (Not UCase(GetFileExtension(CurSourceFileInfo.Name)) = "BAT") Then
                ' Libs only
                mMainForm.lbl_AggSystem32.Text = CurSourceFileInfo.Name
                System.IO.File.Copy(CurSourceFilePath, DestinationDirectoryInfo.FullName & "\" & CurSourceFileInfo.Name, True)
            Else
                mMainForm.Lbl_InCorso.Text = ""
            End If
            ' Step per file
            CurSystemFileNum += 1
            ' Per-file ratio against the count from GetDirectoryFileCount; file 2 of 8 shows 25.
            mMainForm.Bar_Progress.Value = ((CurSystemFileNum / DirNumFiles) * 100)
        Next CurSourceFileInfo

        Err.Clear()
        Exit Sub
ErrTrap:
        ShowError(Err, "CopyDLLSystem32")
    End Sub

    ''' <summary>
    ''' Copies the font files from the installation's Windows\Fonts folder into
    ''' WindowsDirectory()\Fonts and skips any file already present there, so existing fonts are
    ''' never overwritten. Errors are ignored file by file.
    ''' </summary>
    Friend Sub InstallaFont()
        On Error Resume Next

        Dim TgtSystemDirInfo As DirectoryInfo
        Dim TotalFontsNum As Short
        Dim CurFontNum As Short
        Dim FontsDirInfo As DirectoryInfo
        Dim CurFileInfo As FileInfo

        If Directory.Exists(strCurrentInstLocation & "\Windows\Fonts") Then
            FontsDirInfo = New DirectoryInfo(strCurrentInstLocation & "\Windows\Fonts")
        End If
        ' Checked second, so ApplicationPath wins over strCurrentInstLocation when both folders
        ' exist.
        If Directory.Exists(ApplicationPath & "\Windows\Fonts") Then
            FontsDirInfo = New DirectoryInfo(ApplicationPath & "\Windows\Fonts")
        End If
        If FontsDirInfo Is Nothing Then Exit Sub
        TotalFontsNum = FontsDirInfo.GetFiles.Length

        TgtSystemDirInfo = New DirectoryInfo(WindowsDirectory() & "\Fonts")
        If TgtSystemDirInfo Is Nothing Then Exit Sub

        For Each CurFileInfo In FontsDirInfo.GetFiles
            If Not File.Exists(TgtSystemDirInfo.FullName & "\" & CurFileInfo.Name) Then System.IO.File.Copy(CurFileInfo.FullName, TgtSystemDirInfo.FullName & "\" & CurFileInfo.Name, False)
            ' Step per file
            CurFontNum = CurFontNum + 1
            ' Progress over all files in the folder, including those skipped as already present:
            ' file 3 of 6 shows 50.
            mMainForm.Bar_Progress.Value = ((CurFontNum / TotalFontsNum) * 100)
        Next CurFileInfo

        Err.Clear()
        Exit Sub
ErrTrap:
        ShowError(Err, "InstallaFont")
    End Sub

    Public Sub Restore_database(ByRef Workstation As String, ByRef Database As String, ByRef BackupName As String, ByRef BackupPath As String)


    End Sub


	'#Function Labels
	'########################################################################################################################
    Public Function ExecuteSingleScript(ByRef Server As String, ByRef Database As String, ByRef Login As String, ByRef Password As String, ByRef Path As String, ByRef Modulo As String, Optional ByRef EnableLog As Boolean = True) As Boolean
        On Error GoTo ErrTrap

        Dim FileScript As FileInfo
        Dim LoggingDirectory As DirectoryInfo
        Dim Logfile As FileInfo
        Dim strstartupinf As StartupInfo

        Dim topprocess As PROCESS_INFORMATION
        Dim ret As Integer
        Dim cmd As String
        ExecuteSingleScript = True

        FileScript = New FileInfo(Path)

        Dim Stream As System.IO.StreamReader

        Dim Log As String
        LoggingDirectory = CreatePath(Environ("TEMP"))
        ' Creazione file leggi me estendendo informazioni
        System.IO.File.Create(LoggingDirectory.FullName & "\ScriptLog.txt").Close()
        Logfile = New FileInfo(LoggingDirectory.FullName & "\ScriptLog.txt")

        ' -l 30 sets a 30-second login timeout and -m-1 makes sqlcmd return every message,
        ' including informational ones, so the log shows everything. Server, login, password and
        ' database go through QuoteArgument.
        cmd = "sqlcmd -S " & QuoteArgument(Server) & " -U " & QuoteArgument(Login) & " -P " & QuoteArgument(Password) & " -d " & QuoteArgument(Database) & " -l 30 -i """ & FileScript.FullName & """ /o """ & Logfile.FullName & """ -m-1"
        ' The cb member must hold the size of the structure, as Win32 requires for STARTUPINFO.
        strstartupinf.cb = Len(strstartupinf)
        strstartupinf.dwFlags = 1
        strstartupinf.wShowWindow = 0
        ret = CreateProcessA(0, cmd, 0, 0, 1, 32, 0, 0, strstartupinf, topprocess)
        If ret = 0 Then
            MsgBox("Non è possibile lanciare osql", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
            mMainForm.Txt_ErrScript.Text = mMainForm.Txt_ErrScript.Text & "SQLScript modulo " & Modulo & "; file " & FileScript.Name & ": Non è possibile lanciare osql." & vbCrLf
            ExecuteSingleScript = False
            Exit Function
        End If
        ' Only the process handle is needed for waiting, so the thread handle is closed at once.
        CloseHandle(topprocess.hThread)
        ' A return value of 0 (WAIT_OBJECT_0) means the process has ended; the wait blocks the UI
        ' thread until then.
        ret = WaitForSingleObject(topprocess.hProcess, INFINITE)
        If ret = 0 Then
            'esecuzione terminata
            CloseHandle(topprocess.hProcess)
        Else
            ' Retry kills the process and starts the same script again through a recursive call;
            ' Cancel kills it, logs a timeout and returns False.
            If MsgBox("Timeout nell'esecuzione. SQLScript modulo " & Modulo & "; file " & FileScript.Name, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical, LabelMsgboxApplicazione) = MsgBoxResult.Retry Then
                ret = GetExitCodeProcess(topprocess.hProcess, ret)
                TerminateProcess(topprocess.hProcess, ret)

                CloseHandle(topprocess.hProcess)

                ExecuteSingleScript(Server, Database, Login, Password, Path, Modulo, EnableLog)
                Exit Function
            Else
                ret = GetExitCodeProcess(topprocess.hProcess, ret)
                TerminateProcess(topprocess.hProcess, ret)
                CloseHandle(topprocess.hProcess)

                ExecuteSingleScript = False
                mMainForm.Txt_ErrScript.Text = mMainForm.Txt_ErrScript.Text & "SQLScript modulo " & Modulo & "; file " & FileScript.Name & ": Timeout nell'esecuzione." & vbCrLf
            End If
            Exit Function
        End If

        If ret <> 0 Then
            MsgBox("Timeout nell'esecuzione. SQLScript modulo " & Modulo & "; file " & FileScript.Name, MsgBoxStyle.Critical, LabelMsgboxApplicazione)
            ExecuteSingleScript = False
            mMainForm.Txt_ErrScript.Text = mMainForm.Txt_ErrScript.Text & "SQLScript modulo " & Modulo & "; file " & FileScript.Name & ": Timeout nell'esecuzione." & vbCrLf
            Exit Function
        End If

        If EnableLog Then
            mMainForm.Txt_ErrScript.Text = mMainForm.Txt_ErrScript.Text & "SQLScript modulo " & Modulo & "; file " & FileScript.Name & ":" & vbCrLf

            ' The whole output file is appended under a header line naming the module and the
            ' script file; an empty file is reported as "(nessun messaggio)".
            Stream = New System.IO.StreamReader(Logfile.FullName)
            If Not Stream.EndOfStream Then
                Log = Stream.ReadToEnd()
                mMainForm.Txt_ErrScript.Text = mMainForm.Txt_ErrScript.Text & Log & vbCrLf
            Else
                mMainForm.Txt_ErrScript.Text = mMainForm.Txt_ErrScript.Text & "(nessun messaggio)" & vbCrLf & vbCrLf
            End If
            Stream.Close()
            Stream = Nothing
        End If
        Exit Function
ErrTrap:
        ExecuteSingleScript = False
        Err.Clear()
    End Function

    ' Racchiude un argomento tra virgolette proteggendo virgolette e barre rovesciate
    Private Function QuoteArgument(ByVal Value As String) As String
        Dim Result As New StringBuilder("""")
        Dim Backslashes As Integer = 0
        For Each Ch As Char In Value & ""
            ' Backslashes are only counted here; how many get written depends on what character
            ' follows them.
            If Ch = "\"c Then
                Backslashes += 1
            ElseIf Ch = """"c Then
                Result.Append("\"c, Backslashes * 2 + 1)
                Result.Append(Ch)
                Backslashes = 0
            Else
                Result.Append("\"c, Backslashes)
                Result.Append(Ch)
                Backslashes = 0
            End If
        Next
        ' The trailing backslashes are doubled so the closing quote is not read as escaped.
        Result.Append("\"c, Backslashes * 2)
        Result.Append(""""c)
        Return Result.ToString()
    End Function

    ''' <summary>
    ''' Resets both remembered overwrite answers, shows the progress bar and the busy cursor, runs
    ''' every script row through ExecuteScript, then hides the bar. An error raised by ExecuteScript
    ''' is shown by ShowError, and the bar and cursor are left as they were at that point.
    ''' </summary>
    Friend Sub UpdateDatabaseFix(ByRef Server As String, ByRef Database As String, ByRef Login As String, ByRef Password As String, ByRef RstScript As DataTable)
        On Error GoTo ErrTrap

        SovrascriviTutti = False
        NonSovrascrivereNulla = False

        mMainForm.Bar_Progress.Visible = True
        mMainForm.Bar_Progress.Value = 0
        mMainForm.Cursor = Cursors.AppStarting

        ExecuteScript(Server, Database, Login, Password, RstScript)

        mMainForm.Bar_Progress.Value = 0
        mMainForm.Bar_Progress.Visible = False
        mMainForm.Cursor = Cursors.Default

        Exit Sub
ErrTrap:
        ShowError(Err, "UpdateDatabaseFix")
    End Sub

    ''' <summary>
    ''' Converts the FW96_SCRIPT key column first through CheckFW96Build, then runs each row in
    ''' order through ExecuteSingleScript. It sets Eseguito to "Si" on each successful row and
    ''' returns how many succeeded. Any error is raised again with " ExecuteScript" appended to its
    ''' description, so the caller sees where it came from.
    ''' </summary>
    Friend Function ExecuteScript(ByRef Server As String, ByRef Database As String, ByRef Login As String, ByRef Password As String, ByRef RstScript As DataTable, Optional ByRef EnableLog As Boolean = True) As Short
        On Error GoTo ErrTrap


        Dim Modulo As String
        Dim Total As Short
        Dim CurNum As Short
        Dim CorrectlyExecuted As Short


        Total = 0
        CurNum = 0
        CorrectlyExecuted = 0


        mMainForm.Bar_Progress.Visible = True

        ' Impostazione del nome del file di script, nome e label del modulo
        CheckFW96Build(Server, Database, Login, Password)

        Dim N As Integer
        N = 0

        If RstScript.Rows.Count > 0 Then
            Total = RstScript.Rows.Count
            While CurNum < RstScript.Rows.Count
                Dim row As DataRow
                row = RstScript.Rows.Item(CurNum)
                Modulo = Trim(row.Item("FW96_MODULO").ToString)
                'modifica per aggiornare i nuovi dbss nella propria cartella 
                If ExecuteSingleScript(Server, Database, Login, Password, ScriptDirectory & If((row.Item("RELEASE").ToString & "") <> "", "\" & row.Item("RELEASE"), "") & "\" & Modulo & "\" & row.Item("FW96_NOMEFILE").ToString, Modulo, EnableLog) Then
                    CorrectlyExecuted = CorrectlyExecuted + 1
                    row.Item("Eseguito") = "Si"
                End If
                row = Nothing

                CurNum = CurNum + 1
                ' The bar advances per row, successful or not: row 2 of 8 shows 25.
                mMainForm.Bar_Progress.Value = (CurNum / Total) * 100
            End While
        End If

        ExecuteScript = CorrectlyExecuted
        Exit Function
ErrTrap:
        Err.Raise(Err.Number, Err.Source, Err.Description & " ExecuteScript")
    End Function

    ''' <summary>
    ''' Asks whether to run again a script that was already executed, unless an earlier "none" or
    ''' "all" answer is still remembered. ButtonPressed values map as follows: 0 or 1 means run (1
    ''' also remembers "all"), 2 means skip, and 3 means skip and remembers "none". Any other value
    ''' returns False.
    ''' </summary>
    Public Function RieseguiScript(ByRef ScriptFile As String) As Boolean
        On Error GoTo ErrTrap

        Dim Frm_AskOpt As FRM_OPTIONS

        If NonSovrascrivereNulla Then
            RieseguiScript = False
            Exit Function
        ElseIf SovrascriviTutti Then
            RieseguiScript = True
            Exit Function
        End If

        Frm_AskOpt = New FRM_OPTIONS

        Frm_AskOpt.Lbl_Commento.Text = "Lo script " & ScriptFile & " risulta già eseguito, la sua esecuzione potrebbe portare alla perdita di alcuni dati. Eseguire lo script?"
        Frm_AskOpt.ShowDialog()
        System.Windows.Forms.Application.DoEvents()
        Dim Scelta As Short = Frm_AskOpt.ButtonPressed
        Frm_AskOpt.Dispose()
        If Scelta = 0 Then
            RieseguiScript = True
            Exit Function
        End If
        Select Case Scelta
            Case 1
                RieseguiScript = True
                SovrascriviTutti = True
                Exit Function
            Case 2
                RieseguiScript = False
                Exit Function
            Case 3
                RieseguiScript = False
                NonSovrascrivereNulla = True
                Exit Function
        End Select
        Exit Function
ErrTrap:
        ShowError(Err, "RieseguiScript")
    End Function

    ''' <summary>
    ''' Builds an in-memory table of every .sql file under ScriptDirectory. Each immediate subfolder
    ''' that has subfolders of its own is treated as a release folder whose subfolders are modules;
    ''' a subfolder without subfolders is itself a module. Eseguito is left empty for ExecuteScript
    ''' to fill. If ScriptDirectory is missing, a message is shown and Nothing is returned; any
    ''' other error is cleared and the build carries on.
    ''' </summary>
    Friend Function GetRstScript() As DataTable
        On Error GoTo ErrTrap

        Dim RstMemory As DataTable

        RstMemory = New DataTable

        Dim Column As DataColumn
        Column = New DataColumn("FW96_MODULO", System.Type.GetType("System.String"))
        ' The string MaxLength values are converted to Integer implicitly under Option Strict Off.
        Column.MaxLength = "50"
        RstMemory.Columns.Add(Column)

        Column = New DataColumn("FW96_NOMEFILE", System.Type.GetType("System.String"))
        Column.MaxLength = "100"
        RstMemory.Columns.Add(Column)

        Column = New DataColumn("Eseguito", System.Type.GetType("System.String"))
        Column.MaxLength = "2"
        RstMemory.Columns.Add(Column)

        Column = New DataColumn("RELEASE", System.Type.GetType("System.String"))
        Column.MaxLength = "50"
        RstMemory.Columns.Add(Column)


        If Not Directory.Exists(ScriptDirectory) Then
            MsgBox("Directory Script non trovata o non raggiungibile", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
            Exit Function
        End If

        Dim ScriptDirectoryInfo As DirectoryInfo
        ScriptDirectoryInfo = New DirectoryInfo(ScriptDirectory)

        Dim ReleaseDirectoryInfo As DirectoryInfo
        Dim CurDirInfo As DirectoryInfo
        For Each ReleaseDirectoryInfo In ScriptDirectoryInfo.GetDirectories
            ' Script\R2\BASE\x.sql is read as release R2, module BASE, while Script\BASE\y.sql is
            ' read as module BASE with no release.
            If ReleaseDirectoryInfo.GetDirectories.Length > 0 Then
                For Each CurDirInfo In ReleaseDirectoryInfo.GetDirectories
                    RstMemory = GetRstScriptDirectory(CurDirInfo, RstMemory)
                Next CurDirInfo
            Else
                RstMemory = GetRstScriptDirectory(ReleaseDirectoryInfo, RstMemory)
            End If
        Next ReleaseDirectoryInfo

        GetRstScript = RstMemory
        Return GetRstScript
ErrTrap:
        Err.Clear()
        Resume Next
    End Function

    ''' <summary>
    ''' Adds one row per .sql file found directly in the module folder; subfolders are not searched.
    ''' The table passed in is filled and returned, so calls can be chained.
    ''' </summary>
    Friend Function GetRstScriptDirectory(ByVal ModuloDir As DirectoryInfo, ByVal RstScript As DataTable) As DataTable

        Dim Modulo As String
        Dim ScriptFileName As String
        Dim CurFileInfo As FileInfo
        Dim row As DataRow

        Modulo = Trim(ModuloDir.Name)

        ' Mantenuto per retrocompatibilita
        For Each CurFileInfo In ModuloDir.GetFiles
            If UCase(GetFileExtension(CurFileInfo.Name)) = "SQL" Then
                ScriptFileName = Trim(CurFileInfo.Name)

                row = RstScript.NewRow()
                row.Item("FW96_MODULO") = Modulo
                row.Item("FW96_NOMEFILE") = CurFileInfo.Name

                ' RELEASE is set from the parent folder's name unless that name is "script",
                ' compared case-insensitively. That is how modules placed directly under a folder
                ' named Script end up with no release.
                If ModuloDir.Parent.Name.ToLower <> "script" Then
                    row.Item("RELEASE") = ModuloDir.Parent.Name
                End If

                RstScript.Rows.Add(row)
            End If
        Next CurFileInfo

        Return RstScript
    End Function

    ''' <summary>
    ''' Drops the form references held by the object; MainForm is cleared through its write-only
    ''' property.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        On Error Resume Next

        'Free all objects used in class
        MainForm = Nothing
        Frm_AskOpt = Nothing

    End Sub

    ''' <summary>
    ''' Updates two values in Setup in the framework INI under DestinationDirectory\Framework\exe.
    ''' IndicatoreUpgrade is incremented unless JALVOTRO_SPRINT is set. The patch counter at the end
    ''' of VersioneApp is then raised by rules that depend on the version prefix. Errors are
    ''' ignored.
    ''' </summary>
    Friend Sub AggiornaProgressivoInstallazione()
        On Error Resume Next

        Dim Indice As Object

        ' Recupero dell'indice dall'ini
        If Not JALVOTRO_SPRINT Then

            Indice = ReadIniValue(DestinationDirectory & "\Framework\exe\Landatia.ini", "Setup", "IndicatoreUpgrade")
            ' A blank or missing value starts from 0, so the first run writes 1; "4" becomes 5.
            If Trim("" & Indice) = "" Then
                Indice = 0
            Else
                Indice = CDec(Indice)
            End If

            ' Incremento dell'indice
            WriteIniValue(DestinationDirectory & "\Framework\exe\Landatia.ini", "Setup", "IndicatoreUpgrade", Indice + 1)
            Indice = ""

        End If

        ' Recupero e patch della versione app
        Dim cInd As String

        Dim VersioneApp As String
        VersioneApp = ReadIniValue(DestinationDirectory & "\Framework\exe\Landatia.ini", "Setup", "VersioneApp")

        Select Case Trim("" & VersioneApp)
            Case ""
            Case Else
                ' Values shorter than 11 characters are left unchanged. The counter is the text
                ' after the last dot, and the first 8 characters are compared as text against the
                ' version limits.
                If Len("" & VersioneApp) >= 11 Then

                    Dim Progressivo As Long = CLng(VersioneApp.Substring(VersioneApp.LastIndexOf(".") + 1))
                    Dim NuovoProgressivo As Double
                    If VersioneApp.ToString().Substring(0, 8) < "06.01.00" Then
                        ' Patch fino alla release 1420.00.00
                        NuovoProgressivo = Progressivo + 1.0
                        cInd = NuovoProgressivo.ToString("".PadLeft(2, "0"c))
                    Else
                        ' Patch dopo la versione 1420.00.00
                        NuovoProgressivo = Progressivo + IIf(VersioneApp.ToString().Substring(0, 8) > "07.00.01" OrElse Progressivo >= 100, 1, 100)
                        cInd = NuovoProgressivo.ToString("".PadLeft(4, "0"c))
                    End If

                    ' Ricomposizione della stringa di patch
                    VersioneApp = Left(VersioneApp, 9) & cInd

                    ' scrittura nuova versione
                    WriteIniValue(DestinationDirectory & "\Framework\exe\Landatia.ini", "Setup", "VersioneApp", VersioneApp)

                End If
        End Select


    End Sub

    'Customisations restituisce la lista di moduli installabili sulla base di Jalvotro Sprint / Jalvotro Enterprise
    Friend Function GetModuli() As Modulo()

        ' Reads Moduli.csv next to the executable in code page 1252. Each line has the fields
        ' label;folder1;folder2;app indicator. Rows are kept when the indicator equals
        ' tsIndApp.Jalvotro or, in sprint mode, tsIndApp.Sprint, otherwise tsIndApp.Enterprise.
        ' Kept rows get keys K1, K2 and so on, in file order. A line with fewer than four fields
        ' or a non-numeric indicator raises an error that shows a message and ends the read. If no
        ' row is kept, the result is Nothing.
        On Error GoTo ErrTrap
        Dim RecordSplit As String
        Dim RecordSplit_arr() As String
        Dim FileModuli As String = My.Application.Info.DirectoryPath & "\Moduli.csv"
        Dim Moduli() As Modulo

        Dim fstr As StreamReader
        fstr = New StreamReader(FileModuli, System.Text.Encoding.GetEncoding(1252))
        Dim t As Short

        t = 0

        While Not fstr.EndOfStream
            RecordSplit = fstr.ReadLine
            RecordSplit_arr = Split(RecordSplit, ";")

            If JALVOTRO_SPRINT Then
                ' Sprint mode keeps rows for Jalvotro or Sprint; otherwise rows for Jalvotro or
                ' Enterprise are kept.
                If CInt(RecordSplit_arr(3)) = tsIndApp.Jalvotro Or CInt(RecordSplit_arr(3)) = tsIndApp.Sprint Then
                    t = t + 1
                    ' The array grows by one element for each kept row, so t is both the count and
                    ' the number used in the key.
                    ReDim Preserve Moduli(t - 1)
                    Moduli(t - 1).Chiave = "K" & t
                    Moduli(t - 1).Label = RecordSplit_arr(0)
                    Moduli(t - 1).Cartella1 = RecordSplit_arr(1)
                    Moduli(t - 1).Cartella2 = RecordSplit_arr(2)
                    Moduli(t - 1).IndApp = CInt(RecordSplit_arr(3))
                End If
            Else

                If CShort(RecordSplit_arr(3)) = tsIndApp.Jalvotro Or CShort(RecordSplit_arr(3)) = tsIndApp.Enterprise Then
                    t = t + 1
                    ReDim Preserve Moduli(t - 1)
                    Moduli(t - 1).Chiave = "K" & t
                    Moduli(t - 1).Label = RecordSplit_arr(0)
                    Moduli(t - 1).Cartella1 = RecordSplit_arr(1)
                    Moduli(t - 1).Cartella2 = RecordSplit_arr(2)
                    Moduli(t - 1).IndApp = CShort(RecordSplit_arr(3))
                End If

            End If
        End While
        fstr.Close()

        Return Moduli
        Exit Function
ErrTrap:
        If fstr IsNot Nothing Then fstr.Close()
        MsgBox("Errore n. " & Err.Number & " " & Err.Description & ". GetModuli", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
    End Function

    ''' <summary>
    ''' Reads the product version and the required prior version from VersionSection in release.ini
    ''' next to the executable; if the file is absent, both values stay as they were.
    ''' </summary>
    Public Function CaricaReleaseIni()
        Dim IniFile As String

        IniFile = My.Application.Info.DirectoryPath & "\release.ini"

        If File.Exists(IniFile) Then
            Version = ReadIniValue(IniFile, "VersionSection", "VersioneProdotto")
            minVersion = ReadIniValue(IniFile, "VersionSection", "PrerequisitoVersione")
        End If
    End Function

    ''' <summary>
    ''' Uses the shared connection opened by OpenConnection for Database. If
    ''' FW96_SCRIPT.FW96_RELEASE_FW97 is still of type char, it is changed to varchar(20) NOT NULL.
    ''' The primary key is dropped first and rebuilt over release, module and file name, because SQL
    ''' Server will not alter a column that is part of a primary key. Any error is cleared.
    ''' </summary>
    Private Sub CheckFW96Build(ByRef Server As String, ByRef Database As String, ByRef Login As String, ByRef Password As String)
        On Error GoTo ErrTrap

        Dim cmdTarget As New SqlCommand
        Dim cmdSource As New SqlCommand

        If Not OpenConnection(False, Database) Then
            Exit Sub
        End If

        Dim rsSource As SqlDataReader
        Dim str As String

        str = " SELECT TOP 1 1 FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = 'FW96_SCRIPT' AND COLUMN_NAME = 'FW96_RELEASE_FW97' AND "
        str = str & " DATA_TYPE = 'char' "
        cmdSource = New SqlCommand(str, Gcon_Connect)
        rsSource = cmdSource.ExecuteReader()
        ' Read returns True only when the catalog query finds the column with type char, so an
        ' already converted table is left alone.
        Dim DaConvertire As Boolean = rsSource.Read
        rsSource.Close()

        If DaConvertire Then
            str = "ALTER TABLE FW96_SCRIPT DROP CONSTRAINT XPKFW96_SCRIPT; ALTER TABLE FW96_SCRIPT ALTER COLUMN FW96_RELEASE_FW97 varchar(20) NOT NULL; ALTER TABLE FW96_SCRIPT ADD CONSTRAINT [XPKFW96_SCRIPT] PRIMARY KEY CLUSTERED (  [FW96_RELEASE_FW97] ASC, [FW96_MODULO] ASC, [FW96_NOMEFILE] Asc )"
            cmdTarget = New SqlCommand(str, Gcon_Connect)
            cmdTarget.ExecuteNonQuery()
        End If

        rsSource = Nothing
        cmdSource = Nothing
        cmdTarget = Nothing

        Exit Sub
ErrTrap:
        If rsSource IsNot Nothing Then rsSource.Close()
        Err.Clear()
    End Sub
End Class
