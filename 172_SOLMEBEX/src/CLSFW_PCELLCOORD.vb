Imports System.Runtime.InteropServices
''' <summary>
''' A cell position of the grid, column X and row Y (missing from the sources).
''' </summary>
<ClassInterface(ClassInterfaceType.AutoDual)>
Public Class CLSFW_PCELLCOORD
    Public Property X As Integer
    Public Property Y As Integer
End Class
