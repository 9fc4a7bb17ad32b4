Imports System.Net
Imports System.Net.Sockets
Imports FWBO_RESOURCE
Imports Newtonsoft.Json.Linq
Imports Xunit

Public Class WebModeTests

    <Fact>
    Public Sub OpenFileDialogRunsOnTheClientAndGivesItsFile()
        Using agent As New WebSgdAgent(Function(cmd) New JObject(New JProperty("status", 1), New JProperty("ret", WebSgdAgent.B64("C:\Users\mario\Documents\ordini.txt"))))
            agent.EnterWebMode()
            Dim dialog As New CLSFW_DIALOGOPENFILE()
            dialog.AddFilter("Testo", "*.txt")

            Assert.Equal(CLSFW_PUBLICENUM.EnumUserAction.OK, dialog.ShowDialog(CLSFW_PUBLICENUM.EnumFileType.TEXT))
            Assert.IsType(Of CLSFW_TEXTFILE)(dialog.File)
            Assert.Equal("ordini.txt", dialog.File.FileName)
            Assert.Equal(CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT, dialog.File.Position)

            Dim sent As JObject = agent.Commands.Single()
            Assert.Equal("fs_dialog", sent.Value(Of String)("sub"))
            Assert.Equal(2, sent("parameters").Value(Of Integer)("type"))
            Assert.Equal(WebSgdAgent.B64("Selezionare il file da Aprire"), sent("parameters").Value(Of String)("title"))
            Assert.Equal({WebSgdAgent.B64("Testo"), WebSgdAgent.B64("*.txt")}, sent("parameters")("filters").Values(Of String)().ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub DialogCancelledOnTheClientGivesNoFile()
        Using agent As New WebSgdAgent(Function(cmd) New JObject(New JProperty("status", 1), New JProperty("ret", "-1")))
            agent.EnterWebMode()
            Dim dialog As New CLSFW_DIALOGSAVEFILE()
            Assert.Equal(CLSFW_PUBLICENUM.EnumUserAction.CANCEL, dialog.ShowDialog(CLSFW_PUBLICENUM.EnumFileType.FILE))
            Assert.Null(dialog.File)
            ' Overwrite prompting is on by default and travels as flag 2.
            Assert.Equal(2, agent.Commands.Single()("parameters").Value(Of Integer)("flags"))
        End Using
    End Sub

    <Fact>
    Public Sub FolderOnTheClientIsCreatedOneLevelAtATime()
        Using agent As New WebSgdAgent(Function(cmd) New JObject(New JProperty("status", 1), New JProperty("ret", 0)))
            agent.EnterWebMode()
            Dim folder As New CLSFW_FOLDER()
            Assert.Equal(CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT, folder.Position)
            folder.InitializeFromPath("C:\Dati", "export\2024")
            folder.CreateRelativePath()
            Assert.Equal(CLSFW_PUBLICENUM.EnumStatusType.OK, folder.Status)
            Assert.Equal({WebSgdAgent.B64("C:\Dati\export"), WebSgdAgent.B64("C:\Dati\export\2024")},
                         agent.Commands.Select(Function(c) c("parameters").Value(Of String)("dirName")).ToArray())
            Assert.All(agent.Commands, Sub(c) Assert.Equal("fs_mkdir", c.Value(Of String)("sub")))
        End Using
    End Sub

    <Fact>
    Public Sub FolderRefusedByTheClientIsReportedInTheStatus()
        Using agent As New WebSgdAgent(Function(cmd) New JObject(New JProperty("status", 0), New JProperty("ret", 0)))
            agent.EnterWebMode()
            Dim folder As New CLSFW_FOLDER()
            folder.InitializeFromPath("C:\Dati", "export")
            folder.CreateRelativePath()
            Assert.Equal(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, folder.Status)
            folder.RaiseException = True
            Assert.ThrowsAny(Of Exception)(Sub() folder.CreateRelativePath())
        End Using
    End Sub

    <Fact>
    Public Sub DialogWithNoDispatcherIsCancelledAsClientNotResponding()
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Environment.SetEnvironmentVariable("WEBRender", "1")
        Environment.SetEnvironmentVariable("VBRSessionID", "desk-127.0.0.1__" & port.ToString())
        Try
            Dim dialog As New CLSFW_DIALOGFOLDER()
            Assert.Equal(CLSFW_PUBLICENUM.EnumUserAction.CANCEL, dialog.ShowDialog())
            Assert.Equal(CLSFW_PUBLICENUM.EnumStatusType.CLIENT_NON_RISPONDE, dialog.Status)
            Assert.Null(dialog.Folder)
        Finally
            Environment.SetEnvironmentVariable("WEBRender", Nothing)
            Environment.SetEnvironmentVariable("VBRSessionID", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub RegistryWriteOnTheClientReportsARefusalAndSendsTheRequestedType()
        Dim accepted As Integer = 0
        Using agent As New WebSgdAgent(Function(cmd) New JObject(New JProperty("status", accepted), New JProperty("ret", 0)))
            agent.EnterWebMode()
            Dim reg As New CLSFW_REGISTRY()
            reg.SetRegistryValue("HKEY_CURRENT_USER\Software\Alyante", "Cartella", "C:\Dati")
            Assert.Equal(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, reg.Status)

            ' 4 is the DWORD kind.
            accepted = 1
            reg.SetRegistryValueByType("HKEY_CURRENT_USER\Software\Alyante", "Righe", 40, CType(4, CLSFW_PUBLICENUM.EnumRegistryType))
            Assert.Equal(CLSFW_PUBLICENUM.EnumStatusType.OK, reg.Status)
            Assert.Equal(4, agent.Commands.Last()("parameters").Value(Of Integer)("valueType"))
        End Using
    End Sub

    <Fact>
    Public Sub RemoteSignSendsTheOtpWithTheCredentials()
        Using agent As New WebSgdAgent(Function(cmd) New JObject(New JProperty("status", 1), New JProperty("ret", "")))
            agent.EnterWebMode()
            Dim devices As New CLSFW_SIGNDEVICES()
            devices.AddParameter(CLSFW_SIGNDEVICES.SignParams.UsernameRS, "mario")
            devices.AddParameter(CLSFW_SIGNDEVICES.SignParams.PasswordRS, "segreta")
            devices.AddParameter(CLSFW_SIGNDEVICES.SignParams.OtpRSId, "sms")
            devices.AddParameter(CLSFW_SIGNDEVICES.SignParams.OtpRS, "123456")
            Assert.True(devices.Sign("C:\Dati\contratto.pdf", CLSFW_SIGNDEVICES.SignMode.fc_single, CLSFW_SIGNDEVICES.SignMethod.fc_action_sign))

            Dim params As JToken = agent.Commands.Single()("parameters")("params")
            Assert.Equal("mario", params.Value(Of String)("UsernameRS"))
            Assert.Equal("sms", params.Value(Of String)("OtpRSId"))
            Assert.Equal("123456", params.Value(Of String)("OtpRS"))
        End Using
    End Sub

    <Fact>
    Public Sub UnconfirmedDispatcherLinkIsReusedAndClosedOnDispose()
        Using agent As New WebSgdAgent(Function(cmd) New JObject(New JProperty("status", 1))) With {.ConfirmRegistration = False}
            agent.EnterWebMode()
            Dim link As New CLSFW_VBRSOCKET()
            Assert.True(link.Connect())
            Assert.True(link.Connect())
            Assert.False(link.Connected)
            link.Dispose()
            Assert.True(agent.Closed.Wait(5000))
            Assert.Equal(1, agent.Connections)
        End Using
    End Sub

End Class
