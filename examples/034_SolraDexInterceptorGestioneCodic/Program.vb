Imports System.Windows.Forms

' Example for part 034: does the host program's part (the configuration form of 037 opens it on a
' property-code file) and opens the editor on the technical property codes shipped with part 030.
Module Program

    <STAThread()> _
    Sub Main()
        ' The host program runs in its own folder, where Interceptor\ is kept.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Application.EnableVisualStyles()
        Application.Run(New SolraDex.Interceptor.GestioneCodici.CodiciProprieta("proprietaTecniche.xml"))
    End Sub

End Module
