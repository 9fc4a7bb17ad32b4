Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Reflection.Emit
Imports Xunit

''' <summary>
''' AutoUpdater (011) run as the README runs it by hand: in the install folder of JalvotroUpdaterService (053), whose
''' service runs there with "/console" on 127.0.0.1:8000 (the address that 011 names). Its update request has the service
''' copy the new JalvotroUpdater.exe of the share into the folder; AutoUpdater then starts it and closes (a failure
''' leaves it waiting on a message box).
''' </summary>
Public Class AutoUpdaterTests

    Private Shared ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>The new updater of the share: a program that leaves the file "started" in its working folder.</summary>
    Private Shared Sub NewUpdater(ByVal folder As String)
        Dim builder As AssemblyBuilder = AppDomain.CurrentDomain.DefineDynamicAssembly(New AssemblyName("JalvotroUpdater"), AssemblyBuilderAccess.Save, folder)
        Dim program As TypeBuilder = builder.DefineDynamicModule("JalvotroUpdater", "JalvotroUpdater.exe").DefineType("Program", TypeAttributes.Public)
        Dim main As MethodBuilder = program.DefineMethod("Main", MethodAttributes.Public Or MethodAttributes.Static, GetType(Void), Type.EmptyTypes)
        Dim il As ILGenerator = main.GetILGenerator()
        il.Emit(OpCodes.Ldstr, "started")
        il.Emit(OpCodes.Ldstr, "started")
        il.Emit(OpCodes.Call, GetType(File).GetMethod("WriteAllText", {GetType(String), GetType(String)}))
        il.Emit(OpCodes.Ret)
        program.CreateType()
        builder.SetEntryPoint(main, PEFileKinds.ConsoleApplication)
        builder.Save("JalvotroUpdater.exe")
    End Sub

    Private Shared Function Mono(ByVal folder As String, ByVal arguments As String) As Process
        Dim info As New ProcessStartInfo("mono", arguments) With {.WorkingDirectory = folder, .UseShellExecute = False, .RedirectStandardOutput = True}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(info)
    End Function

    <Fact>
    Public Sub UpdateRequestCopiesTheNewUpdaterAndStartsIt()
        Dim root As String = Path.Combine(Path.GetTempPath(), "autoupd" & Guid.NewGuid().ToString("N"))
        Dim install As String = Path.Combine(root, "install")
        Dim share As String = Path.Combine(root, "share")
        Dim log As String = Path.Combine(root, "log") & Path.DirectorySeparatorChar
        For Each folder As String In {install, share, log}
            Directory.CreateDirectory(folder)
        Next
        For Each name As String In {"JalvotroUpdaterService.exe", "Updater.dll", "AutoUpdater.exe"}
            File.Copy(Path.Combine(Bin, name), Path.Combine(install, name))
        Next
        Global.Updater.ConfigHelper.WriteSetting(New Dictionary(Of String, String) From {
            {"IpClient", "127.0.0.1"}, {"PortClient", "8000"}, {"UpdtaterUpdatePath", share}, {"LogFilePath", log}},
            Path.Combine(install, "JalvotroUpdaterService.exe.config"))
        NewUpdater(share)

        Dim service As Process = Mono(install, "JalvotroUpdaterService.exe /console")
        Try
            Assert.True(service.StandardOutput.ReadLine() IsNot Nothing, "the service did not start (127.0.0.1:8000 taken?)")
            Using client As Process = Mono(install, "AutoUpdater.exe")
                Dim closed As Boolean = client.WaitForExit(30000)
                If Not closed Then client.Kill()
                Assert.True(closed, "AutoUpdater did not close: its update request failed")
            End Using

            Assert.Equal(File.ReadAllBytes(Path.Combine(share, "JalvotroUpdater.exe")), File.ReadAllBytes(Path.Combine(install, "JalvotroUpdater.exe")))
            Dim limit As DateTime = DateTime.Now.AddSeconds(20)
            While Not File.Exists(Path.Combine(install, "started")) AndAlso DateTime.Now < limit
                Threading.Thread.Sleep(100)
            End While
            Assert.True(File.Exists(Path.Combine(install, "started")), "the new updater was not started")
        Finally
            service.Kill()
            service.WaitForExit()
            service.Dispose()
            Try
                Directory.Delete(root, True)
            Catch
            End Try
        End Try
    End Sub

End Class
