' Exposes user32 SetParent, which reparents a native window under another window handle.
Imports System.Security

Friend Module NativeMethods
    Public Declare Auto Function SetParent Lib "user32.dll" (ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr) As IntPtr
End Module
