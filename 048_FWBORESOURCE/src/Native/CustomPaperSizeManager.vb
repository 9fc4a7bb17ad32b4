Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Linq
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Drawing
Imports System.Drawing.Printing
Namespace Native
''' <summary>
''' Instances keep no open printer handle. Every public method opens the printer, uses it and closes
''' it again in its own Finally block.
''' </summary>
<ComVisible(False)> _
Public Class CustomPaperSizeManager
	Private ReadOnly _printerName As String

	''' <summary>
	''' Binds the instance to the printer that is the default when it is constructed. Changing the
	''' default later does not affect an existing instance.
	''' </summary>
	Public Sub New()
		Dim printerSettings = New PrinterSettings()

		_printerName = printerSettings.PrinterName
	End Sub

	''' <summary>
	'''   Get the list of avalable paper sizes
	''' </summary>
	''' <param name = "onlyUserDefined">if <value>true</value> return all sizes defined by the user, i.e. all custom paper size.</param>
	''' <returns>Dictionary; Key: paper name; Value: index</returns>
	''' <remarks>
	'''   GetPaperSizes vs GetPaperSizesInfo
	'''   GetPaperSizes return a Dictionary with specific indexed and unique key.
	'''   GetPaperSizesInfo return a List of <see cref = "FORM_INFO_1" /> where the Key in the dictionary is equals to the <see cref = "pFormName" /> property in the <see cref = "FORM_INFO_1" /> object.
	'''   This mean that GetPaperSizes return unique indexed key IF the pFormName is unique.
	''' </remarks>
	Public Function GetPaperSizes(Optional ByVal onlyUserDefined As Boolean = False) As IDictionary(Of String, Int32)
		' Fails before any native call if the platform is not Win32NT or no printer name was
		' captured.
		CheckSupported()

		Dim hPrinter = IntPtr.Zero
		Try
			Dim defaults = New Externals.PRINTER_DEFAULTS With {.DesiredAccess = Externals.PRINTER_ACCESS_MASK.PRINTER_ACCESS_USE}

			If Not Externals.OpenPrinter(_printerName, hPrinter, defaults) Then
				Dim win32ErrorNumber As Int32 = Marshal.GetLastWin32Error
				Dim errMessage As String = String.Format("Errore nell'esecuzione di Externals.OpenPrinter: WIN32ERR='{0}'", win32ErrorNumber)
				LogError("CPSM.GetPaperSizes", errMessage)
				Throw New Win32Exception(win32ErrorNumber)
			End If

			'---
			Dim tmpResult As Externals.FORM_INFO_1() = InternalEnumForms(hPrinter)

			'---
			Dim result = New Dictionary(Of String, Int32)(tmpResult.Length) 'Key: paper name; Value: index

			' Uses the position in the full enumeration, so skipped forms still advance i. Indexes
			' can have gaps, e.g. keeping only forms 2 and 5 gives values 3 and 6.
			For i As Integer = 0 To tmpResult.Length - 1
				Dim inf = tmpResult(i)

				' The code treats Flags = 0 as user-defined. Every other flag value is dropped
				' when onlyUserDefined is set.
				If onlyUserDefined AndAlso (inf.Flags <> 0) Then
					Continue For
				End If

				Dim paperName As String = inf.pFormName

				If String.IsNullOrEmpty(paperName) Then
					'se non ha il nome, non lo posso gestire
					Continue For
				End If

				' Dictionary.Add throws ArgumentException if two enumerated forms share exactly
				' the same name.
				result.Add(paperName, i + 1)
			Next

			Return result
		Finally
			If Not hPrinter.Equals(IntPtr.Zero) Then
				Externals.ClosePrinter(hPrinter)
			End If
		End Try
	End Function

	''' <summary>
	'''   Get the list of avalable paper sizes
	''' </summary>
	''' <param name = "onlyUserDefined">if <value>true</value> return all sizes defined by the user, i.e. all custom paper size.</param>
	''' <returns>List of <see cref = "Externals.FORM_INFO_1" /></returns>
	Public Function GetPaperSizesInfo(Optional ByVal onlyUserDefined As Boolean = False) As IList(Of Externals.FORM_INFO_1)
		CheckSupported()

		Dim hPrinter = IntPtr.Zero
		Try
			Dim defaults = New Externals.PRINTER_DEFAULTS With {.DesiredAccess = Externals.PRINTER_ACCESS_MASK.PRINTER_ACCESS_USE}

			If Not Externals.OpenPrinter(_printerName, hPrinter, defaults) Then
				Dim win32ErrorNumber As Int32 = Marshal.GetLastWin32Error
				Dim errMessage As String = String.Format("Errore nell'esecuzione di Externals.OpenPrinter: WIN32ERR='{0}'", win32ErrorNumber)
				LogError("CPSM.GetPaperSizes", errMessage)
				Throw New Win32Exception(win32ErrorNumber)
			End If

			'---
			Dim tmpResult As Externals.FORM_INFO_1() = InternalEnumForms(hPrinter)

			'---
			Dim result = New List(Of Externals.FORM_INFO_1)(tmpResult.Length)

			' Applies the same filters as GetPaperSizes, so both methods return the same forms.
			For i As Integer = 0 To tmpResult.Length - 1
				Dim inf = tmpResult(i)

				If onlyUserDefined AndAlso (inf.Flags <> 0) Then
					Continue For
				End If

				If String.IsNullOrEmpty(inf.pFormName) Then
					'se non ha il nome, non lo posso gestire
					Continue For
				End If

				result.Add(inf)
			Next

			Return result
		Finally
			If Not hPrinter.Equals(IntPtr.Zero) Then
				Externals.ClosePrinter(hPrinter)
			End If
		End Try
	End Function

	Public Function DeleteCustomFormat(ByVal paperName As String) As Boolean
		CheckSupported()

		If String.IsNullOrEmpty(paperName) Then
			Throw New ArgumentException("paperName undefined", "paperName")
		End If

		Dim hPrinter As IntPtr = IntPtr.Zero
		Try
			Dim defaults = New Externals.PRINTER_DEFAULTS With {.DesiredAccess = Externals.PRINTER_ACCESS_MASK.PRINTER_ACCESS_USE}

			If Not Externals.OpenPrinter(_printerName, hPrinter, defaults) Then
				Dim win32ErrorNumber As Int32 = Marshal.GetLastWin32Error
				Dim errMessage As String = String.Format("Errore nell'esecuzione di Externals.OpenPrinter: WIN32ERR='{0}'", win32ErrorNumber)
				LogError("CPSM.DeleteCustomFormat", errMessage)
				Throw New Win32Exception(win32ErrorNumber)
			End If

			'---
			If (GetPaperSizes.Any(Function(item) String.Equals(item.Key, paperName, StringComparison.InvariantCultureIgnoreCase))) Then
				' DeleteForm receives the caller's spelling of the name, not the enumerated one.
				If Not Externals.DeleteForm(hPrinter, paperName) Then
					Dim win32ErrorNumber As Int32 = Marshal.GetLastWin32Error
					Dim errMessage As String = String.Format("Errore nell'esecuzione di Externals.DeleteForm: WIN32ERR='{0}'", win32ErrorNumber)
					LogError("CPSM.DeleteCustomFormat", errMessage)
					Throw New Win32Exception(win32ErrorNumber)
				End If

				Return True
			Else
				' An unknown name is reported as False, not as an exception.
				Return False
			End If

		Finally
			If Not hPrinter.Equals(IntPtr.Zero) Then
				Externals.ClosePrinter(hPrinter)
			End If
		End Try
	End Function

	''' <summary>
	'''   Crea un formato personalizzato
	''' </summary>
	''' <param name = "paperName">Nome del formato</param>
	''' <param name = "size">Dimensione in cm</param>
	''' <returns>
	'''   <value>True</value> if created successfully, <value>False</value> if already exist (with the same name)
	''' </returns>
	''' <remarks>
	'''   L'imageable area coinciderà con l'interna pagina.
	'''   Le dimensioni del formato sono in millesimi di millimetro: 1 cm vale 10000.
	''' </remarks>
	Public Function AddCustomFormat(ByVal paperName As String, ByVal size As Size) As Boolean
		CheckSupported()

		If String.IsNullOrEmpty(paperName) Then
			Throw New ArgumentException("paperName undefined", "paperName")
		End If

		' Only a size with both dimensions 0 is rejected. A size with one zero dimension passes.
		If size = size.Empty Then
			Throw New ArgumentException("size empty", "size")
		End If

		Dim hPrinter As IntPtr = IntPtr.Zero
		Try
			Dim defaults = New Externals.PRINTER_DEFAULTS With {.DesiredAccess = Externals.PRINTER_ACCESS_MASK.PRINTER_ACCESS_USE}

			If Not Externals.OpenPrinter(_printerName, hPrinter, defaults) Then
				Dim win32ErrorNumber As Int32 = Marshal.GetLastWin32Error
				Dim errMessage As String = String.Format("Errore nell'esecuzione di Externals.OpenPrinter: WIN32ERR='{0}'", win32ErrorNumber)
				LogError("CPSM.AddCustomFormat", errMessage)
				Throw New Win32Exception(win32ErrorNumber)
			End If

			'---
			If (GetPaperSizes.Any(Function(item) String.Equals(item.Key, paperName, StringComparison.InvariantCultureIgnoreCase))) Then
				Return False
			End If

			' The new form gets Flags 0, so GetPaperSizes(True) will list it afterwards.
			Dim formInfo = CreateFormInfo(paperName, size)
			If Not Externals.AddForm(hPrinter, 1, formInfo) Then
				Dim win32ErrorNumber = Marshal.GetLastWin32Error
				Dim errMessage As String = String.Format("Errore nell'esecuzione di Externals.AddForm: WIN32ERR='{0}'", win32ErrorNumber)
				LogError("CPSM.AddCustomFormat", errMessage)
				Throw New Win32Exception(win32ErrorNumber)
			End If

			Return True
		Finally
			If Not hPrinter.Equals(IntPtr.Zero) Then
				Externals.ClosePrinter(hPrinter)
			End If
		End Try
	End Function

	''' <summary>
	'''   Ottiene, se esiste, le informazioni di un formato.
	''' </summary>
	''' <param name = "paperName">Nome del formato</param>
	''' <returns>FORM_INFO_1 se esiste, altrimenti <value>Nothing</value></returns>
	Private Function InternalGetCustomFormat(ByVal hPrinter As IntPtr, ByVal paperName As String) As Externals.FORM_INFO_1
		Dim bufferSize As Integer = 0

		Dim buffer As IntPtr = IntPtr.Zero

		'Get the required buffer size
		Externals.GetForm(hPrinter, paperName, 1, buffer, 0, bufferSize)
		Dim isOperationOk As Boolean
		Try
			buffer = Marshal.AllocCoTaskMem(bufferSize)
			Dim nBytes As Integer = 0
			isOperationOk = Externals.GetForm(hPrinter, paperName, 1, buffer, bufferSize, nBytes)

			' A failed lookup, including an unknown name, throws Win32Exception. Callers get an
			' exception rather than Nothing.
			If Not isOperationOk Then
				Dim win32ErrorNumber As Int32 = Marshal.GetLastWin32Error
				Dim errMessage As String = String.Format("Errore nell'esecuzione di Externals.GetForm: WIN32ERR='{0}'", win32ErrorNumber)
				LogError("CPSM.InternalGetCustomFormat", errMessage)
				Throw New Win32Exception(win32ErrorNumber)
			End If

			If isOperationOk Then
				' The structure must be read here, before the Finally block frees the buffer it
				' points into.
				Return DirectCast(Marshal.PtrToStructure(buffer, GetType(Externals.FORM_INFO_1)), Externals.FORM_INFO_1)
			Else
				Return Nothing
			End If

		Finally
			If Not buffer.Equals(IntPtr.Zero) Then
				Marshal.FreeCoTaskMem(buffer)
			End If
		End Try
	End Function

	''' <summary>
	'''   Ottiene, se esiste, le informazioni di un formato.
	''' </summary>
	''' <param name = "paperName">Nome del formato</param>
	''' <returns>FORM_INFO_1 se esiste, altrimenti <value>Nothing</value></returns>
	Public Function GetCustomFormat(ByVal paperName As String) As Externals.FORM_INFO_1
		CheckSupported()

		If String.IsNullOrEmpty(paperName) Then
			Throw New ArgumentException("paperName undefined", "paperName")
		End If

		Dim hPrinter As IntPtr = IntPtr.Zero
		Try
			Dim defaults = New Externals.PRINTER_DEFAULTS With {.DesiredAccess = Externals.PRINTER_ACCESS_MASK.PRINTER_ACCESS_USE}

			If Not Externals.OpenPrinter(_printerName, hPrinter, defaults) Then
				Dim win32ErrorNumber = Marshal.GetLastWin32Error
				Dim errMessage As String = String.Format("Errore nell'esecuzione di Externals.OpenPrinter: WIN32ERR='{0}'", win32ErrorNumber)
				LogError("CPSM.GetCustomFormat", errMessage)
				Throw New Win32Exception(win32ErrorNumber)
			End If

			'---
			Return InternalGetCustomFormat(hPrinter, paperName)
		Finally
			If Not hPrinter.Equals(IntPtr.Zero) Then
				Externals.ClosePrinter(hPrinter)
			End If
		End Try
	End Function

	''' <summary>
	'''   Modifica un formato personalizzato
	''' </summary>
	''' <param name = "paperName">Nome del formato</param>
	''' <param name = "formInfo"></param>
	''' <returns>
	'''   <value>True</value> if updated successfully
	''' </returns>
	Friend Function UpdateCustomFormat(ByVal paperName As String, ByVal formInfo As CLSFW_JSONPARSER.FormInfo) As Boolean
		CheckSupported()

		If String.IsNullOrEmpty(paperName) Then
			Throw New ArgumentNullException("paperName")
		End If

		If formInfo Is Nothing Then
			Throw New ArgumentNullException("formInfo")
		End If

		' formInfo.name is only checked for presence. The form is re-added under its existing
		' name, which UpdateFormInfo does not change.
		If String.IsNullOrEmpty(formInfo.name) Then
			Throw New ArgumentException("paperName undefined", "formInfo")
		End If
		LogInfo("CPSM.UpdateCustomFormat", String.Format("paperName '{0}'", paperName))

		Dim hPrinter As IntPtr = IntPtr.Zero
		Try
			Dim defaults = New Externals.PRINTER_DEFAULTS With {.DesiredAccess = Externals.PRINTER_ACCESS_MASK.PRINTER_ACCESS_USE}

			If Not Externals.OpenPrinter(_printerName,
			                             hPrinter,
			                             defaults) Then
				Dim win32ErrorNumber = Marshal.GetLastWin32Error
				Dim errMessage As String = String.Format("Errore nell'esecuzione di Externals.OpenPrinter: WIN32ERR='{0}'", win32ErrorNumber)
				LogError("CPSM.UpdateCustomFormat", errMessage)
				Throw New Win32Exception(win32ErrorNumber)
			End If

			'---
			Dim fm As Externals.FORM_INFO_1 = InternalGetCustomFormat(hPrinter, paperName)

			' This catches a lookup that returned a different form. This overload throws on a
			' mismatch, while the Size overload returns False.
			If Not String.Equals(fm.pFormName, paperName, StringComparison.InvariantCultureIgnoreCase) Then
				Dim errMessage As String = String.Format("atteso '{0}' ma trovato '{1}'", paperName, fm.pFormName)
				LogError("CPSM.UpdateCustomFormat", errMessage)
				Throw New ArgumentOutOfRangeException("paperName", errMessage)
			End If

			' The sizes and imageable area are copied as given. Unlike the Size overload, no ×10000
			' scaling is applied.
			UpdateFormInfo(fm, formInfo)

			' The old form is deleted before it is re-added under the same name. If AddForm then
			' fails, the form stays deleted.
			If Not Externals.DeleteForm(hPrinter, paperName) Then
				Dim win32ErrorNumber = Marshal.GetLastWin32Error
				Dim errMessage As String = String.Format("Errore nell'esecuzione di Externals.DeleteForm: WIN32ERR='{0}'", win32ErrorNumber)
				LogError("CPSM.UpdateCustomFormat", errMessage)
				Throw New Win32Exception(win32ErrorNumber)
			End If
			Dim logofrmt As String = String.Format("Formato '{0}' cancellato correttamente", paperName)
			LogInfo("CPSM.UpdateCustomFormat", logofrmt)

			If Not Externals.AddForm(hPrinter, 1, fm) Then
				Dim win32ErrorNumber = Marshal.GetLastWin32Error
				Dim errMessage As String = String.Format("Errore nell'esecuzione di Externals.AddForm: WIN32ERR='{0}'", win32ErrorNumber)
				LogError("CPSM.UpdateCustomFormat", errMessage)
				Throw New Win32Exception(win32ErrorNumber)
			End If
			logofrmt = String.Format("Formato '{0}' ricreato correttamente", paperName)
			LogInfo("CPSM.UpdateCustomFormat", logofrmt)

			Return True
		Finally
			If Not hPrinter.Equals(IntPtr.Zero) Then
				Externals.ClosePrinter(hPrinter)
			End If
		End Try
	End Function

	''' <summary>
	'''   Modifica un formato personalizzato
	''' </summary>
	''' <param name = "paperName">Nome del formato</param>
	''' <param name = "size">Dimensione in cm</param>
	''' <returns>
	'''   <value>True</value> if updated successfully, <value>False</value> if the name found differs
	''' </returns>
	''' <remarks>Vedi <see cref = "AddCustomFormat(String, Size)" /> per unità di misura e imageable area.</remarks>
	Public Function UpdateCustomFormat(ByVal paperName As String, ByVal size As Size) As Boolean
		CheckSupported()

		If String.IsNullOrEmpty(paperName) Then
			Throw New ArgumentException("paperName undefined", "paperName")
		End If

		If size = size.Empty Then
			Throw New ArgumentException("size empty", "size")
		End If

		Dim hPrinter As IntPtr = IntPtr.Zero
		Try
			Dim defaults = New Externals.PRINTER_DEFAULTS With {.DesiredAccess = Externals.PRINTER_ACCESS_MASK.PRINTER_ACCESS_USE}

			If Not Externals.OpenPrinter(_printerName, hPrinter, defaults) Then
				Dim win32ErrorNumber = Marshal.GetLastWin32Error
				Dim errMessage As String = String.Format("Errore nell'esecuzione di Externals.OpenPrinter: WIN32ERR='{0}'", win32ErrorNumber)
				LogError("CPSM.UpdateCustomFormat", errMessage)
				Throw New Win32Exception(win32ErrorNumber)
			End If

			'---
			Dim fm As Externals.FORM_INFO_1 = InternalGetCustomFormat(hPrinter, paperName)

			' A mismatch is logged and reported as False. Nothing is deleted in that case.
			If Not String.Equals(fm.pFormName, paperName, StringComparison.InvariantCultureIgnoreCase) Then
				LogError("CPSM.UpdateCustomFormat", String.Format("atteso '{0}' ma trovato '{1}'", paperName, fm.pFormName))
				Return False
			End If

			UpdateFormInfo(fm, size)

			' Same delete-then-add order as the other overload. A failed AddForm leaves the form
			' deleted.
			If Not Externals.DeleteForm(hPrinter, paperName) Then
				Dim win32ErrorNumber = Marshal.GetLastWin32Error
				Dim errMessage As String = String.Format("Errore nell'esecuzione di Externals.DeleteForm: WIN32ERR='{0}'", win32ErrorNumber)
				LogError("CPSM.UpdateCustomFormat", errMessage)
				Throw New Win32Exception(win32ErrorNumber)
			End If
			Dim logofrmt As String = String.Format("Formato '{0}' cancellato correttamente", paperName)
			LogInfo("CPSM.UpdateCustomFormat", logofrmt)

			If Not Externals.AddForm(hPrinter, 1, fm) Then
				Dim win32ErrorNumber = Marshal.GetLastWin32Error
				Dim errMessage As String = String.Format("Errore nell'esecuzione di Externals.AddForm: WIN32ERR='{0}'", win32ErrorNumber)
				LogError("CPSM.UpdateCustomFormat", errMessage)
				Throw New Win32Exception(win32ErrorNumber)
			End If
			logofrmt = String.Format("Formato '{0}' ricreato correttamente", paperName)
			LogInfo("CPSM.UpdateCustomFormat", logofrmt)

			Return True
		Finally
			If Not hPrinter.Equals(IntPtr.Zero) Then
				Externals.ClosePrinter(hPrinter)
			End If
		End Try
	End Function

	''' <summary>
	'''   Create <see cref = "Externals.FORM_INFO_1" />
	''' </summary>
	''' <param name = "paperName">Name of the paper format/size</param>
	''' <param name = "size">Dimension in cm</param>
	''' <returns></returns>
	Private Function CreateFormInfo(ByVal paperName As String, ByVal size As Size) As Externals.FORM_INFO_1
		Dim form = New Externals.FORM_INFO_1
		form.pFormName = paperName

		UpdateFormInfo(form, size)

		Return form
	End Function

	''' <summary>
	'''   Aggiorna il Form con le dimensioni ricevute.
	'''   Set Size: size * 10000
	'''   Set  imageableArea = {0, 0, size.height * 10000, size.width * 10000}]
	''' </summary>
	''' <param name = "formInfo"></param>
	''' <param name = "size"></param>
	Public Sub UpdateFormInfo(ByRef formInfo As Externals.FORM_INFO_1, ByVal size As Size)
		' Resets Flags to 0, the value GetPaperSizes(True) treats as user-defined.
		formInfo.Flags = 0
		' Scales cm to thousandths of a millimetre, e.g. Size(21, 29) becomes 210000 × 290000. Widths
		' above 214748 overflow Int32, and CInt then throws OverflowException.
		formInfo.Size.Width = CInt(size.Width * 10000.0)
		formInfo.Size.Height = CInt(size.Height * 10000.0)

		' The imageable area covers the whole page, from (0, 0) to (Width, Height).
		formInfo.ImageableArea.Left = 0
		formInfo.ImageableArea.Right = formInfo.Size.Width

		formInfo.ImageableArea.Top = 0
		formInfo.ImageableArea.Bottom = formInfo.Size.Height
	End Sub

	Private Sub UpdateFormInfo(ByRef formInfo As Externals.FORM_INFO_1, ByVal tempInfo As CLSFW_JSONPARSER.FormInfo)
		' Same Flags reset as the Size overload. All other values come straight from tempInfo.
		formInfo.Flags = 0

		formInfo.Size.Width = tempInfo.size.width
		formInfo.Size.Height = tempInfo.size.height

		formInfo.ImageableArea.Top = tempInfo.imageableArea.top
		formInfo.ImageableArea.Left = tempInfo.imageableArea.left
		formInfo.ImageableArea.Bottom = tempInfo.imageableArea.bottom
		formInfo.ImageableArea.Right = tempInfo.imageableArea.right
	End Sub
	''' <summary>
	'''   Ottiene tutti i formati di carta previsti dalla stampante.
	'''   Sono i formati standard + formati personalizzati, anche quelli non più usati e non cancellati.
	''' </summary>
	''' <param name = "hPrinter"></param>
	''' <returns></returns>
	Private Function InternalEnumForms(ByVal hPrinter As IntPtr) As Externals.FORM_INFO_1()
		If hPrinter.Equals(IntPtr.Zero) Then
			Throw New ArgumentNullException("hPrinter")
		End If

		Dim bufferSize = 0
		Dim numBuffers = 0
		Dim buffer = IntPtr.Zero
		' This first call only fills bufferSize with the byte count needed, so its result is
		' ignored.
		Externals.EnumForms(hPrinter, 1, buffer, 0, bufferSize, numBuffers)

		Try
			buffer = Marshal.AllocCoTaskMem(bufferSize)
			numBuffers = 0
			Dim bytesReceived = 0
			' The code treats the last out argument as the number of structures. Despite its name,
			' bytesReceived sizes the array and bounds the loop.
			If Not Externals.EnumForms(hPrinter, 1, buffer, bufferSize, numBuffers, bytesReceived) Then
				Throw New ApplicationException(String.Format("Failed to enum available paper sizes, System error number: {0}", Marshal.GetLastWin32Error()))
			End If

			'---
			Dim startOfUsefulData = buffer.ToInt64()
			Dim structSize = Marshal.SizeOf(GetType(Externals.FORM_INFO_1))

			' When no forms are returned, bytesReceived is 0 and this creates an empty array.
			Dim paperSizes(bytesReceived - 1) As Externals.FORM_INFO_1
			For I As Integer = 0 To bytesReceived - 1
				Dim itemLocation = New IntPtr(startOfUsefulData + (structSize * I))
				' Each item is copied out before the Finally block frees the shared buffer.
				paperSizes(I) = DirectCast(Marshal.PtrToStructure(itemLocation, GetType(Externals.FORM_INFO_1)), Externals.FORM_INFO_1)
			Next
			Return paperSizes
		Finally
			If Not buffer.Equals(IntPtr.Zero) Then
				Marshal.FreeCoTaskMem(buffer)
			End If
		End Try
	End Function

	''' <summary>
	'''   Controlla che la classe possa funzionare su questa piattaforma
	''' </summary>
	Private Sub CheckSupported()
		' Every public method calls this first, so an unsupported platform fails before a printer
		' is opened.
		Dim platformId As PlatformID = Environment.OSVersion.Platform
		If PlatformID.Win32NT <> platformId Then
			Throw New NotSupportedException(String.Format("Expected 'PlatformID.Win32NT' but was {0}", platformId))
		End If

		If String.IsNullOrEmpty(_printerName) Then
			Throw New ArgumentException("printerName undefined")
		End If
	End Sub
End Class
End Namespace
