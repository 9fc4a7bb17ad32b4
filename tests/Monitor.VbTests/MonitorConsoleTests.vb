Imports Monitor.Tests
Imports Wfo.Tests
Imports JalvotroMonitorEvent

''' <summary>The monitor console (050, JalvotroMonitorEvent.exe), on the settings of its services.</summary>
Public Class MonitorConsoleTests

    Private Shared Function Settings(ByVal logFolder As String) As String
        Return Monitor.Setting("notice1", "1") & Monitor.Setting("timer1", "5:30") & Monitor.Setting("lastExecution1", "") &
               Monitor.Setting("notice2", "2") & Monitor.Setting("timer2", "06:15") & Monitor.Setting("lastExecution2", "01/01/2001") &
               Monitor.Setting("fileLogName", logFolder) & Monitor.Setting("fileLogMonthsPreserve", "3")
    End Function

    Private Shared Function OpenConsole() As MainForm
        Dim frm As New MainForm()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    <Fact>
    Public Sub LoadFillsTheListsFromTheServicesSettings()
        Dim logs As String = Monitor.TempFolder()
        Using db As New FakeSqlServer()
            Monitor.WriteServiceConfig(db, Settings(logs), "DITTA1", "DITTA2")
            Using frm As MainForm = OpenConsole()
                Dim lista = Monitor.Find(Of ListView)(frm, "lstDatabaseName")
                Assert.Equal({"DITTA1", "DITTA2"}, lista.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray())
                Assert.Equal("127.0.0.1," & db.Port, Monitor.Find(Of TextBox)(frm, "txbServer").Text)
                Assert.Equal("sapwd", Monitor.Find(Of TextBox)(frm, "txbPassword").Text)
                Dim tree = Monitor.Find(Of TreeView)(frm, "TreeView1")
                Assert.Equal({"DITTA1", "DITTA2"}, tree.Nodes("nodeRoot").Nodes("nodeDatabases").Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
                Assert.True(Monitor.Find(Of RadioButton)(frm, "rbtnIntSingle").Checked)
                Assert.Equal("5", Monitor.Find(Of TextBox)(frm, "txbIntSingle").Text)
                Assert.Equal("30", Monitor.Find(Of TextBox)(frm, "txbIntSingle2").Text)
                Assert.True(Monitor.Find(Of RadioButton)(frm, "rbtnDayGroup").Checked)
                Assert.False(Monitor.Find(Of TextBox)(frm, "txbIntGroup").Enabled)
                Assert.Equal("06", Monitor.Find(Of TextBox)(frm, "txbHoursGroup").Text)
                Assert.Equal(3, Monitor.Find(Of ComboBox)(frm, "ComboBox1").Items.Count)
            End Using
        End Using
        Directory.Delete(logs, True)
    End Sub

    <Fact>
    Public Sub TheInterceptorGridListsTheRulesOfTheInterceptorConfiguration()
        ' The Interceptor's configuration in the console's folder (the tests run under MONO_IOMAP=all, as the
        ' console does); the console is started from another folder.
        Dim logs As String = Monitor.TempFolder()
        Dim previous As String = Environment.CurrentDirectory
        Dim configFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Interceptor", "InterceptorConfig.xml")
        Dim conf As New SolraDex.Interceptor.PropertyCodes.Configurazione
        conf.ElencoControllori.Add(New SolraDex.Interceptor.PropertyCodes.Controllore With {.Descrizione = "Fatture fornitori"})
        Directory.CreateDirectory(Path.GetDirectoryName(configFile))
        Using w As New StreamWriter(configFile)
            Call New Xml.Serialization.XmlSerializer(conf.GetType()).Serialize(w, conf)
        End Using
        Environment.CurrentDirectory = logs
        Try
            Using db As New FakeSqlServer()
                Monitor.WriteServiceConfig(db, Settings(logs), "DITTA1")
                Using frm As MainForm = OpenConsole()
                    Dim grid = Monitor.Find(Of DataGridView)(frm, "grdElencoControllori")
                    Assert.Equal({"Fatture fornitori"}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToArray())
                End Using
            End Using
        Finally
            Environment.CurrentDirectory = previous
            File.Delete(configFile)
        End Try
        Directory.Delete(logs, True)
    End Sub

    <Fact>
    Public Sub AddTestsTheDatabaseAndApplySavesItInTheServicesLayout()
        Dim logs As String = Monitor.TempFolder()
        Dim messages As New List(Of String)
        Using db As New FakeSqlServer()
            Monitor.WriteServiceConfig(db, Settings(logs), "DITTA1")
            Using frm As MainForm = OpenConsole()
                Using Monitor.AnswerMessageBoxes(messages)
                    Monitor.Click(frm, "btnAdd")
                    Monitor.Find(Of TextBox)(frm, "txbDatabase").Text = "DITTA3"
                    Monitor.Click(frm, "btnAdd")
                    Assert.True(Monitor.Find(Of Button)(frm, "btnRegistra").Enabled)
                    Monitor.Click(frm, "btnRegistra")
                End Using
            End Using
        End Using
        Assert.Equal({"Inserire il nome di un database e di un server prima di aggiungerlo alla lista ", "Impostazioni memorizzate con successo"}, messages.ToArray())

        Dim saved As ArrayList = SetConfig.getAllConStrings(Monitor.ConsoleConfig)
        Assert.Equal(2, saved.Count)
        Dim parts As String() = CStr(saved(1)).Split(";"c)
        Assert.Equal("Provider=SQLOLEDB", parts(0))
        Assert.Equal("User ID=sa", parts(2))
        Assert.Equal("sapwd", Monitor.Crypt.DecryptData(parts(3).Substring(4)))
        Assert.Equal("Initial Catalog=DITTA3", parts(4))
        Directory.Delete(logs, True)
    End Sub

    <Fact>
    Public Sub SavingWithTheSingleNoticeDisabledKeepsTheGroupNotice()
        Dim logs As String = Monitor.TempFolder()
        Using db As New FakeSqlServer()
            Monitor.WriteServiceConfig(db, Settings(logs), "DITTA1")
            Using frm As MainForm = OpenConsole()
                Monitor.Find(Of RadioButton)(frm, "rbtnDisableSingle").Checked = True
                Monitor.Call(frm, "RegistraMonitorEventiSettings")
            End Using
        End Using
        Dim saved As New Xml.XmlDocument
        saved.Load(Monitor.ConsoleConfig)
        Dim value = Function(key As String) saved.SelectSingleNode("/configuration/appSettings/add[@key='" & key & "']/@value")?.Value
        Assert.Equal({"0", "2", "06:15"}, {value("notice1"), value("notice2"), value("timer2")})
        Directory.Delete(logs, True)
    End Sub

    <Fact>
    Public Sub SavingNoMonthsToKeepTheLogsReportsNoSuccess()
        Dim logs As String = Monitor.TempFolder()
        Dim messages As New List(Of String)
        Using db As New FakeSqlServer()
            Monitor.WriteServiceConfig(db, Settings(logs), "DITTA1")
            Using frm As MainForm = OpenConsole()
                Monitor.SetField(frm, "App", 1)
                Monitor.Find(Of CheckBox)(frm, "chkDelFilesEventi").Checked = True
                Monitor.Find(Of TextBox)(frm, "txtMesiToPreserveEventi").Text = "0"
                Using Monitor.AnswerMessageBoxes(messages)
                    Monitor.Call(frm, "RegistraMonitorEventiSettings")
                End Using
            End Using
        End Using
        Assert.Equal({"Inserire un numero di mesi maggiore di 0"}, messages.ToArray())
        Directory.Delete(logs, True)
    End Sub

    <Fact>
    Public Sub DeleteAllNoticesOfADatabaseReportsItOnTheStatusBar()
        Dim logs As String = Monitor.TempFolder()
        Using db As New FakeSqlServer()
            Monitor.WriteServiceConfig(db, Settings(logs), "DITTA1", "DITTA2")
            Using frm As MainForm = OpenConsole()
                Monitor.Call(frm, "deleteAllNotice", "DITTA1")
                Assert.Equal("Eliminate notifiche elaborate su DITTA1 !", Monitor.Find(Of Control)(frm, "StatusBar1").Text)
            End Using
            Assert.Single(db.Executed("DELETE w FROM FW8I_MONLOGATT"))
        End Using
        Directory.Delete(logs, True)
    End Sub

    <Fact>
    Public Sub TheNoticesOfADatabaseWithoutWorkflowTablesAreReadWithoutThem()
        Dim logs As String = Monitor.TempFolder()
        Using db As New FakeSqlServer(), last As New FakeSqlServer()
            ' The database that the console pointed at last has the workflow tables; the stand-in tells
            ' databases apart only by server, so that one is on a server of its own.
            last.Answer("OBJECT_ID", New Object() {"WFO:Int32"}, New Object() {1})
            db.Answer("FW8I_MONLOGATT", New Object() {"Id:Int32"}, New Object() {1})
            Monitor.WriteServiceConfig(db, Settings(logs), "DITTA1")
            Using frm As MainForm = OpenConsole()
                Solradex.Framework.DAL.DbHelper.ConnectionString = last.ConnectionString
                Monitor.Call(frm, "readDataFromDb", "DITTA1")
            End Using
            Assert.DoesNotContain("FW8Y", db.Executed("FW8I_MONLOGATT").Single().Sql)
        End Using
        Directory.Delete(logs, True)
    End Sub

    <Fact>
    Public Sub InfoTestsTheSelectedDatabaseOrAsksForOne()
        Dim logs As String = Monitor.TempFolder()
        Dim messages As New List(Of String)
        Using db As New FakeSqlServer()
            Monitor.WriteServiceConfig(db, Settings(logs), "DITTA1")
            Using frm As MainForm = OpenConsole()
                Using Monitor.AnswerMessageBoxes(messages)
                    Monitor.Click(frm, "btnInfo")
                    Monitor.Find(Of ListView)(frm, "lstDatabaseName").Items(0).Selected = True
                    Monitor.Click(frm, "btnInfo")
                End Using
            End Using
        End Using
        Assert.Equal({"Nessun database selezionato", "Connessione al database DITTA1 effettuata correttamente"}, messages.ToArray())
        Directory.Delete(logs, True)
    End Sub

    <Fact>
    Public Sub StartAndStopActOnTheServiceOfTheSelectedSection()
        Dim logs As String = Monitor.TempFolder()
        Dim messages As New List(Of String)
        Using db As New FakeSqlServer()
            Monitor.WriteServiceConfig(db, Settings(logs), "DITTA1")
            Using frm As MainForm = OpenConsole()
                Using Monitor.AnswerMessageBoxes(messages)
                    ' The connection parameters have no service.
                    Monitor.Click(frm, "btnStart")
                    Assert.Empty(messages)
                    ' The Dramelia section drives DrameliaService; the service manager is Windows' own,
                    ' so here the call fails and the console reports it.
                    Monitor.SetField(frm, "App", 3)
                    Monitor.Click(frm, "btnStart")
                    Monitor.Click(frm, "btnStop")
                End Using
            End Using
        End Using
        Assert.Equal({"Errore inaspettato: consultare il file log", "Errore inaspettato: consultare il file log"}, messages.ToArray())
        Dim errors As String = File.ReadAllText(logs & "Error_LogMonitorEventi_" & Date.Now.ToString("yyyyMMdd") & ".txt")
        Assert.Contains("avvio del servizio DrameliaService", errors)
        Assert.Contains("arresto del servizio DrameliaService", errors)
        Directory.Delete(logs, True)
    End Sub

    <Fact>
    Public Sub AServiceSectionWhoseServiceCannotBeReadReportsTheErrorAndTheConsoleGoesOn()
        Dim logs As String = Monitor.TempFolder()
        Dim messages As New List(Of String)
        Dim clickError As Exception
        Using db As New FakeSqlServer()
            Monitor.WriteServiceConfig(db, Settings(logs), "DITTA1")
            Using frm As MainForm = OpenConsole()
                ' The Interceptor tab reads its service's state from the Windows service manager,
                ' which Mono does not implement: a switch to the tab and a click on it fail, and the click's
                ' error reaches the application.
                Dim tabs As TabControl = Monitor.Find(Of TabControl)(frm, "TabControl1")
                Assert.ThrowsAny(Of Exception)(Sub() tabs.SelectedIndex = 3)
                clickError = Assert.ThrowsAny(Of Exception)(Sub() Monitor.Click(frm, "TabControl1")).InnerException
                Dim app As Object = Activator.CreateInstance(GetType(MainForm).Assembly.GetType("JalvotroMonitorEvent.My.MyApplication", True), True)
                app.GetType().GetProperty("MainForm", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).SetValue(app, frm)
                Dim args As New Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs(True, clickError)
                ' Any other error ends the program, unreported.
                Dim other As New Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs(True, New NotImplementedException())
                Using Monitor.AnswerMessageBoxes(messages)
                    Monitor.Call(app, "MyApplication_UnhandledException", app, args)
                    Monitor.Call(app, "MyApplication_UnhandledException", app, other)
                End Using
                Assert.False(args.ExitApplication)
                Assert.True(other.ExitApplication)
                Assert.Equal("TabInterceptor", tabs.SelectedTab.Name)
            End Using
        End Using
        Assert.Equal({"Errore inaspettato: consultare il file log"}, messages.ToArray())
        Dim errors As String = File.ReadAllText(logs & "Error_LogMonitorEventi_" & Date.Now.ToString("yyyyMMdd") & ".txt")
        Assert.Contains(clickError.GetType().FullName, errors)
        Directory.Delete(logs, True)
    End Sub
End Class
