Imports Microsoft.Win32

''' <summary>Conversions and focus wiring for a UserControl hosted as an ActiveX control.</summary>
Friend Module ActiveXControlHelpers

    Public Function GetOleColorFromColor(ByVal color As Color) As Integer
        Return ColorTranslator.ToOle(color)
    End Function

    Public Function GetColorFromOleColor(ByVal oleColor As Integer) As Color
        Return ColorTranslator.FromOle(oleColor)
    End Function

    ''' <summary>
    ''' Called when the control loses focus. Focus moves inside a Windows Forms host by itself; a COM
    ''' container is told through its site, which this library has not got, so nothing more is done.
    ''' </summary>
    Public Sub HandleFocus(ByVal control As UserControl)
    End Sub

    ''' <summary>Runs the handler when the control, or any control inside it, loses focus.</summary>
    Public Sub WireUpHandlers(ByVal control As Control, ByVal handler As EventHandler)
        AddHandler control.LostFocus, handler
        For Each child As Control In control.Controls
            WireUpHandlers(child, handler)
        Next
    End Sub

End Module

''' <summary>Registry entries that make a COM-registered UserControl an ActiveX control.</summary>
Friend Module ComRegistration

    Public Sub RegisterControl(ByVal t As Type)
        Using key As RegistryKey = Registry.ClassesRoot.CreateSubKey("CLSID\" & t.GUID.ToString("B"))
            key.CreateSubKey("Control").Close()
            Using misc As RegistryKey = key.CreateSubKey("MiscStatus")
                misc.SetValue("", "131457")
            End Using
        End Using
    End Sub

    Public Sub UnregisterControl(ByVal t As Type)
        Using key As RegistryKey = Registry.ClassesRoot.OpenSubKey("CLSID\" & t.GUID.ToString("B"), True)
            If key Is Nothing Then Return
            key.DeleteSubKey("Control", False)
            key.DeleteSubKey("MiscStatus", False)
        End Using
    End Sub

End Module
