Imports System.IO
Imports Xunit

''' <summary>The setup wizard (021, SETUP.exe) and the upgrade wizard (027, UPGRADE.exe).</summary>
Public Class WizardTests

    Private Shared ReadOnly SetupProgram As Reflection.Assembly = GetType(SETUP.cShellLink).Assembly
    Private Shared ReadOnly UpgradeProgram As Reflection.Assembly = GetType(UPGRADE.cShellLink).Assembly

    <Fact>
    Public Sub UpgradeWizardOpensOnTheWelcomePanel()
        ' As the README starts it: a window manager (openbox) activates the shown form, and the
        ' form's Activated handler opens the welcome panel.
        Dim ready As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Using wm As Process = Process.Start(New ProcessStartInfo("openbox", "--sm-disable --startup ""touch " & ready & """") With {.UseShellExecute = False})
            Try
                Wizard.PumpUntil(Function() File.Exists(ready))
                Using frm As Form = CType(Wizard.Create(UpgradeProgram, "UPGRADE.FRM_SETUP"), Form)
                    frm.Show()
                    Wizard.PumpUntil(Function() frm.Text.EndsWith("Upgrade "))
                    Assert.Equal("Jalvotro Enterprise Upgrade ", frm.Text)
                    Assert.Equal(0, CInt(Wizard.Field(frm, "PannelloCorrente")))
                End Using
            Finally
                wm.Kill()
                File.Delete(ready)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub UpgradeWizardRefusesAMissingFolderAndGoesBack()
        Dim messages As New List(Of String)
        Using frm As Form = CType(Wizard.Create(UpgradeProgram, "UPGRADE.FRM_SETUP"), Form)
            frm.Show()
            Wizard.Call(frm, "OnActivated", EventArgs.Empty)
            ' "Aggiornamento server" on the welcome panel.
            Wizard.Call(Wizard.Find(Of Label)(frm, "_Lbl_Install_0"), "OnClick", EventArgs.Empty)
            Assert.Equal(1, CInt(Wizard.Field(frm, "PannelloCorrente")))

            Dim missing As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            Wizard.Find(Of TextBox)(frm, "Txt_DirLocale").Text = missing
            Using Wizard.AnswerMessageBoxes(messages)
                Wizard.Find(Of Button)(frm, "Cmd_Avanti").PerformClick()
                Assert.Equal("La directory " & missing & " non esiste. " & vbCrLf & "Impossibile procedere.", Assert.Single(messages))
                Assert.Equal(1, CInt(Wizard.Field(frm, "PannelloCorrente")))

                ' Panel 8 lists the running programs: under Mono a process that ends meanwhile
                ' gives an error box, which is answered too.
                Wizard.Find(Of Button)(frm, "Cmd_Indietro").PerformClick()
            End Using
            Assert.Equal(8, CInt(Wizard.Field(frm, "PannelloCorrente")))
        End Using
    End Sub

    ''' <summary>
    ''' Opens the connection panel in server mode, answering any message box; gives the login, password and
    ''' server boxes and the messages.
    ''' </summary>
    Private Shared Function ConnectionPanel() As String()
        Dim messages As New List(Of String)
        Using frm As Form = CType(Wizard.Create(UpgradeProgram, "UPGRADE.FRM_SETUP"), Form)
            frm.Show()
            Wizard.Call(frm, "OnActivated", EventArgs.Empty)
            Wizard.Call(Wizard.Find(Of Label)(frm, "_Lbl_Install_0"), "OnClick", EventArgs.Empty)
            Dim activate As Reflection.MethodInfo = frm.GetType().GetMethod("ActivatePanel")
            Using Wizard.AnswerMessageBoxes(messages)
                activate.Invoke(frm, New Object() {[Enum].ToObject(activate.GetParameters()(0).ParameterType, 3)})
            End Using
            Return New String() {Wizard.Find(Of TextBox)(frm, "Txt_SaLogin").Text, Wizard.Find(Of TextBox)(frm, "Txt_SaPassword").Text,
                                 Wizard.Find(Of TextBox)(frm, "Txt_SaWorkstation").Text, String.Join("|", messages)}
        End Using
    End Function

    <Fact>
    Public Sub UpgradeConnectionPanelTakesOwnerAndServerFromLandatiaIni()
        ' The framework's INI file beside the program, as the setup writes it (the password encrypted).
        Dim ini As String = Path.Combine(Path.GetDirectoryName(UpgradeProgram.Location), "LANDATIA.INI")
        File.WriteAllText(ini, "[Datasource]" & vbCrLf & "DRIVER_name=Microsoft SQL Server 7/2000" & vbCrLf & "SERVER_name=SQLERP" & vbCrLf &
                               "[Database]" & vbCrLf & "Owner_name=erpowner" & vbCrLf & "Owner_pwd=Ue4PqZ1sK0w=" & vbCrLf)
        Try
            Assert.Equal(New String() {"erpowner", "Ue4PqZ1sK0w=", "SQLERP", ""}, ConnectionPanel())
        Finally
            File.Delete(ini)
        End Try
    End Sub

    <Fact>
    Public Sub UpgradeConnectionPanelFallsBackWithoutLandatiaIni()
        Assert.Equal(New String() {"sa", "", Environment.MachineName, ""}, ConnectionPanel())
    End Sub

    <Fact>
    Public Sub UpgradeEngineExtractsTheModulePackage()
        Dim root As String = Wizard.TempFolder()
        Try
            Using frm As Form = CType(Wizard.Create(UpgradeProgram, "UPGRADE.FRM_SETUP"), Form)
                Dim engine As Object = Wizard.Create(UpgradeProgram, "UPGRADE.CLS_ENGINE")
                Wizard.SetProperty(engine, "MainForm", frm)
                Dim target As String = Path.Combine(root, "CONTAB")
                Wizard.Call(engine, "UpgradeDirectoryZip", Wizard.MakePackage(root), target, False)
                Assert.Equal("programma", File.ReadAllText(Path.Combine(target, "EXE", "prog.exe")))
                Assert.Equal("report", File.ReadAllText(Path.Combine(target, "RPT", "report.rpt")))
            End Using
        Finally
            Directory.Delete(root, True)
        End Try
    End Sub

    <Fact>
    Public Sub SetupEngineExtractsTheModulePackage()
        Dim root As String = Wizard.TempFolder()
        Try
            Using frm As Form = CType(Wizard.Create(SetupProgram, "SETUP.FRM_SETUP"), Form)
                Dim engine As Object = Wizard.Create(SetupProgram, "SETUP.CLS_ENGINE")
                Wizard.SetProperty(engine, "MainForm", frm)
                Dim target As String = Path.Combine(root, "CONTAB")
                Wizard.Call(engine, "UpgradeDirectoryZip", Wizard.MakePackage(root), target, "EXE")
                Assert.Equal("programma", File.ReadAllText(Path.Combine(target, "EXE", "prog.exe")))
                Assert.Equal("report", File.ReadAllText(Path.Combine(target, "RPT", "report.rpt")))
            End Using
        Finally
            Directory.Delete(root, True)
        End Try
    End Sub

    <Fact>
    Public Sub SetupEngineReportsAMissingPackage()
        Dim root As String = Wizard.TempFolder()
        Try
            Using frm As Form = CType(Wizard.Create(SetupProgram, "SETUP.FRM_SETUP"), Form)
                Dim engine As Object = Wizard.Create(SetupProgram, "SETUP.CLS_ENGINE")
                Wizard.SetProperty(engine, "MainForm", frm)
                Wizard.Call(engine, "UpgradeDirectoryZip", Path.Combine(root, "NONE.zip"), Path.Combine(root, "NONE"), "EXE")
                Assert.Contains("NONE.zip non trovato", Wizard.Find(Of TextBox)(frm, "Txt_ErroriInst").Text)
            End Using
        Finally
            Directory.Delete(root, True)
        End Try
    End Sub

    <Fact>
    Public Sub SetupWizardReportsAnInstallThatStopped()
        ' No Ionic.Zip.dll beside the running program: the install stops before any module.
        Dim messages As New List(Of String)
        Dim errors As Reflection.FieldInfo = SetupProgram.GetType("SETUP.MDL_SETUP").GetField("ErroriInstallazione")
        Using frm As Form = CType(Wizard.Create(SetupProgram, "SETUP.FRM_SETUP"), Form)
            Dim engine As Object = Wizard.Create(SetupProgram, "SETUP.CLS_ENGINE")
            Wizard.SetProperty(engine, "MainForm", frm)
            frm.GetType().GetField("Engine", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(frm, engine)
            errors.SetValue(Nothing, False)
            Using Wizard.AnswerMessageBoxes(messages)
                Wizard.Call(frm, "Install", Array.CreateInstance(SetupProgram.GetType("SETUP.MDL_APIDEC+Modulo", True), 0))
            End Using
            Assert.Equal("Errore: 100 Libreria Ionic.Zip.dll non trovata in Install", Assert.Single(messages))
            Assert.True(CBool(errors.GetValue(Nothing)))
        End Using
    End Sub

    ''' <summary>The upgrade wizard in client mode, on the folder panel (1), answering any message box.</summary>
    Private Shared Function ClientFolderPanel(ByVal messages As List(Of String)) As Form
        Dim frm As Form = CType(Wizard.Create(UpgradeProgram, "UPGRADE.FRM_SETUP"), Form)
        frm.Show()
        Wizard.Call(frm, "OnActivated", EventArgs.Empty)
        Using Wizard.AnswerMessageBoxes(messages)
            ' "Aggiornamento client" on the welcome panel.
            Wizard.Call(Wizard.Find(Of Label)(frm, "_Lbl_Install_1"), "OnClick", EventArgs.Empty)
        End Using
        Assert.Equal(1, CInt(Wizard.Field(frm, "PannelloCorrente")))
        Return frm
    End Function

    <Fact>
    Public Sub UpgradeWizardGoesBackFromTheFolderPanelInClientMode()
        Dim messages As New List(Of String)
        Using frm As Form = ClientFolderPanel(messages)
            Using Wizard.AnswerMessageBoxes(messages)
                Wizard.Find(Of Button)(frm, "Cmd_Indietro").PerformClick()
            End Using
            Assert.Equal(0, CInt(Wizard.Field(frm, "PannelloCorrente")))
        End Using
    End Sub

    <Fact>
    Public Sub UpgradeWizardAcceptsTheProductFolderBelowSeveralFolders()
        Using frm As Form = CType(Wizard.Create(UpgradeProgram, "UPGRADE.FRM_SETUP"), Form)
            Dim product As String = CStr(UpgradeProgram.GetType("UPGRADE.MDL_SETUP").GetField("LabelApplicazione").GetValue(Nothing))
            Wizard.Find(Of TextBox)(frm, "Txt_DirLocale").Text = "D:\Programmi\Aziende\SolraDex Software\" & product
            Assert.True(CBool(Wizard.Call(frm, "VerificaPercorsoInstallazione")))
        End Using
    End Sub

    <Fact>
    Public Sub UpgradeWizardKeepsItsButtonsWhenTheDestinationIsMissing()
        Dim messages As New List(Of String)
        Using frm As Form = ClientFolderPanel(messages)
            Dim upgradeModule As Type = UpgradeProgram.GetType("UPGRADE.MDL_SETUP")
            Dim destination As Reflection.FieldInfo = upgradeModule.GetField("DestinationDirectory")
            Dim panel As Reflection.FieldInfo = frm.GetType().GetField("PannelloCorrente")
            Dim before As Object = destination.GetValue(Nothing)
            Try
                destination.SetValue(Nothing, Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N")))
                ' The modules panel (5).
                panel.SetValue(frm, [Enum].ToObject(panel.FieldType, 5))
                messages.Clear()
                Using Wizard.AnswerMessageBoxes(messages)
                    Wizard.Find(Of Button)(frm, "Cmd_Avanti").PerformClick()
                End Using
                Assert.Equal("Directory destinazione inesistente o irraggiungibile", Assert.Single(messages))
                Assert.True(Wizard.Find(Of Button)(frm, "Cmd_Avanti").Enabled)
                Assert.True(Wizard.Find(Of Button)(frm, "Cmd_Indietro").Enabled)
            Finally
                destination.SetValue(Nothing, before)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SetupWizardListsASingleModule()
        Dim messages As New List(Of String)
        Using frm As Form = CType(Wizard.Create(SetupProgram, "SETUP.FRM_SETUP"), Form)
            Dim moduleType As Type = SetupProgram.GetType("SETUP.MDL_APIDEC+Modulo", True)
            ' Held as ValueType, so that the fields are set on this one box and not on copies.
            Dim one As ValueType = CType(Activator.CreateInstance(moduleType), ValueType)
            moduleType.GetField("Chiave").SetValue(one, "K1")
            moduleType.GetField("Label").SetValue(one, "Magazzino")
            Dim moduli As Array = Array.CreateInstance(moduleType, 1)
            moduli.SetValue(one, 0)
            Using Wizard.AnswerMessageBoxes(messages)
                Wizard.Call(frm, "CaricaModuli", moduli)
            End Using
            Assert.Empty(messages)
            Assert.Equal("Magazzino", Assert.Single(Wizard.Find(Of ListView)(frm, "Lvw_Moduli").Items.Cast(Of ListViewItem)()).Text)
            Assert.True(Wizard.Find(Of Button)(frm, "Cmd_Avanti").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub BothWizardsTakeAShareWithNoFolderAsOnePathPart()
        Dim messages As New List(Of String)
        Using Wizard.AnswerMessageBoxes(messages)
            For Each program As Reflection.Assembly In {SetupProgram, UpgradeProgram}
                Dim getFirstDir As Reflection.MethodInfo = program.GetType(program.GetName().Name & ".MDL_SETUP").GetMethod("GetFirstDir")
                Assert.Equal("\\srv\share", getFirstDir.Invoke(Nothing, New Object() {"\\srv\share"}))
            Next
        End Using
        Assert.Empty(messages)
    End Sub

End Class
