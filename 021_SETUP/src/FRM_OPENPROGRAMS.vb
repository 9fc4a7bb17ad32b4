' Shows which of a fixed set of program names are running as processes or Windows services, so a
' setup step can list them and ask the user whether to continue. CaricaProcessi fills the shared
' name array tsExeNames, walks every process, ends each one whose executable path contains a
' listed name, then calls CaricaServizi. CaricaServizi reuses that array to add running services
' whose name contains an entry, so it must run after CaricaProcessi. Result carries the user's
' choice, or 1 after an error, back to the caller.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class FRM_OPENPROGRAMS
	Inherits System.Windows.Forms.Form
	Public Result As Short
	''' <summary>
	''' Until CaricaProcessi fills this array, CaricaServizi's For Each fails straight into its
	''' error handler and adds nothing.
	''' </summary>
	Private tsExeNames As Object
	
	Public Sub CaricaServizi()
		On Error GoTo ErrorHandler
		
		Dim Winmgmts As Object
		Dim Services As Object
		Dim Item As Object
		Winmgmts = GetObject("winmgmts:{impersonationLevel=impersonate}")
		Services = Winmgmts.InstancesOf("Win32_Service")
		Dim element As Object
		For	Each Item In Services
			For	Each element In tsExeNames
				If InStr(Item.name, element, CompareMethod.Text) > 0 Then
					If Item.state = "Running" Then List1.Items.Add(Item.Name)
				End If
			Next element
		Next Item
		Winmgmts = Nothing
		Exit Sub
ErrorHandler: 
		Err.Clear()
	End Sub
	
	Public Function CaricaProcessi() As Integer
        On Error GoTo ErrorHandler
		
		Dim a() As Integer
		Dim hProcess As Integer
		Dim ret As Integer
		Dim sHoldStr As String
		Dim cb As Integer
		Dim lpcbNeeded As Integer
		Dim lReturn As Integer
		Dim hHandle As Integer
		Dim lSize As Integer
		Dim dwProcessedId As Object
		Dim Sum As Integer
		Dim Element As Object
		Dim I As Integer
		Dim ModList(200) As Integer
		List1.Items.Clear()
		tsExeNames = New Object() {"JalvotroMonitorEventi.exe", "Startup.exe", "TMS_PGMEXEC.exe", "Jalvotro Enterprise Setup.exe", "Jalvotro Sprint Setup.exe", "JalvotroMonitorRC.exe", "JalvotroMonitorLM.exe", "JalvotroMonitorImpExp.exe", "JalvotroMonitorEventService"}
		
		cb = 8
		lpcbNeeded = 96
		' EnumProcesses reports the bytes it wrote, so a buffer that comes back full is doubled
		' and retried: with 50 processes (200 bytes), cb goes 16, 32, 64, 128 and then 256, where
		' only 200 are written and the loop stops.
		Do While cb <= lpcbNeeded
			cb = cb * 2
			ReDim a(cb / 4)
            Sum = EnumProcesses(a(1), cb, lpcbNeeded)
        Loop 
		
		' Because a(1) was passed as the buffer start, the ids run from a(1) to a(Sum); for
		' example, 200 bytes gives Sum = 50.
		Sum = lpcbNeeded / 4 'turn byte count into array index.
		For I = 1 To Sum
			' &H411 asks for query-information, VM-read and terminate rights; the current process
			' is skipped.
			hProcess = MDL_SETUP.OpenProcess(&H411, 0, a(I))
			If (hProcess) And (a(I) <> GetCurrentProcessId) Then
				Sum = EnumProcessModules(hProcess, ModList(1), 200, lReturn)
				If Sum Then
					sHoldStr = VB.Space(260)
					lSize = 500
					' Get the name of the module, in this case the first one in the array.
					Sum = GetModuleFileNameExA(hProcess, ModList(1), sHoldStr, lSize)
					
					For	Each Element In tsExeNames
						' ModList(1) is the executable module, and Sum holds the returned path
						' length, so only that many characters are matched.
						If InStr(MDL_SETUP.Left(sHoldStr, Sum), Element, CompareMethod.Text) > 0 Then
							List1.Items.Add(Element)
							TerminateProcess(hProcess, 0)
						End If
					Next Element
				End If
			End If
			' This runs for every id, including ones where OpenProcess returned 0.
			Sum = MDL_SETUP.CloseHandle(hProcess)
		Next I
		CaricaServizi()
		' The count covers both matched processes and matched services.
		CaricaProcessi = List1.Items.Count
		Exit Function
ErrorHandler: 
		Call ShowError(Err, "CaricaProcessi")
		Err.Clear()
		Result = 1
	End Function
	
	Private Sub CMD_OK_Click()
		Close()
	End Sub
	
	Private Sub Command1_Click()
	End Sub
	
	Private Sub CMD_ANNULLA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_ANNULLA.Click
		Result = 0
		Close()
	End Sub
	
	Private Sub CMD_CONTINUA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMD_CONTINUA.Click
		' Yes sets Result to 1 and No to 0; Cancel leaves the form open with Result unchanged.
		Select Case MsgBox("Sei sicuro di voler continuare?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, Me.Text)
			Case MsgBoxResult.Yes
				Result = 1
			Case MsgBoxResult.No
				Result = 0
			Case MsgBoxResult.Cancel
				Exit Sub
		End Select
		Close()
	End Sub
	
	Private Sub FRM_OPENPROGRAMS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
	End Sub
End Class
