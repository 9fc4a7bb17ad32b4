' Reads, edits, rebuilds and writes printer DEVMODE blobs, wrapping each one in a CLSFW_DEVMODE
' that holds the raw bytes plus fields taken from them. GetDefaultConfig and GetCustomConfig both
' go through InternalGetDevMode, which asks DocumentProperties for the buffer size and then fills
' an unmanaged buffer, optionally showing the driver dialog seeded with existing bytes.
' Deserialize rebuilds a wrapper from stored bytes, UpdateRawData writes edited wrapper fields
' back into those bytes, and SetDefaultConfig pushes them into the printer's level-2 info. Every
' path checks that dmSize + dmDriverExtra equals the byte count, and CreateWrapper requires
' dmDeviceName to be found within the printer name.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes
Imports Microsoft.Win32.SafeHandles
Imports System.Security.Permissions

Namespace Native
<ComVisible(False)> _
Public Class DevmodeManager

	Public Sub New()
	End Sub

	Public Function GetDefaultConfig(ByVal printerName As String) As CLSFW_DEVMODE
		Return InternalGetDevMode(IntPtr.Zero, printerName, False, Nothing)
	End Function

	Public Function GetCustomConfig(ByVal hwnd As IntPtr, ByVal printerName As String, Optional ByRef existingDevmode As CLSFW_DEVMODE = Nothing) As CLSFW_DEVMODE
		Return InternalGetDevMode(hwnd, printerName, True, existingDevmode)
	End Function

	Private Function InternalGetDevMode(ByVal hwnd As IntPtr, ByVal printerName As String, ByVal showConfigDialog As Boolean, ByRef existingDevmode As CLSFW_DEVMODE) As CLSFW_DEVMODE
		Dim pinnedHandle As GCHandle

		If String.IsNullOrEmpty(printerName) Then
			Throw New ArgumentNullException("printerName")
		End If

		' The existing bytes are given to this printer's driver as its input buffer, so a DEVMODE
		' from a different printer is rejected before any native call.
		If existingDevmode IsNot Nothing AndAlso Not String.Equals(printerName, existingDevmode.PrinterName) Then
			Throw New ArgumentException("'existingDevmode.PrinterName' is not equal to 'printerName'", "existingDevmode")
		End If

		Try
			' With mode 0 and null buffers, DocumentProperties returns the full DEVMODE size,
			' including driver-private data. A negative value gives Nothing rather than an
			' exception.
			Dim sizeNeeded As Integer = Externals.DocumentProperties(hwnd, IntPtr.Zero, printerName, IntPtr.Zero, IntPtr.Zero, 0)
			If sizeNeeded < 0 Then
				Return Nothing
			End If

			Dim pDevModeInput As IntPtr = IntPtr.Zero
			Dim mode As Integer
			Dim pDevModeOutput As IntPtr

			If existingDevmode IsNot Nothing Then
				Dim existingData As Byte() = existingDevmode.RawData
				If existingData IsNot Nothing AndAlso existingData.Length > 0 Then
					' The array is pinned so the GC cannot move it while the driver reads through
					' the pointer. If nothing is pinned, the handle stays unallocated and the
					' Finally skips Free.
					pinnedHandle = GCHandle.Alloc(existingData, GCHandleType.Pinned)
					pDevModeInput = pinnedHandle.AddrOfPinnedObject()
				End If
			End If

			If showConfigDialog Then
				mode = 14 'DM_IN_BUFFER Or DM_IN_PROMPT Or DM_OUT_BUFFER
			Else
				mode = 2 'DM_OUT_BUFFER
			End If

			pDevModeOutput = Marshal.AllocHGlobal(sizeNeeded)
			' The Using ties the output buffer to SafeUnmanagedMemoryHandle, so every Return and
			' Throw below passes through its disposal.
			Using New SafeUnmanagedMemoryHandle(pDevModeOutput)
				Dim result As Integer = Externals.DocumentProperties(hwnd, IntPtr.Zero, printerName, pDevModeOutput, pDevModeInput, mode)

				' Cancelling the dialog yields Nothing, the same value as the sizing failure
				' above, so callers cannot tell the two cases apart.
				If result = 2 Then
					'IDCANCEL
					Return Nothing
				End If

				If result = -1 Then
					Throw New ApplicationException(String.Format("Invalid operation: '{0}'", result))
				End If

				Dim dm As DEVMODE
				Dim rawBytes As Byte()

				dm = DirectCast(Marshal.PtrToStructure(pDevModeOutput, GetType(DEVMODE)), DEVMODE)

				' An example of a passing check: sizeNeeded 1200 with dmSize 220 and dmDriverExtra
				' 980.
				If sizeNeeded <> dm.dmSize + dm.dmDriverExtra Then
					Throw New ApplicationException(String.Format("Invalid DEVMODE size: expected '{0}' but was '{1}'", sizeNeeded, dm.dmSize + dm.dmDriverExtra))
				End If

				' The whole buffer is copied, not only the DEVMODE structure, so the driver's
				' private settings travel with the wrapper.
				rawBytes = Helper.Copy(pDevModeOutput, sizeNeeded)
				Return CreateWrapper(printerName, dm, rawBytes)
			End Using
		Finally
			If pinnedHandle.IsAllocated Then
				pinnedHandle.Free()
			End If
		End Try
	End Function

	Public Function SetDefaultConfig(ByVal dm As CLSFW_DEVMODE) As Boolean
		Dim bytesNeeded As Integer
		Dim bytesCopied As Integer

		If dm Is Nothing Then
			Throw New ArgumentNullException("dm")
		End If

		Dim hPrinter As IntPtr = IntPtr.Zero
		Try
			' &HF000C is PRINTER_ALL_ACCESS, which level-2 SetPrinter requires.
			Dim defaults = New Externals.PRINTER_DEFAULTS With {.DesiredAccess = CType(&HF000C, Externals.PRINTER_ACCESS_MASK)}

			If Not Externals.OpenPrinter(dm.PrinterName, hPrinter, defaults) Then
				Throw New Win32Exception(Marshal.GetLastWin32Error())
			End If

			' The first call passes no buffer and only learns bytesNeeded; its return value is
			' ignored.
			Externals.GetPrinter(hPrinter, 2, IntPtr.Zero, 0, bytesNeeded)
			If bytesNeeded <= 0 Then
				Throw New ApplicationException("Unable to allocate memory for printer info")
			End If

			Dim pPrinterInfo As IntPtr = Marshal.AllocHGlobal(bytesNeeded)
			Using New SafeUnmanagedMemoryHandle(pPrinterInfo)
				If Not Externals.GetPrinter(hPrinter, 2, pPrinterInfo, bytesNeeded, bytesCopied) Then
					Throw New Win32Exception(Marshal.GetLastWin32Error())
				End If

				Dim printerInfo As Externals.PRINTER_INFO_2
				Dim devModeSize As Integer
				Dim rawData As Byte()
				Dim pDevMode As IntPtr

				printerInfo = DirectCast(Marshal.PtrToStructure(pPrinterInfo, GetType(Externals.PRINTER_INFO_2)), Externals.PRINTER_INFO_2)

				devModeSize = Externals.DocumentProperties(IntPtr.Zero, hPrinter, dm.PrinterName, IntPtr.Zero, IntPtr.Zero, 0)
				rawData = dm.RawData
				' The stored blob must match the size the driver reports now. A blob from another
				' driver or version would differ in length and is refused.
				If rawData.Length <> devModeSize Then
					Throw New ArgumentOutOfRangeException(String.Format("Invalid size: expected '{0}' but was '{1}'", rawData.Length, devModeSize))
				End If

				pDevMode = Marshal.AllocHGlobal(devModeSize)
				Using New SafeUnmanagedMemoryHandle(pDevMode)
					Dim pNewPrinterInfo As IntPtr

					' The managed bytes are written one at a time into the unmanaged buffer that
					' PRINTER_INFO_2.pDevMode will point to.
					For i As Integer = 0 To rawData.Length - 1
						Dim b As Byte = rawData(i)
						Marshal.WriteByte(pDevMode, i, b)
					Next

					printerInfo.pDevMode = pDevMode
					' A null security descriptor makes level-2 SetPrinter leave the printer's
					' security unchanged, so only the DEVMODE is applied.
					printerInfo.pSecurityDescriptor = IntPtr.Zero

					pNewPrinterInfo = Marshal.AllocHGlobal(Marshal.SizeOf(printerInfo))
					Using New SafeUnmanagedMemoryHandle(pNewPrinterInfo)
						' fDeleteOld is False because the target buffer is freshly allocated and
						' holds no structure to release.
						Marshal.StructureToPtr(printerInfo, pNewPrinterInfo, False)

						' Unlike the OpenPrinter and GetPrinter failures, a SetPrinter failure is
						' only traced, and the method returns False.
						If Not Externals.SetPrinter(hPrinter, 2, pNewPrinterInfo, 0) Then
							Trace.WriteLine("SetPrinter failed: " & Marshal.GetLastWin32Error().ToString())
							Return False
						End If
					End Using

					Return True
				End Using
			End Using
		Finally
			If Not hPrinter.Equals(IntPtr.Zero) Then
				Externals.ClosePrinter(hPrinter)
			End If
		End Try
	End Function

	Public Function Deserialize(ByVal bytes As Byte(), ByVal printerName As String) As CLSFW_DEVMODE
		Dim pinnedHandle As GCHandle

		' Null or empty input gives Nothing instead of an exception.
		If bytes Is Nothing OrElse bytes.Length = 0 Then
			Return Nothing
		End If

		Try
			pinnedHandle = GCHandle.Alloc(bytes, GCHandleType.Pinned)

			Dim dm As DEVMODE = DirectCast(Marshal.PtrToStructure(pinnedHandle.AddrOfPinnedObject(), GetType(DEVMODE)), DEVMODE)

			' The same size rule as in InternalGetDevMode applies to bytes loaded from storage.
			If bytes.Length <> dm.dmSize + dm.dmDriverExtra Then
				Throw New ApplicationException(String.Format("Invalid DEVMODE size: expected '{0}' but was '{1}'", bytes.Length, dm.dmSize + dm.dmDriverExtra))
			End If

			Return CreateWrapper(printerName, dm, bytes)
		Finally
			If pinnedHandle.IsAllocated Then
				pinnedHandle.Free()
			End If
		End Try
	End Function

	Public Sub UpdateRawData(ByVal item As CLSFW_DEVMODE)
		If item Is Nothing Then
			Throw New ArgumentNullException("item")
		End If

		Dim rawData As Byte() = item.RawData
		Dim totalSize As Integer
		Dim pinnedHandle As GCHandle

		If rawData Is Nothing OrElse rawData.Length = 0 Then
			Return
		End If

		' CreateWrapper sets TotalSize from dmSize + dmDriverExtra, so a mismatch here means
		' RawData was replaced with a blob of another length.
		totalSize = item.TotalSize
		Try
			pinnedHandle = GCHandle.Alloc(rawData, GCHandleType.Pinned)
			Dim pDevMode As IntPtr = pinnedHandle.AddrOfPinnedObject()

			Dim dm As DEVMODE
			Dim newData As Byte()

			dm = DirectCast(Marshal.PtrToStructure(pDevMode, GetType(DEVMODE)), DEVMODE)

			If rawData.Length <> totalSize Then
				Throw New ApplicationException(String.Format("Invalid DEVMODE size: expected '{0}' but was '{1}'", rawData.Length, totalSize))
			End If

			' Only orientation, paper size, paper source and duplex are written back. Copies and
			' collate stay as they are in the raw bytes.
			dm.dmOrientation = CShort(item.Orientation)
			dm.dmPaperSize = CShort(item.PaperSize)
			dm.dmDefaultSource = CShort(item.PaperSource)
			dm.dmDuplex = CShort(item.Duplex)

			' The structure is written into the pinned array itself, overwriting only its leading
			' DEVMODE portion and leaving the driver-extra bytes intact. The copy then hands a new
			' array to SetRawData.
			Marshal.StructureToPtr(dm, pDevMode, False)

			newData = Helper.Copy(pDevMode, totalSize)
			item.SetRawData(newData)
		Finally
			If pinnedHandle.IsAllocated Then
				pinnedHandle.Free()
			End If
		End Try
	End Sub

	Private Function CreateWrapper(ByVal printerName As String, ByVal dm As DEVMODE, ByVal bytes As Byte()) As CLSFW_DEVMODE
		' A case-insensitive substring test, so a dmDeviceName shorter than the full name still
		' matches, e.g. "Office Laser" within "Office Laser (copy 1)".
		If printerName.IndexOf(dm.dmDeviceName, StringComparison.InvariantCultureIgnoreCase) < 0 Then
			Dim errMessage As String = String.Format("invalid devmode: expected dmDeviceName '{0}' but was '{1}'", printerName, dm.dmDeviceName)
			LogError("CreateWrapper", errMessage)
			Throw New ApplicationException(errMessage)
		End If

		LogDebug("CreateWrapper", String.Format("printerName: '{0}, dmDeviceName: '{1}'", printerName, dm.dmDeviceName))

		Dim wrapper As New CLSFW_DEVMODE()
		wrapper.SetPrinterName(printerName)
		wrapper.SetDriverVersion(dm.dmDriverVersion)
		' UpdateRawData compares this total against the raw data length before patching fields.
		wrapper.SetTotalSize(dm.dmSize + dm.dmDriverExtra)
		wrapper.SetPaperSize(Extract.PaperSize(dm))
		wrapper.SetPaperSource(Extract.PaperSource(dm))
		wrapper.SetDuplex(Extract.Duplex(dm))
		wrapper.SetOrientation(Extract.Orientation(dm))
		wrapper.SetCopies(dm.dmCopies)
		wrapper.SetCollate(Extract.Collate(dm))
		wrapper.SetRawData(bytes)
		Return wrapper
	End Function
End Class
End Namespace
