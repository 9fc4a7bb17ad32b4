Option Compare Text

Imports System.IO
Imports Ionic.Zip

Partial Friend Class CLS_ENGINE
    Private Const INFINITE = -1
    ''' <summary>
    ''' Form whose labels, progress bar and error text box every method writes to. It is set only
    ''' through MainForm, so that property must be assigned before any other call.
    ''' </summary>
    Private mMainForm As FRM_SETUP
    ''' <summary>
    ''' Checked after each file in the copy, extract and delete loops. When True, the current
    ''' routine returns at once and leaves the rest of the module untouched. Because it is Public,
    ''' the form can set it while DoEvents lets the UI run.
    ''' </summary>
    Public StopExecution As Boolean
    ''' <summary>
    ''' Total number of files the current progress bar is measured against. It is declared without a
    ''' type, so it is Object and the arithmetic on it is late-bound. Callers set or add to it
    ''' before the loops that divide by it.
    ''' </summary>
    Private DirNumFiles
    ''' <summary>
    ''' Files processed so far against DirNumFiles. The top-level routines reset it, and every
    ''' recursive call shares it, so nested folders keep one running count.
    ''' </summary>
    Private DirCurNumFiles
    Private Frm_AskOpt As FRM_OPTIONS
    Private RowsNumber
    Private EffectiveRowsNumber
    ''' <summary>
    ''' The archive opened by UpgradeDirectoryZip. UpgradeFileZip looks up entries through this
    ''' field, so the archive must stay open for the whole extraction loop; it is disposed only
    ''' afterwards or on error.
    ''' </summary>
    Private ZipManager
    ''' <summary>
    ''' Value that the DllRegisterServer entry points return on success. FabiusRegister treats any
    ''' other value as a failure.
    ''' </summary>
    Private Const ERROR_SUCCESS As Short = 0
    ''' <summary>
    ''' Entry points exported by the two OCX files, bound by bare file name. The library is loaded
    ''' through the DLL search path, which includes the current directory, so FabiusRegister changes
    ''' directory before each call.
    ''' </summary>
    Private Declare Function DllRegisterServerVAL Lib "CGUO_REGMOVCONTOCX_VAL.ocx" Alias "DllRegisterServer" () As Integer
    Private Declare Function DllRegisterServerEURO Lib "CGUO_REGMOVCONTOCX.ocx" Alias "DllRegisterServer" () As Integer
    Private Declare Function DllUnregisterServerVAL Lib "CGUO_REGMOVCONTOCX_VAL.ocx" Alias "DllUnregisterServer" () As Integer
    Private Declare Function DllUnregisterServerEURO Lib "CGUO_REGMOVCONTOCX.ocx" Alias "DllUnregisterServer" () As Integer

    ''' <summary>
    ''' Write-only setter for the form. Class_Terminate_Renamed clears it by assigning Nothing.
    ''' </summary>
    Friend WriteOnly Property MainForm() As FRM_SETUP
        Set(value As FRM_SETUP)
            mMainForm = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True when the Ionic zip library is either not needed or present. Automatic and
    ''' server installs copy plain folders and never open an archive, while other installs need
    ''' Ionic.Zip.dll in the application folder.
    ''' </summary>
    Friend Function CheckIonicZip() As Boolean

        Return Authomatic Or InstallFromServer OrElse System.IO.File.Exists(Application.StartupPath & "\Ionic.Zip.dll")

    End Function

    ''' <summary>
    ''' Updates one module by name. DOC and HELP are single folders, RISORSE is three fixed
    ''' subfolders, and any other name is a program folder whose EXE, RPT and NET subfolders are
    ''' handled. Automatic and server installs copy folders; other installs extract one zip per
    ''' folder. Errors are suppressed by Resume Next and reported by the routines it calls.
    ''' </summary>
    Friend Sub UpgradeModulo(ByVal Modulo As String)
        Dim DestinationPath As String
        Dim SourcePath As String

        Dim SourcePathFw As String
        Dim DestinationPathFw As String

        Dim SourcePathExe As String
        Dim DestinationPathExe As String

        Dim SourcePathRpt As String
        Dim DestinationPathRpt As String

        Dim SourcePathNet As String
        Dim DestinationPathNet As String

        Dim PassoInCorso As String
        Dim PassoTotaliStamp As String

        Dim fwDirInfo As IO.DirectoryInfo
        Dim myDirInfo As IO.DirectoryInfo
        Dim mySubDirInfo As IO.DirectoryInfo

        Dim PassiTotaliProgramma As Int16 = 2

        On Error Resume Next

        SovrascriviTutti = False

        ' Upper-cased once, so the step labels and the DOC and HELP zip file name are built from
        ' one spelling.
        Modulo = UCase(Modulo)

        ' Both counters restart for each module. The steps below only add to DirNumFiles, so the
        ' three parts of RISORSE share one run of the progress bar.
        DirCurNumFiles = 0
        DirNumFiles = 0


        If Modulo = "DOC" Or Modulo = "HELP" Then
            mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & " - Passo 1/1 (Documenti)"
            mMainForm.Lbl_InCorso.Text = ""

            SourcePath = SourceDirectory & "\" & Modulo
            DestinationPath = DestinationDirectory & "\" & Modulo

            If Authomatic Or InstallFromServer Then
                ' In this branch the count is added before copying. In the zip branch,
                ' UpgradeDirectoryZip adds the number of archive entries itself.
                DirNumFiles += GetDirectoryFileCount(SourcePath, True)
                Call UpgradeDirectory(SourcePath, DestinationPath, Modulo)
            Else
                If Directory.Exists(SourcePath & "\") And checkZipDll() Then
                    ' The archive is expected inside the module's own source folder and named
                    ' after the module, e.g. HELP\HELP.zip for HELP.
                    Dim ZipFile As String = SourcePath & "\" & Modulo & ".zip"
                    Call UpgradeDirectoryZip(ZipFile, DestinationPath, Modulo)
                End If
            End If

        Else

            If Modulo = "RISORSE" Then

                mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & "\XMLTables - Passo 1/1 (Archivi XML)"
                mMainForm.Lbl_InCorso.Text = ""

                ' XMLTables is always copied as a plain folder, whatever the install mode, so it
                ' needs no zip library.
                SourcePath = SourceDirectory & "\Risorse\XMLTables"
                DestinationPath = DestinationDirectory & "\Risorse\XMLTables"

                DirNumFiles += GetDirectoryFileCount(SourcePath, True)
                Call UpgradeDirectory(SourcePath, DestinationPath, Modulo)

                mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & "\Runtime - Passo 1/1 (Runtime)"
                mMainForm.Lbl_InCorso.Text = ""

                SourcePath = SourceDirectory & "\Risorse\Runtime"
                DestinationPath = DestinationDirectory & "\Risorse\Runtime"

                DirNumFiles += GetDirectoryFileCount(SourcePath, True)

                ' Runtime files are copied only when missing at the destination; files already
                ' there are never overwritten.
                Call UpgradeDirectoryRuntime(SourcePath, DestinationPath)


                mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & "\Immagini - Passo 1/1 (Sfondi)"
                mMainForm.Lbl_InCorso.Text = ""

                SourcePath = SourceDirectory & "\Risorse\Immagini"
                DestinationPath = DestinationDirectory & "\Risorse\Immagini"

                DirNumFiles += GetDirectoryFileCount(SourcePath, True)


                ' Every .mht file already in the destination Immagini folder is deleted before the
                ' copy, so backgrounds that are no longer shipped do not remain.
                DeleteAllSpot(DestinationPath)

                If Authomatic Or InstallFromServer Then
                    Call UpgradeDirectory(SourcePath, DestinationPath, Modulo)
                Else
                    If checkZipDll() Then
                    End If
                End If
            Else

                If Modulo = "FRAMEWORK" Then
                    ' FRAMEWORK has a third step for its NET folder, which moves the RPT step
                    ' label to 3/3.
                    PassiTotaliProgramma = 3
                End If

                SourcePath = SourceDirectory & "\" & Modulo



                ' A missing source folder ends the update silently with no error logged, so the
                ' module is simply skipped.
                If Directory.Exists(SourcePath) Then
                    myDirInfo = New IO.DirectoryInfo(SourcePath)

                    If myDirInfo Is Nothing Then
                        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Directory " & SourcePath & " non trovata o non raggiungibile." & vbCrLf
                        ErroriInstallazione = True
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If

                DestinationPath = DestinationDirectory & "\" & Modulo

                'Crea la directory destinazione se non esiste 
                fwDirInfo = CreatePath(DestinationPath)

                ' Only files under EXE and RPT are added to the total here. NET files are copied
                ' but not counted, and the progress update in UpgradeDirectory runs under Resume
                ' Next, so a ratio past the bar's range does not stop the copy.
                If Authomatic Or InstallFromServer Then

                    'Recupera numero totale di passi per programmi
                    For Each mySubDirInfo In myDirInfo.GetDirectories
                        If UCase(mySubDirInfo.Name) = "EXE" Or UCase(mySubDirInfo.Name) = "RPT" Then
                            DirNumFiles += GetDirectoryFileCount(mySubDirInfo.FullName, True)
                        End If
                    Next

                End If

                'Ciclo su sottodirectory
                For Each mySubDirInfo In myDirInfo.GetDirectories

                    ' Step labels: for a module other than FRAMEWORK, EXE shows 1/2 and RPT 2/2;
                    ' for FRAMEWORK, EXE shows 1/3, NET 2/3 and RPT 3/3. The steps themselves run
                    ' in the order GetDirectories returns the folders, not in label order.
                    Select Case UCase(mySubDirInfo.Name)
                        Case "EXE"
                            mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & " - Passo 1/" & PassiTotaliProgramma & " (Programmi)"
                        Case "RPT"
                            mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & " - Passo " & PassiTotaliProgramma & "/" & PassiTotaliProgramma & " (Modelli di stampa)"
                        Case "NET"
                            mMainForm.LBL_ModuloCorrente.Text = "Aggiornamento modulo: " & Modulo & " - Passo 2/3 (Programmi .NET)"
                    End Select

                    Select Case UCase(mySubDirInfo.Name)
                        Case "EXE", "RPT", "NET"
                            mMainForm.Lbl_InCorso.Text = ""

                            If Authomatic Or InstallFromServer Then
                                ' The upper-cased subfolder name is passed as SubModule. Only NET
                                ' switches the file routines into .NET mode, which unregisters and
                                ' re-registers TLB-backed DLLs instead of handling ActiveX files.
                                Call UpgradeDirectory(mySubDirInfo.FullName, DestinationPath & "\" & mySubDirInfo.Name, UCase(mySubDirInfo.Name))
                            Else
                                If checkZipDll() Then
                                    ' Each subfolder carries its own archive, named from the
                                    ' module folder and the subfolder. For example, source folder
                                    ' COGE with subfolder Exe gives COGE\Exe\COGE_EXE.zip, which
                                    ' is extracted into DestinationDirectory\COGE\Exe.
                                    Dim ZipFile As String = mySubDirInfo.FullName & "\" & myDirInfo.Name & "_" & UCase(mySubDirInfo.Name) & ".zip"
                                    Dim Destination As String = DestinationPath & "\" & mySubDirInfo.Name
                                    Call UpgradeDirectoryZip(ZipFile, Destination, UCase(mySubDirInfo.Name))
                                End If
                            End If


                    End Select

                Next


            End If
        End If

        Exit Sub
ERR_SETUP:
        ShowError(Err, "UpgradeModulo")

    End Sub

    ''' <summary>
    ''' Returns True when Ionic.Zip.dll is beside the executable. Otherwise it logs the missing
    ''' library once, checking the error text so later modules do not add the same line again, flags
    ''' the install as failed and returns the default False.
    ''' </summary>
    Private Function checkZipDll() As Boolean

        If Not (System.IO.File.Exists(Application.StartupPath & "\Ionic.Zip.dll")) Then
            If Not mMainForm.Txt_ErroriInst.Text.Contains("Ionic.Zip.dll") Then
                mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Libreria Ionic.Zip.dll non trovata o non raggiungibile." & vbCrLf
            End If
            ErroriInstallazione = True
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Deletes files whose name ends in mht in any letter case, e.g. sfondo.MHT. Only the last
    ''' three characters are checked, without the dot, and subfolders are not visited.
    ''' </summary>
    Private Sub DeleteAllSpot(ByVal DestinationPathImmagini As String)

        Dim DirInfo As IO.DirectoryInfo
        Dim FileInfo As IO.FileInfo

        If IO.Directory.Exists(DestinationPathImmagini) Then

            DirInfo = New IO.DirectoryInfo(DestinationPathImmagini)

            For Each FileInfo In DirInfo.GetFiles

                If LCase(Right(FileInfo.Name, 3)) = "mht" Then
                    FileInfo.Delete()
                End If


            Next

            FileInfo = Nothing
            DirInfo = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Removes the files of one module from DestinationDirectory, using the same layout as
    ''' UpgradeModulo; the folders themselves stay in place. Each part sets its own DirNumFiles and
    ''' resets DirCurNumFiles, so the bar counts down from full separately for each of the three
    ''' RISORSE folders.
    ''' </summary>
    Friend Sub UninstallModulo(ByVal Modulo As String)
        Dim DestinationPath As String

        Dim PathFw As String
        Dim PathExe As String
        Dim PathRpt As String
        Dim PathNet As String

        Dim myFwDirInfo As IO.DirectoryInfo
        Dim mySubDirInfo As IO.DirectoryInfo

        On Error Resume Next

        Modulo = UCase(Modulo)

        Select Case UCase(Modulo)
            Case "HELP", "DOC"
                DestinationPath = DestinationDirectory & "\" & Modulo

                DirNumFiles = GetDirectoryFileCount(DestinationPath, True)
                DirCurNumFiles = 0
                Call UninstallDirectory(DestinationPath)

            Case "RISORSE"
                DestinationPath = DestinationDirectory & "\" & Modulo & "\XMLTables"
                DirNumFiles = GetDirectoryFileCount(DestinationPath, True)
                DirCurNumFiles = 0
                Call UninstallDirectory(DestinationPath)

                DestinationPath = DestinationDirectory & "\" & Modulo & "\Runtime"
                DirNumFiles = GetDirectoryFileCount(DestinationPath, True)
                DirCurNumFiles = 0
                Call UninstallDirectoryRuntime(DestinationPath)

                DestinationPath = DestinationDirectory & "\" & Modulo & "\Immagini"
                DirNumFiles = GetDirectoryFileCount(DestinationPath, True)
                DirCurNumFiles = 0
                Call UninstallDirectory(DestinationPath)

            Case Else
                DestinationPath = DestinationDirectory & "\" & Modulo

                myFwDirInfo = New IO.DirectoryInfo(DestinationPath)

                DirNumFiles = 0

                ' The total covers EXE, RPT and NET together, so the bar runs down once across all
                ' three subfolders.
                For Each mySubDirInfo In myFwDirInfo.GetDirectories
                    If UCase(mySubDirInfo.Name) = "EXE" Or UCase(mySubDirInfo.Name) = "RPT" Or UCase(mySubDirInfo.Name) = "NET" Then
                        DirNumFiles += GetDirectoryFileCount(mySubDirInfo.FullName, True)
                    End If
                Next

                DirCurNumFiles = 0

                'Ciclo su sottodirectory
                For Each mySubDirInfo In myFwDirInfo.GetDirectories

                    If UCase(mySubDirInfo.Name) = "EXE" Or UCase(mySubDirInfo.Name) = "RPT" Or UCase(mySubDirInfo.Name) = "NET" Then
                        ' Only NET is removed in .NET mode, which unregisters the DLLs through
                        ' their type libraries before the files are deleted.
                        Call UninstallDirectory(mySubDirInfo.FullName, UCase(mySubDirInfo.Name) = "NET")
                    End If

                Next
        End Select

        Exit Sub
ERR_SETUP:
        ShowError(Err, "UninstallModulo")
    End Sub

    ''' <summary>
    ''' Deletes every file under the folder recursively, except .ini files and the application's
    ''' setup executable. Deletion is forced by granting the current user full control and resetting
    ''' the attributes. Folders are never deleted.
    ''' </summary>
    Friend Sub UninstallDirectory(ByRef DestinationDirectoryPath As String, Optional ByVal isNet As Boolean = False)
        Dim DirInfo As IO.DirectoryInfo
        Dim FileInfo As IO.FileInfo
        Dim DestinationFilePath As String
        Dim Estensione As String

        Dim SubDirInfo As IO.DirectoryInfo
        Dim acl As System.Security.AccessControl.FileSecurity

        On Error Resume Next

        DirInfo = New IO.DirectoryInfo(DestinationDirectoryPath)


        ' In .NET mode, each DLL with a matching .tlb is unregistered first. If that fails, full
        ' control and Normal attributes are applied to both the DLL and the TLB, and
        ' unregistration is tried once more before the failure is logged.
        If isNet Then
            For Each fi As System.IO.FileInfo In DirInfo.GetFiles

                If fi.Extension.ToUpper = ".TLB" Then
                    If Not DllUnregisterServer(DestinationDirectoryPath & "\" & Path.GetFileNameWithoutExtension(fi.FullName) & ".dll") Then
                        acl = System.IO.File.GetAccessControl(DestinationDirectoryPath & "\" & Path.GetFileNameWithoutExtension(fi.FullName) & ".dll")
                        acl.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(System.Environment.UserName, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.AccessControlType.Allow))
                        File.SetAccessControl(DestinationDirectoryPath & "\" & Path.GetFileNameWithoutExtension(fi.FullName) & ".dll", acl)

                        File.SetAttributes(DestinationDirectoryPath & "\" & Path.GetFileNameWithoutExtension(fi.FullName) & ".dll", IO.FileAttributes.Normal)

                        acl = System.IO.File.GetAccessControl(fi.FullName)
                        acl.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(System.Environment.UserName, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.AccessControlType.Allow))
                        File.SetAccessControl(fi.FullName, acl)

                        File.SetAttributes(fi.FullName, IO.FileAttributes.Normal)

                        If Not DllUnregisterServer(DestinationDirectoryPath & "\" & Path.GetFileNameWithoutExtension(fi.FullName) & ".dll") Then
                            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & fi.FullName & " non deregistrato" & IIf(Err.Description & "" <> "", ": " & Err.Description, ".") & vbCrLf
                        End If

                    End If
                End If
            Next
        End If
        FileInfo = Nothing

        'Ciclo su files
        For Each FileInfo In DirInfo.GetFiles
            Estensione = GetFileExtension(FileInfo.Name)

            ' Ini files are kept. Because they are skipped before the counter is incremented, they
            ' do not count as progress.
            If UCase(Estensione) = "INI" Then
                Continue For
            End If

            'Aggiorna label progresso function
            mMainForm.Lbl_InCorso.Text = "Eliminazione file " & FileInfo.Name

            ' Lets the form repaint and handle clicks; this is how StopExecution can be set during
            ' a long run.
            Application.DoEvents()

            If Not isNet Then
                ' ActiveX components are unregistered while the file still exists. The second
                ' argument tells the unregistering routine whether the file is an .exe.
                If IsActiveXComponent(FileInfo.Name) Then
                    UnregisterActiveXComponent(FileInfo.FullName, (FileInfo.Extension.ToUpper = ".EXE"))
                End If
            End If

            DestinationFilePath = FileInfo.FullName
            If File.Exists(DestinationFilePath) Then

                ' The setup executable named after LabelApplicazione is never deleted.
                If UCase(FileInfo.Name) <> UCase(LabelApplicazione & " SETUP.EXE") Then

                    acl = System.IO.File.GetAccessControl(DestinationFilePath)
                    acl.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(System.Environment.UserName, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.AccessControlType.Allow))
                    File.SetAccessControl(DestinationFilePath, acl)

                    File.SetAttributes(DestinationFilePath, IO.FileAttributes.Normal)
                    File.Delete(FileInfo.FullName)
                    ' Deletion is confirmed by checking the path again, because under Resume Next
                    ' a failed Delete raises nothing visible. Err.Description is appended to the
                    ' message when it is set.
                    If File.Exists(DestinationFilePath) Then
                        ErroriInstallazione = True
                        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & DestinationFilePath & " non eliminato" & IIf(Err.Description & "" <> "", ": " & Err.Description, ".")
                    End If
                End If
            End If

            If StopExecution Then
                Exit Sub
            End If

            DirCurNumFiles = DirCurNumFiles + 1

            ' The bar counts down: with DirNumFiles 20, the fifth file sets 100 - 5/20*100 = 75. A
            ' result outside the bar's range raises an error that Resume Next skips, leaving the
            ' bar unchanged.
            mMainForm.Bar_Progress.Value = 100 - ((DirCurNumFiles / DirNumFiles) * 100)

        Next

        'Ciclo su directories
        For Each SubDirInfo In DirInfo.GetDirectories
            ' Subfolders are processed with isNet left at False, so even under NET they take the
            ' ActiveX path instead of TLB unregistration.
            Call UninstallDirectory(SubDirInfo.FullName)
        Next

        FileInfo = Nothing
        DirInfo = Nothing
        SubDirInfo = Nothing


    End Sub

    ''' <summary>
    ''' Empties the Runtime folder. A plain delete is tried first, and the access-rule and attribute
    ''' forcing is used only when the file survives. Unlike UninstallDirectory, this also deletes
    ''' .ini files; subfolders go through UninstallDirectory and so keep theirs.
    ''' </summary>
    Friend Sub UninstallDirectoryRuntime(ByRef DestinationDirectoryPath As String)
        Dim DirInfo As IO.DirectoryInfo
        Dim FileInfo As IO.FileInfo
        Dim DestinationFilePath As String

        Dim SubDirInfo As IO.DirectoryInfo
        Dim acl As System.Security.AccessControl.FileSecurity

        On Error Resume Next

        DirInfo = New IO.DirectoryInfo(DestinationDirectoryPath)

        'Ciclo su files
        For Each FileInfo In DirInfo.GetFiles

            'Aggiorna label progresso function
            mMainForm.Lbl_InCorso.Text = "Eliminazione file " & FileInfo.Name

            Application.DoEvents()

            DestinationFilePath = FileInfo.FullName

            ' The forcing steps below run only when the file survives this first attempt.
            File.Delete(DestinationFilePath)
            If File.Exists(DestinationFilePath) Then

                'Errore di cancellazione... tento di forzare....

                acl = System.IO.File.GetAccessControl(DestinationFilePath)
                acl.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(System.Environment.UserName, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.AccessControlType.Allow))
                File.SetAccessControl(DestinationFilePath, acl)

                File.SetAttributes(DestinationFilePath, IO.FileAttributes.Normal)
                File.Delete(DestinationFilePath)

                'Forse non ci devo riuscire... controlla se il file è ancora lì...
                If File.Exists(DestinationFilePath) Then
                    ErroriInstallazione = True
                    mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & DestinationFilePath & " non eliminato." & vbCrLf
                End If

            End If

            If StopExecution Then
                Exit Sub
            End If

            DirCurNumFiles = DirCurNumFiles + 1

            mMainForm.Bar_Progress.Value = 100 - ((DirCurNumFiles / DirNumFiles) * 100)

        Next

        'Ciclo su directories
        For Each SubDirInfo In DirInfo.GetDirectories
            Call UninstallDirectory(SubDirInfo.FullName)
        Next

        FileInfo = Nothing
        DirInfo = Nothing
        SubDirInfo = Nothing

    End Sub


    ''' <summary>
    ''' Copies the CRUFL files and the two batch files from the given folder into CrystalDirectory
    ''' through UpgradeFile. Inside this method, SourceDirectory means the parameter, not the
    ''' install source path used elsewhere in the class.
    ''' </summary>
    Friend Sub UpgradeCRUFL(ByRef SourceDirectory As IO.DirectoryInfo)
        Dim FileInfo As IO.FileInfo
        Dim SourceFilePath As String
        Dim DestinationFilePath As String


        On Error GoTo ERR_SETUP

        'Aggiungi alla dimensione del crufl i due batch

        For Each FileInfo In SourceDirectory.GetFiles
            If UCase(Left(FileInfo.Name, 5)) = "CRUFL" Then
                ' DirNumFiles is added to, not reset, so any count a caller set beforehand remains
                ' part of the total.
                DirNumFiles = DirNumFiles + 1
            End If
        Next

        ' With three CRUFL files and DirNumFiles starting at zero, the total becomes 5, so each
        ' copied file moves the bar by 20.
        DirNumFiles = DirNumFiles + 2

        DirCurNumFiles = 0

        For Each FileInfo In SourceDirectory.GetFiles
            SourceFilePath = FileInfo.FullName

            ' DEREGCRUFL.BAT and AGGCRUFL.BAT do not start with CRUFL, so they are matched by full
            ' name. All other files in the folder are ignored.
            If UCase(Left(FileInfo.Name, 5)) = "CRUFL" Or UCase(FileInfo.Name) = "DEREGCRUFL.BAT" Or UCase(FileInfo.Name) = "AGGCRUFL.BAT" Then

                DestinationFilePath = CrystalDirectory & "\" & FileInfo.Name

                Call UpgradeFile(FileInfo.FullName, DestinationFilePath)

                If StopExecution Then
                    Exit Sub
                End If

                ' Only the progress update runs under Resume Next. The handler is restored right
                ' after, so later errors still reach the message box.
                On Error Resume Next

                DirCurNumFiles = DirCurNumFiles + 1

                mMainForm.Bar_Progress.Value = (DirCurNumFiles / DirNumFiles) * 100

                On Error GoTo ERR_SETUP

            End If
        Next


        ' Set to full at the end, whatever ratio the loop reached.
        mMainForm.Bar_Progress.Value = 100

        Exit Sub

ERR_SETUP:
        ' Unlike most routines in this class, errors here are shown in a message box instead of
        ' being added to the error text box.
        MsgBox("Errore n. " & Err.Number & " " & Err.Description & ". " & "UpgradeCRUFL", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
    End Sub
    ''' <summary>
    ''' Unregisters and deletes the CRUFL files in WindowsDirectory()\Crystal, forcing deletion when
    ''' needed. Other files in that folder are left alone.
    ''' </summary>
    Friend Sub UninstallCRUFL()
        Dim DirInfo As IO.DirectoryInfo
        Dim FileInfo As IO.FileInfo

        Dim DestinationFilePath As String

        Dim acl As System.Security.AccessControl.FileSecurity

        On Error Resume Next


        mMainForm.Lbl_InCorso.Text = "Rimozione CRUFL in corso..."

        Application.DoEvents()


        DirCurNumFiles = 0

        ' This path is built from WindowsDirectory(), not from CrystalDirectory, which
        ' UpgradeCRUFL writes to.
        DirInfo = New IO.DirectoryInfo(WindowsDirectory() & "\Crystal")
        If DirInfo Is Nothing Then
            Exit Sub
        End If

        'Ciclo su files
        For Each FileInfo In DirInfo.GetFiles

            If UCase(Left(FileInfo.Name, 5)) <> "CRUFL" Then
                Continue For
            End If

            'Aggiorna label progresso function
            mMainForm.Lbl_InCorso.Text = "Eliminazione file " & FileInfo.Name

            Application.DoEvents()

            DestinationFilePath = FileInfo.FullName
            ' Unregistration comes before deletion, while the component's file still exists.
            UnregisterActiveXComponent(DestinationFilePath, (FileInfo.Extension.ToUpper = ".EXE"))

            File.Delete(FileInfo.FullName)

            If File.Exists(DestinationFilePath) Then

                acl = System.IO.File.GetAccessControl(DestinationFilePath)
                acl.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(System.Environment.UserName, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.AccessControlType.Allow))
                File.SetAccessControl(DestinationFilePath, acl)

                File.SetAttributes(DestinationFilePath, IO.FileAttributes.Normal)
                File.Delete(DestinationFilePath)

                If File.Exists(DestinationFilePath) Then

                    ErroriInstallazione = True
                    mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & DestinationFilePath & " non eliminato." & vbCrLf

                End If
            End If

            If StopExecution Then
                Exit Sub
            End If

            DirCurNumFiles = DirCurNumFiles + 1
            ' The count-down divides by a fixed 6 rather than by DirNumFiles, which this method
            ' never sets. For example, after three files the bar shows 100 - 3/6*100 = 50.
            mMainForm.Bar_Progress.Value = 100 - ((DirCurNumFiles / 6) * 100)

        Next

        ' Clears any error left by the Resume Next steps, so the caller does not find it in Err.
        Err.Clear()


    End Sub

    ''' <summary>
    ''' Recursively copies a source tree into the destination through UpgradeFile, creating folders
    ''' as needed. For SubModule NET, DLLs that have a .tlb in the destination are unregistered
    ''' before any file is replaced and registered again once the folder's files are in place.
    ''' DirCurNumFiles grows across the whole recursion, while DirNumFiles must already hold the
    ''' caller's total.
    ''' </summary>
    Friend Sub UpgradeDirectory(ByRef SourceDirectoryPath As String, ByRef DestinationDirectoryPath As String, ByVal SubModule As String)
        Dim DirInfoOri As IO.DirectoryInfo
        Dim DirectoryInfoDest As IO.DirectoryInfo

        Dim FileInfo As IO.FileInfo
        Dim FileInfoDest As IO.FileInfo

        Dim SourceFilePath As String
        Dim DestinationFilePath As String

        Dim SubDirInfoOri As IO.DirectoryInfo
        Dim SubDirInfoDest As IO.DirectoryInfo
        Dim DestinazioneSubDir As String

        Dim isNet As Boolean = (SubModule = "NET")

        On Error GoTo ERR_SETUP

        'Crea la directory destinazione se non esiste 
        DirectoryInfoDest = CreatePath(DestinationDirectoryPath)
        ' CreatePath returning Nothing means the folder could not be created; nothing is copied
        ' and the error is logged.
        If DirectoryInfoDest Is Nothing Then
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Directory " & DestinationDirectoryPath & " non creata." & vbCrLf
            ErroriInstallazione = True
            Exit Sub
        End If

        If Not Directory.Exists(SourceDirectoryPath) Then
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Directory " & SourceDirectoryPath & " non trovata o non raggiungibile." & vbCrLf
            ErroriInstallazione = True
            Exit Sub
        End If

        'Ottiene informazione della directory NULLA sse non esiste
        DirInfoOri = New IO.DirectoryInfo(SourceDirectoryPath)
        If DirInfoOri Is Nothing Then
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Directory " & SourceDirectoryPath & " non trovata o non raggiungibile." & vbCrLf
            ErroriInstallazione = True
            Exit Sub
            'sse ho un errore è perché la directory non esiste... quindi esco
        End If

        ' The old DLLs are unregistered before they are overwritten. The folder is scanned again
        ' after the copy to register the new ones, including any TLB the copy has just added.
        If isNet Then
            For Each FileInfoDest In DirectoryInfoDest.GetFiles
                If FileInfoDest.Extension.ToUpper = ".TLB" Then
                    DllUnregisterServer(DestinationDirectoryPath & "\" & Path.GetFileNameWithoutExtension(FileInfoDest.FullName) & ".dll")
                End If
            Next
        End If

        'Ciclo su files
        For Each FileInfo In DirInfoOri.GetFiles

            SourceFilePath = FileInfo.FullName
            DestinationFilePath = DirectoryInfoDest.FullName & "\" & FileInfo.Name

            Call UpgradeFile(SourceFilePath, DestinationFilePath, isNet)

            If StopExecution Then
                Exit Sub
            End If

            ' Errors in the progress update, such as a zero DirNumFiles or a ratio past 100, are
            ' cleared and ignored; the copy handler is then restored for the next file.
            On Error Resume Next

            DirCurNumFiles = DirCurNumFiles + 1
            mMainForm.Bar_Progress.Value = (DirCurNumFiles / DirNumFiles) * 100

            Err.Clear()

            On Error GoTo ERR_SETUP

        Next

        If isNet Then
            For Each FileInfoDest In DirectoryInfoDest.GetFiles
                If FileInfoDest.Extension.ToUpper = ".TLB" Then
                    DllRegisterServer(DestinationDirectoryPath & "\" & Path.GetFileNameWithoutExtension(FileInfoDest.FullName) & ".dll")
                End If
            Next
        End If


        ' From here, failures inside a subfolder go to ERR_SUB, which names that subfolder in the
        ' message. The recursion passes the same SubModule down, so nested NET folders also get
        ' the TLB handling.
        On Error GoTo ERR_SUB
        'Ciclo su directories
        For Each SubDirInfoOri In DirInfoOri.GetDirectories
            DestinazioneSubDir = DirectoryInfoDest.FullName & "\" & SubDirInfoOri.Name
            Call UpgradeDirectory(SubDirInfoOri.FullName, DestinazioneSubDir, SubModule)
        Next


        DirInfoOri = Nothing
        DirectoryInfoDest = Nothing
        FileInfo = Nothing
        FileInfoDest = Nothing
        SubDirInfoOri = Nothing
        SubDirInfoDest = Nothing

        Exit Sub

ERR_SETUP:
        ShowError(Err, "UpgradeDirectory")
        Exit Sub

ERR_SUB:

        ' SubDirInfoOri still refers to the subfolder being processed when the error surfaced.
        ShowError(Err, "UpgradeSubDirectory: " & SubDirInfoOri.Name)


    End Sub

    ''' <summary>
    ''' Extracts SourceZipFilePath into DestinationDirectoryPath entry by entry through UpgradeFileZip,
    ''' with the same rules as UpgradeDirectory for the folder of the module SubModule.
    ''' </summary>
    Friend Sub UpgradeDirectoryZip(ByRef SourceZipFilePath As String, ByRef DestinationDirectoryPath As String, ByVal SubModule As String)
        Dim DirectoryInfoDest As IO.DirectoryInfo
        Dim FileInfoDest As IO.FileInfo
        Dim isNet As Boolean = (SubModule = "NET")

        On Error GoTo ERR_SETUP

        ' A missing archive is logged and the folder skipped. The destination is created only
        ' after the archive is known to exist.
        If Not File.Exists(SourceZipFilePath) Then
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & SourceZipFilePath & " non trovato o non raggiungibile." & vbCrLf
            ErroriInstallazione = True
            Exit Sub
        End If

        DirectoryInfoDest = CreatePath(DestinationDirectoryPath)
        If DirectoryInfoDest Is Nothing Then
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Directory " & DestinationDirectoryPath & " non creata." & vbCrLf
            ErroriInstallazione = True
            Exit Sub
        End If

        ZipManager = ZipFile.Read(SourceZipFilePath)
        ' Entries are added to the running total when each archive is opened, so a module built
        ' from several archives grows its total step by step.
        DirNumFiles = DirNumFiles + ZipManager.Count
        ' An archive with no entries is logged as damaged. Processing still continues, but the
        ' loop then does nothing.
        If ZipManager.Count = 0 Then
            ErroriInstallazione = True
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & SourceZipFilePath & " danneggiato(estratti 0 files)." & vbCrLf
        End If

        If isNet Then
            For Each FileInfoDest In DirectoryInfoDest.GetFiles
                If FileInfoDest.Extension.ToUpper = ".TLB" Then
                    DllUnregisterServer(DestinationDirectoryPath & "\" & Path.GetFileNameWithoutExtension(FileInfoDest.FullName) & ".dll")
                End If
            Next
        End If

        For Each CurFileEntry As ZipEntry In ZipManager
            ' Entries with an empty name are skipped but still counted as progress.
            If CurFileEntry.FileName <> "" Then UpgradeFileZip(CurFileEntry, DestinationDirectoryPath, isNet)
            If StopExecution Then
                ' The archive is disposed before leaving, so the zip file is not held open after a
                ' stop.
                ZipManager.Dispose()
                Exit Sub
            End If
            On Error Resume Next
            DirCurNumFiles = DirCurNumFiles + 1
            mMainForm.Bar_Progress.Value = (DirCurNumFiles / DirNumFiles) * 100
            Err.Clear()
            On Error GoTo ERR_SETUP
        Next
        ZipManager.Dispose()

        If isNet Then
            For Each FileInfoDest In DirectoryInfoDest.GetFiles
                If FileInfoDest.Extension.ToUpper = ".TLB" Then
                    DllRegisterServer(DestinationDirectoryPath & "\" & Path.GetFileNameWithoutExtension(FileInfoDest.FullName) & ".dll")
                End If
            Next
        End If
        Exit Sub

ERR_SETUP:
        ' The handler releases the archive if it was opened before the failure.
        If ZipManager IsNot Nothing Then ZipManager.Dispose()
        ShowError(Err, "UpgradeDirectoryZip")
    End Sub
    ''' <summary>
    ''' Copies only the files missing at the destination and leaves existing ones as they are, so
    ''' modified runtime files survive an update. Subfolders of the source are not visited.
    ''' </summary>
    Friend Sub UpgradeDirectoryRuntime(ByRef SourceDirectoryPath As String, ByRef DestinationDirectoryPath As String)
        Dim DirInfoOri As IO.DirectoryInfo
        Dim DirectoryInfoDest As IO.DirectoryInfo

        Dim FileInfo As IO.FileInfo
        Dim FileInfoDest As IO.FileInfo

        Dim SourceFilePath As String
        Dim DestinationFilePath As String

        Dim SubDirInfoOri As IO.DirectoryInfo
        Dim SubDirInfoDest As IO.DirectoryInfo
        Dim DestinazioneSubDir As String

        On Error GoTo ERR_SETUP

        'Crea la directory destinazione se non esiste 
        DirectoryInfoDest = CreatePath(DestinationDirectoryPath)
        If DirectoryInfoDest Is Nothing Then
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Directory " & DestinationDirectoryPath & " non creata." & vbCrLf
            ErroriInstallazione = True
            Exit Sub
        End If

        If Not Directory.Exists(SourceDirectoryPath) Then
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Directory " & SourceDirectoryPath & " non trovata o non raggiungibile." & vbCrLf
            ErroriInstallazione = True
            Exit Sub
        End If

        'Ottiene informazione della directory NULLA sse non esiste

        DirInfoOri = New IO.DirectoryInfo(SourceDirectoryPath)


        If DirInfoOri Is Nothing Then
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Directory " & SourceDirectoryPath & " non trovata o non raggiungibile." & vbCrLf
            ErroriInstallazione = True
            Exit Sub
            'sse ho un errore è perché la directory non esiste... quindi esco
        End If


        'Ciclo su files
        For Each FileInfo In DirInfoOri.GetFiles
            SourceFilePath = FileInfo.FullName
            DestinationFilePath = DirectoryInfoDest.FullName & "\" & FileInfo.Name

            ' Existing files are never compared or overwritten. The overwrite flag matters only if
            ' the file appears between the check and the copy.
            If File.Exists(DestinationFilePath) = False Then
                File.Copy(SourceFilePath, DestinationFilePath, True)
            End If

            If StopExecution Then
                Exit Sub
            End If

            DirCurNumFiles = DirCurNumFiles + 1
            mMainForm.Bar_Progress.Value = (DirCurNumFiles / DirNumFiles) * 100

        Next

        DirInfoOri = Nothing
        DirectoryInfoDest = Nothing
        FileInfo = Nothing
        FileInfoDest = Nothing
        SubDirInfoOri = Nothing
        SubDirInfoDest = Nothing

        Exit Sub

ERR_SETUP:
        ShowError(Err, "UpgradeDirectoryRuntime")

    End Sub

    ''' <summary>
    ''' Copies one file unless its extension is INI, OCA, LIB or EXP, or it is the setup executable.
    ''' A missing destination is always copied; an existing one is replaced only when the timestamps
    ''' differ. After a copy, ActiveX files are registered (outside .NET mode) and VBL files go to
    ''' RegisterVBL. Each phase has its own handler, which logs and then either resumes or ends the
    ''' call.
    ''' </summary>
    Private Sub UpgradeFile(ByVal SourceFilePath As String, ByVal DestinationFilePath As String, Optional ByVal isNet As Boolean = False)
        Dim FileInfoOri As IO.FileInfo
        Dim FileInfoDest As IO.FileInfo
        Dim fileChanged As Boolean

        Err.Clear()

        On Error GoTo ERR_SETUP
        FileInfoOri = New IO.FileInfo(SourceFilePath)

        If FileInfoOri Is Nothing Then
            ErroriInstallazione = True
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & SourceFilePath & " non copiato."
            Exit Sub
        End If

        mMainForm.Lbl_InCorso.Text = "Aggiornamento file " & FileInfoOri.Name
        Application.DoEvents()


        ' Under Option Compare Text a file ending in .ini in any letter case stops here, as do the
        ' other listed extensions.
        Select Case GetFileExtension(FileInfoOri.Name)
            Case "INI"
                Exit Sub
            Case "OCA", "LIB"
                Exit Sub
            Case "EXP"
                Exit Sub
            Case Else
                On Error GoTo ERR_SETUP_2
                ' The setup executable is matched by LabelApplicazione plus SETUP.EXE and is never
                ' overwritten. An error while building that name goes to ERR_SETUP_2.
                If UCase(FileInfoOri.Name) = UCase(LabelApplicazione & " SETUP.EXE") Then
                    Exit Sub
                End If

        End Select

        On Error GoTo ERR_SETUP_3

        If Not File.Exists(DestinationFilePath) Then

            File.Copy(SourceFilePath, DestinationFilePath, True)

        Else

            FileInfoDest = New IO.FileInfo(DestinationFilePath)

            ' Any difference in LastWriteTime counts as a change, so a destination newer than the
            ' source is also replaced; only an identical timestamp skips the file. File.Copy keeps
            ' the source's write time, so after a copy the two match and the next run skips the
            ' file.
            Select Case (FileInfoOri.LastWriteTime)
                Case Is > FileInfoDest.LastWriteTime
                    fileChanged = True
                Case Is < FileInfoDest.LastWriteTime
                    fileChanged = True
                Case Is = FileInfoDest.LastWriteTime
                    fileChanged = False
            End Select

            ' From here, ERR_SETUP_4 judges any failure: if the destination is still older than
            ' the source the update is logged as failed; otherwise the step counts as done and
            ' execution resumes.
            On Error GoTo ERR_SETUP_4

            If fileChanged = True Then

                If Not isNet Then
                    If IsActiveXComponent(FileInfoDest.Name) Then
                        UnregisterActiveXComponent(FileInfoDest.FullName, (FileInfoDest.Extension.ToUpper = ".EXE"))
                    End If

                    ' Setting only Archive clears the read-only, hidden and system flags, so the
                    ' overwrite is not refused. In .NET mode the attributes are left alone.
                    FileInfoDest.Attributes = IO.FileAttributes.Archive
                End If

                File.Copy(SourceFilePath, DestinationFilePath, True)
            Else
                Exit Sub
            End If

        End If

        FileInfoDest = New IO.FileInfo(DestinationFilePath)

        If isNet Then
        Else
            ' Registration uses the destination copy. FabiusRegister then calls the extra entry
            ' point for the two OCX files it knows, and the method returns without reaching the
            ' VBL check.
            If IsActiveXComponent(FileInfoOri.Name) Then
                RegisterActiveXComponent(DestinationFilePath, (FileInfoDest.Extension.ToUpper = ".EXE"))
                FabiusRegister(FileInfoOri.Name)
                Exit Sub
            End If
        End If

        If GetFileExtension(FileInfoOri.Name) = "VBL" Then
            RegisterVBL(FileInfoDest.FullName)
            Exit Sub
        End If


        FileInfoOri = Nothing
        FileInfoDest = Nothing

        Exit Sub
ERR_SETUP:
        On Error Resume Next

        ErroriInstallazione = True
        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Errori nella scrittura del file " & DestinationFilePath & vbCrLf

        Resume Next

ERR_SETUP_2:
        On Error Resume Next

        ErroriInstallazione = True
        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Errore nell'aggiornamento del file " & LabelApplicazione & " Setup" & vbCrLf

        Resume Next

ERR_SETUP_3:
        On Error Resume Next

        ' A copy error is ignored when the destination file exists afterwards; only a missing file
        ' is reported, and then the call ends.
        If Not File.Exists(DestinationFilePath) Then
            ErroriInstallazione = True
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & DestinationFilePath & " non copiato." & vbCrLf
        Else
            Resume Next
        End If

        Exit Sub

ERR_SETUP_4:
        On Error Resume Next

        ' Compared again after the failure: a destination that is no longer older than the source
        ' is accepted and execution resumes.
        If FileInfoDest.LastWriteTime < FileInfoOri.LastWriteTime Then
            ErroriInstallazione = True
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & DestinationFilePath & " non aggiornato." & vbCrLf
        Else
            Resume Next
        End If

    End Sub


    ''' <summary>
    ''' For the two known OCX names, switches the current directory to the install's COGE\EXE folder
    ''' and calls the library's own DllRegisterServer; any other name does nothing. A non-zero
    ''' result shows a warning but does not set ErroriInstallazione.
    ''' </summary>
    Private Sub FabiusRegister(ByVal NomeFile As String)

        Select Case UCase(NomeFile)
            Case "CGUO_REGMOVCONTOCX_VAL.OCX"

                ' The Declare statements name each OCX by bare file name, so the current directory
                ' must contain it for the load to find this copy. ChDir changes the directory for
                ' the whole process.
                ChDir(DestinationDirectory & "\COGE\EXE")
                If DllRegisterServerVAL() <> ERROR_SUCCESS Then
                    MsgBox("Errore in registrazione OCX: " & NomeFile, MsgBoxStyle.Exclamation, LabelApplicazione & " Setup")
                Else
                End If

            Case "CGUO_REGMOVCONTOCX.OCX"

                ChDir(DestinationDirectory & "\COGE\EXE")
                If DllRegisterServerEURO() <> ERROR_SUCCESS Then
                    MsgBox("Errore in registrazione OCX: " & NomeFile, MsgBoxStyle.Exclamation, LabelApplicazione & " Setup")
                Else
                End If

            Case Else

        End Select

    End Sub
    ''' <summary>
    ''' Extracts one archive entry into the destination folder from the open ZipManager, with the
    ''' same skips and registration steps as UpgradeFile. The entry name, which may include a
    ''' relative subpath, is appended to the destination folder to locate the existing file.
    ''' </summary>
    Private Sub UpgradeFileZip(ByVal FileOri As Ionic.Zip.ZipEntry, ByVal DestinationDirectoryPath As String, Optional ByVal isNet As Boolean = False)
        Dim myFileUnzipOri As String = FileOri.FileName
        ' The entry's modification time is captured here so it can be compared with the file on
        ' disk.
        Dim myDtUnzipOri As Date = FileOri.LastModified

        Dim FileInfoDest As IO.FileInfo
        Dim myDtUnzipDest As Date
        Dim fileChanged As Boolean
        Dim DestinationFilePath As String


        ' Holds only the single entry name added below, so each loop over it extracts just that
        ' one entry.
        Dim toExtract As New Collection


        Err.Clear()
        On Error GoTo ERR_SETUP_5

        mMainForm.Lbl_InCorso.Text = "Aggiornamento file " & myFileUnzipOri
        Application.DoEvents()


        ' Same skip list as UpgradeFile. The setup executable is not excluded here.
        Select Case GetFileExtension(myFileUnzipOri)
            Case "INI"
                Exit Sub

            Case "OCA", "LIB"
                Exit Sub
            Case "EXP"
                Exit Sub
        End Select

        DestinationFilePath = DestinationDirectoryPath & "\" & myFileUnzipOri

        toExtract.Add(myFileUnzipOri)

        On Error GoTo ERR_SETUP_3

        ' A missing destination is extracted directly. Extract recreates the entry's relative path
        ' under the destination folder.
        If File.Exists(DestinationFilePath) = False Then

            For Each fileInTransit As String In toExtract
                ' The entry is fetched again by name from ZipManager rather than taken from
                ' FileOri. Both refer to the same archive while UpgradeDirectoryZip keeps it open.
                Dim zipit As ZipEntry = ZipManager.Item(fileInTransit)
                zipit.Extract(DestinationDirectoryPath)
            Next

        Else

            FileInfoDest = New IO.FileInfo(DestinationFilePath)
            myDtUnzipDest = FileInfoDest.LastWriteTime

            ' Only the formatted text is compared. The format keeps day, month, year, minutes and
            ' seconds but not the hour, so two times a whole number of hours apart on the same day
            ' count as unchanged and the entry is skipped. Any other difference, older or newer,
            ' causes extraction.
            fileChanged = (myDtUnzipOri.ToString("d/MM/yyyy mm:ss") <> myDtUnzipDest.ToString("d/MM/yyyy mm:ss"))


            On Error GoTo ERR_SETUP_accident

            If fileChanged = True Then
                ' Outside .NET mode, an existing ActiveX file is unregistered before it is
                ' replaced. A failure there logs the file as not unregistered and ends the call
                ' without extracting.
                If Not isNet Then
                    If IsActiveXComponent(FileInfoDest.Name) Then
                        UnregisterActiveXComponent(FileInfoDest.FullName, (FileInfoDest.Extension.ToUpper = ".EXE"))
                    End If
                End If

                On Error GoTo ERR_SETUP_4
                ' Resets the destination's attributes so a read-only file can be overwritten. A
                ' failure here logs the file as not updated and ends the call.
                FileInfoDest.Attributes = IO.FileAttributes.Archive

                For Each fileInTransit As String In toExtract
                    On Error GoTo ERR_EXTRACT
                    ' OverwriteSilently replaces the existing file without prompting.
                    ZipManager.Item(fileInTransit).Extract(DestinationDirectoryPath, ExtractExistingFileAction.OverwriteSilently)
                    Continue For

ERR_EXTRACT:
                    Err.Clear()
                    On Error Resume Next
                    ErroriInstallazione = True
                    mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & DestinationFilePath & " non aggiornato." & vbCrLf
                    ' Any file named like the target with .tmp or .PendingOverwrite appended is
                    ' deleted, so a failed extraction leaves none of them in the install folder.
                    Dim filetmp As String() = {".tmp", ".PendingOverwrite"}
                    For Each ext As String In filetmp
                        Dim app2 As String = DestinationFilePath & ext
                        If File.Exists(app2) Then File.Delete(app2)
                    Next

                Next

            Else
                Exit Sub
            End If

        End If

        ' A failure while registering is logged as not registered and ends the call.
        On Error GoTo ERR_SUB_2
        FileInfoDest = New IO.FileInfo(DestinationFilePath)

        If isNet Then
        Else
            If IsActiveXComponent(myFileUnzipOri) Then
                RegisterActiveXComponent(DestinationFilePath, (FileInfoDest.Extension.ToUpper = ".EXE"))
                FabiusRegister(myFileUnzipOri)
                Exit Sub
            End If
        End If

        If GetFileExtension(myFileUnzipOri) = "VBL" Then
            RegisterVBL(FileInfoDest.FullName)
            Exit Sub
        End If

        FileInfoDest = Nothing

        Exit Sub
ERR_SETUP_5:
        On Error Resume Next
        ErroriInstallazione = True
        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Errori nella scrittura del file " & DestinationFilePath & vbCrLf

        Resume Next

ERR_SETUP:
        On Error Resume Next

        ErroriInstallazione = True
        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "Errore nell'aggiornamento del file " & LabelApplicazione & " Setup" & vbCrLf

        Resume Next

ERR_SETUP_3:
        On Error Resume Next

        If Not File.Exists(DestinationFilePath) Then
            ErroriInstallazione = True
            mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & DestinationFilePath & " non copiato." & vbCrLf
        Else
            Resume Next
        End If

        Exit Sub

ERR_SETUP_4:
        On Error Resume Next

        ErroriInstallazione = True
        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & DestinationFilePath & " non aggiornato." & vbCrLf

        Exit Sub

ERR_SETUP_accident:
        On Error Resume Next

        ErroriInstallazione = True
        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & DestinationFilePath & " non deregistrato." & vbCrLf

        Exit Sub

ERR_SUB_2:
        On Error Resume Next

        ErroriInstallazione = True
        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & DestinationFilePath & " non registrato." & vbCrLf

    End Sub

    ''' <summary>
    ''' Copies every file in CrystalDirectory into WindowsDirectory()\system32, overwriting existing
    ''' copies, except CRUFL files and .bat files. Skipped files still advance the bar, so it
    ''' reaches 100 once all files have been seen. Errors are suppressed, so a file that cannot be
    ''' copied is passed over silently.
    ''' </summary>
    Friend Sub CopyDLLSystem32()
        Dim DirInfoOri As IO.DirectoryInfo
        Dim DirInfoDest As IO.DirectoryInfo
        Dim FileInfo As IO.FileInfo
        Dim SourceFilePath As String
        Dim MyCount As Int16

        On Error Resume Next


        If IO.Directory.Exists(CrystalDirectory) Then
            DirInfoOri = New IO.DirectoryInfo(CrystalDirectory)
        End If

        ' If the folder is missing, DirInfoOri stays Nothing and the message box ends the method.
        If DirInfoOri Is Nothing Then
            MsgBox("Cartella 'Crystal' non trovata o non accessibile", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
            Exit Sub
        End If

        Dim j As Int16 = DirInfoOri.GetFiles.Length

        DirInfoDest = New IO.DirectoryInfo(WindowsDirectory() & "\system32")

        DirNumFiles = GetDirectoryFileCount(DirInfoOri.FullName, False)

        'Ciclo su files
        For Each FileInfo In DirInfoOri.GetFiles

            SourceFilePath = FileInfo.FullName

            If UCase(Left(FileInfo.Name, 5)) <> "CRUFL" And UCase(GetFileExtension(FileInfo.Name)) <> "BAT" Then

                mMainForm.lbl_AggSystem32.Text = FileInfo.Name
                ' Overwrite is on, so an existing system copy is replaced regardless of its date.
                File.Copy(SourceFilePath, DirInfoDest.FullName & "\" & FileInfo.Name, True)
            Else
                mMainForm.Lbl_InCorso.Text = ""
            End If

            MyCount = MyCount + 1
            ' With DirNumFiles 8, the second file sets the bar to 2/8*100 = 25.
            mMainForm.Bar_Progress.Value = (MyCount / DirNumFiles) * 100

        Next

        Err.Clear()

        Exit Sub

ERR_SETUP:

        ShowError(Err, "CopyDLLSystem32")

        Exit Sub

ERR_setup_2:
        On Error Resume Next

        mMainForm.Txt_ErroriInst.Text = mMainForm.Txt_ErroriInst.Text & "File " & SourceFilePath & " non copiato. " & Err.Description & vbCrLf

    End Sub


    ''' <summary>
    ''' Restores BackupPath as a new database named Database. It refuses when no connection can be
    ''' made or a database with that name already exists. The RESTORE text is parameterised for the
    ''' name, backup path and target file paths, while the logical file names it moves are fixed in
    ''' the statement.
    ''' </summary>
    Public Sub Restore_database(ByVal Workstation As String, ByVal Database As String, ByVal BackupName As String, ByVal BackupPath As String)

        Dim myCommand As System.Data.SqlClient.SqlCommand
        Dim MySQLstring As String

        On Error GoTo ERR_SETUP

        If Not OpenConnection(False, "") Then
            MsgBox("Non è possibile stabilire una connessione con SQL Server.", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
            Exit Sub
        End If

        If TestConnessioneDB(False, Database) Then
            MsgBox("Esiste già un database con lo stesso nome", MsgBoxStyle.Exclamation, LabelMsgboxApplicazione)
            Exit Sub
        End If

        MySQLstring = " RESTORE DATABASE @Database  "
        MySQLstring = MySQLstring & "     FROM  DISK = @BackupPath  "
        ' FILE = 1 selects the first backup set in the backup file.
        MySQLstring = MySQLstring & "     WITH  FILE = 1,   "
        ' MOVE places the backup's logical data and log files at the paths passed as @DataFile and
        ' @LogFile, instead of reusing the paths recorded in the backup.
        MySQLstring = MySQLstring & "     MOVE N'GAMMACQ_Data' TO @DataFile,   "

        MySQLstring = MySQLstring & "     MOVE N'GAMMACQ_Log' TO @LogFile,   "


        ' STATS = 10 makes the server send a progress message every ten percent.
        MySQLstring = MySQLstring & "     NOUNLOAD,  STATS = 10 "

        OpenConnection(False, "")
        myCommand = New System.Data.SqlClient.SqlCommand(MySQLstring, Gcon_Connect)
        myCommand.Parameters.AddWithValue("@Database", Database)
        myCommand.Parameters.AddWithValue("@BackupPath", BackupPath)
        myCommand.Parameters.AddWithValue("@DataFile", BackupDataPhysicalFile)
        myCommand.Parameters.AddWithValue("@LogFile", BackupLogPhysicalFile)
        ' Zero removes the command timeout, so a large restore is waited for however long it
        ' takes.
        myCommand.CommandTimeout = 0

        myCommand.ExecuteNonQuery()

        CloseConnection()

        MsgBox("Restore completato!", MsgBoxStyle.Information, LabelMsgboxApplicazione)

        ' After success, the form hides and resets the bar and re-enables the backup tab. On error
        ' these steps are skipped.
        mMainForm.Bar_Progress.Visible = False

        mMainForm.Enable_Tab_Backup()

        mMainForm.Bar_Progress.Value = 0

        Exit Sub

ERR_SETUP:
        ShowError(Err, "Restore_database")


    End Sub

    ''' <summary>
    ''' Releases the form references. Assigning Nothing through the write-only MainForm clears
    ''' mMainForm.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        On Error Resume Next
        MainForm = Nothing

        Frm_AskOpt = Nothing
    End Sub

    ''' <summary>
    ''' Adds one to IndicatoreUpgrade in Framework\exe\Landatia.ini and rewrites VersioneApp there.
    ''' Versions are handled as fixed-width text: 8 characters that must equal VERSIONE_SETUP, a dot
    ''' and a 4-digit counter, 13 characters in all. An 11-character value with a 2-digit counter is
    ''' widened to 4 digits.
    ''' </summary>
    Friend Sub AggiornaProgressivoInstallazione()

        Dim myCampoTemp

        On Error Resume Next

        ' IndicatoreUpgrade is read from the installed ini, not from the source one.
        myCampoTemp = ReadIniValue(DestinationDirectory & "\Framework\exe\Landatia.ini", "Setup", "IndicatoreUpgrade", False)

        ' A missing or blank value starts from 0, so the first run writes 1; a stored 41 becomes
        ' 42.
        If Trim("" & myCampoTemp) = "" Then
            myCampoTemp = 0
        Else
            myCampoTemp = CDec(myCampoTemp)
        End If

        WriteIniValue(DestinationDirectory & "\Framework\exe\Landatia.ini", "Setup", "IndicatoreUpgrade", CStr(myCampoTemp + 1))

        ' The branches differ in where VersioneApp is read: the source ini for automatic and
        ' network installs, the installed ini otherwise. The result is always written to the
        ' installed ini.
        If Authomatic = True Then

            myCampoTemp = ReadIniValue(SourceDirectory & "\Framework\exe\Landatia.ini", "Setup", "VersioneApp", False)

            ' Only the length is checked here. An 11-character value ending in 07 becomes
            ' VERSIONE_SETUP followed by .0007; a 13-character value is kept as read, even if its
            ' first 8 characters differ; any other length becomes VERSIONE_SETUP followed by
            ' .0000.
            If Len("" & myCampoTemp) = 11 Then
                myCampoTemp = VERSIONE_SETUP & ".00" & Right(myCampoTemp.ToString.Trim, 2)
            ElseIf Len("" & myCampoTemp) = 13 Then
            Else
                myCampoTemp = VERSIONE_SETUP & ".0000"
            End If

        ElseIf IsInstallazioneDaRete Then
            myCampoTemp = ReadIniValue(SourceDirectory & "\Framework\exe\Landatia.ini", "Setup", "VersioneApp", False)
            ' A blank value, or one from another setup version, restarts the counter at .0000. An
            ' 11-character current value is widened as in the automatic branch, and a 13-character
            ' current value is kept.
            If Trim("" & myCampoTemp) = "" OrElse Left(myCampoTemp.ToString, 8) <> VERSIONE_SETUP Then
                myCampoTemp = VERSIONE_SETUP & ".0000"
            Else
                If myCampoTemp.ToString.Trim.Length = 11 Then
                    myCampoTemp = VERSIONE_SETUP & ".00" & Right(myCampoTemp.ToString.Trim, 2)
                End If
            End If
        Else
            myCampoTemp = ReadIniValue(DestinationDirectory & "\Framework\exe\Landatia.ini", "Setup", "VersioneApp", False)
            If Trim("" & myCampoTemp) = "" OrElse Left(myCampoTemp.ToString, 8) <> VERSIONE_SETUP Then
                ' For a value from another version, a text comparison against the fixed threshold
                ' picks the counter start: at or below it gives .0100, above it gives .0000. A
                ' blank value sorts before the threshold and so also gets .0100.
                myCampoTemp = VERSIONE_SETUP & IIf(Left(myCampoTemp.ToString, 8) <= "07.00.01", ".0100", ".0000")
            Else
                If myCampoTemp.ToString.Trim.Length = 11 Then
                    ' The 2-digit counter is kept and prefixed with 01 or 00 by the same threshold
                    ' rule, e.g. 42 becomes .0142 or .0042.
                    myCampoTemp = VERSIONE_SETUP & IIf(Left(myCampoTemp.ToString, 8) <= "07.00.01", ".01", ".00") & Right(myCampoTemp.ToString.Trim, 2)
                Else
                    If Left(myCampoTemp.ToString, 8) = VERSIONE_SETUP Then
                        If VERSIONE_SETUP <= "07.00.01" Then
                            ' Substring(9) is the 4-digit counter. If it is below 0100, it is
                            ' moved into the 01 range keeping its last two digits, e.g. .0042
                            ' becomes .0142, while .0150 is left unchanged.
                            If myCampoTemp.ToString.Substring(9) < "0100" Then
                                myCampoTemp = VERSIONE_SETUP & ".01" & myCampoTemp.ToString.Substring(11)
                            End If
                        End If
                    End If
                End If
            End If
        End If

        WriteIniValue(DestinationDirectory & "\Framework\exe\Landatia.ini", "Setup", "VersioneApp", myCampoTemp)

    End Sub

    ''' <summary>
    ''' Reads every Moduli*.csv in the application folder, in the order the file system returns
    ''' them, using the system ANSI code page. Each line is label;folder1;folder2;flag, and the
    ''' fourth field must be numeric, so a header line would fail. With JALVOTRO_SPRINT, flags 0 and 2
    ''' are kept; otherwise 0 and 1. Keys run K1, K2 and so on across all files. With no match, or
    ''' after an error message, the result is Nothing.
    ''' </summary>
    Friend Function GetModuli() As Modulo()
        Dim arrayModuli As Modulo()
        Dim file As String
        Dim reader As System.IO.StreamReader
        Dim i As Short
        Dim arr As String()
        Dim str As String

        On Error GoTo ERR_SETUP

        ' Only the folder of the running application is searched.
        Dim path2 As String = My.Application.Info.DirectoryPath

        For Each file In IO.Directory.EnumerateFiles(path2, "Moduli*.csv")
            reader = New System.IO.StreamReader(file, System.Text.Encoding.Default)
            Do While Not reader.EndOfStream
                str = reader.ReadLine
                ' Split keeps empty fields, but an empty line or one with fewer than four fields
                ' fails on arr(3) and sends control to the handler, which ends the whole read.
                arr = Split(str, ";")
                If JALVOTRO_SPRINT Then
                    If CInt(arr(3)) = 0 Or CInt(arr(3)) = 2 Then
                        i += 1
                        ' ReDim Preserve grows the array by one element per kept line, so it holds
                        ' exactly the kept rows in reading order.
                        ReDim Preserve arrayModuli(0 To i - 1)
                        arrayModuli(i - 1).Chiave = "K" & CStr(i)
                        arrayModuli(i - 1).Label = arr(0)
                        arrayModuli(i - 1).Cartella1 = arr(1)
                        arrayModuli(i - 1).Cartella2 = arr(2)
                        arrayModuli(i - 1).IndApp = CInt(arr(3))
                    End If
                Else
                    If CShort(arr(3)) = 0 Or CShort(arr(3)) = 1 Then
                        i += 1
                        ReDim Preserve arrayModuli(0 To i - 1)
                        arrayModuli(i - 1).Chiave = "K" & CStr(i)
                        arrayModuli(i - 1).Label = arr(0)
                        arrayModuli(i - 1).Cartella1 = arr(1)
                        arrayModuli(i - 1).Cartella2 = arr(2)
                        arrayModuli(i - 1).IndApp = CShort(arr(3))
                    End If
                End If
            Loop
            ' Each reader is closed after its file. The error handler closes only the reader that
            ' was open when the failure happened.
            reader.Close()
        Next

        Return arrayModuli

ERR_SETUP:
        MsgBox("Errore n. " & Err.Number & " " & Err.Description & ". " & "GetModuli", MsgBoxStyle.Critical, LabelMsgboxApplicazione)
        If reader IsNot Nothing Then reader.Close()

    End Function

End Class
