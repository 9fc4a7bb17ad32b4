Imports System.Reflection
Imports System.Threading
Imports Monitor.Tests
Imports Wfo.Tests

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Helpers of the monitor tests: the settings file of the services, the console's members reached by
''' name, and the answer to the message boxes that the console opens.
''' </summary>
Public NotInheritable Class Monitor

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    Public Shared ReadOnly Crypt As New SolraDex.Interceptor.BaseLibrary.ShaCrypt("CRYPT_KEY_PLACEHOLDER")

    ''' <summary>
    ''' The settings file of the services as the console finds it: its folder and the file name. (The
    ''' test runner's base folder has no final separator, and the console appends the name to it.)
    ''' </summary>
    Public Shared ReadOnly ConsoleConfig As String = AppDomain.CurrentDomain.BaseDirectory & "JalvotroMonitorEventService.exe.config"

    ''' <summary>
    ''' Writes JalvotroMonitorEventService.exe.config where the console and the services read it: the
    ''' given appSettings and one connection string per database on db.
    ''' </summary>
    Public Shared Sub WriteServiceConfig(ByVal db As FakeSqlServer, ByVal settings As String, ParamArray databases As String())
        Dim xml As New Text.StringBuilder("<?xml version=""1.0"" encoding=""utf-8""?><configuration><appSettings>")
        xml.Append(settings).Append("</appSettings><connectionStrings>")
        For i As Integer = 0 To databases.Length - 1
            xml.AppendFormat("<add name=""ConnectionString{0}"" connectionString=""Provider=SQLOLEDB;Data Source=127.0.0.1,{1};User ID=sa;Pwd={2};Initial Catalog={3}"" />",
                             i, db.Port, Crypt.EncryptData("sapwd"), databases(i))
        Next
        xml.Append("</connectionStrings></configuration>")
        File.WriteAllText(ServiceDomain.Folder & "JalvotroMonitorEventService.exe.config", xml.ToString())
        File.WriteAllText(ConsoleConfig, xml.ToString())
    End Sub

    Public Shared Function Setting(ByVal key As String, ByVal value As String) As String
        Return String.Format("<add key=""{0}"" value=""{1}"" />", key, value)
    End Function

    Public Shared Function TempFolder() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "montest" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d & Path.DirectorySeparatorChar
    End Function

    Public Shared Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, Flags).GetValue(target)
    End Function

    Public Shared Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        Dim f As FieldInfo = target.GetType().GetField(name, Flags)
        f.SetValue(target, [Enum].ToObject(f.FieldType, value))
    End Sub

    Public Shared Sub [Call](ByVal target As Object, ByVal name As String, ParamArray args As Object())
        target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Sub

    Public Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Raises the control's Click as the user's click does (also for a hidden button).</summary>
    Public Shared Sub Click(ByVal form As Form, ByVal name As String)
        [Call](Find(Of Control)(form, name), "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>Answers every message box with its default button, keeping its text.</summary>
    Public Shared Function AnswerMessageBoxes(ByVal seen As List(Of String)) As System.Windows.Forms.Timer
        Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                       seen.Add(CStr(f.GetType().GetField("msgbox_text", Flags).GetValue(f)))
                                       f.DialogResult = DialogResult.OK
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function
End Class
