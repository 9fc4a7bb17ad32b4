Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The wizards' forms and engines are Friend types of the programs: they are reached by name.
''' </summary>
Public NotInheritable Class Wizard

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    Public Shared Function Create(ByVal program As Assembly, ByVal typeName As String) As Object
        Return Activator.CreateInstance(program.GetType(typeName, True), True)
    End Function

    Public Shared Function [Call](ByVal target As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Function

    Public Shared Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, Flags).GetValue(target)
    End Function

    Public Shared Sub SetProperty(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetProperty(name, Flags).SetValue(target, value)
    End Sub

    Public Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Pumps the form's messages until done returns True (20 s at most).</summary>
    Public Shared Sub PumpUntil(ByVal done As Func(Of Boolean))
        Dim limit As DateTime = DateTime.Now.AddSeconds(20)
        While Not done() AndAlso DateTime.Now < limit
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>A zip holding EXE/prog.exe and RPT/report.rpt, in a new temporary folder.</summary>
    Public Shared Function MakePackage(ByVal root As String) As String
        Dim zipPath As String = Path.Combine(root, "CONTAB.zip")
        Using zip As New Ionic.Zip.ZipFile()
            zip.AddEntry("EXE/prog.exe", "programma")
            zip.AddEntry("RPT/report.rpt", "report")
            zip.Save(zipPath)
        End Using
        Return zipPath
    End Function

    ''' <summary>
    ''' Answers every message box that the wizard opens (its default button), keeping its text.
    ''' </summary>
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

    Public Shared Function TempFolder() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "setuptest" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function
End Class
