' Declares the COM-facing contract for opening views by company code and view type, and the enum
' that selects the view. The control in this program calls SetMESFolderPath, then
' InitXafApplication, then OpenXafViewWithHandle.
Imports System.Runtime.InteropServices

<Guid("6C025007-4948-4ADA-A317-32AE85D3C86B")>
Public Interface IMESExternalOpener5
    Sub SetMESFolderPath(MESFolderPath As String)
    Sub InitXafApplication(dbServer As String, dbName As String, UsernameUtente As String, PassUtente As String)
    Sub OpenXafView(codAzienda As Integer, viewType As ViewTypeEnum5)
    ''' <summary>
    ''' The control wraps the returned integer in an IntPtr and resolves it as a window handle.
    ''' </summary>
    Function OpenXafViewWithHandle(codAzienda As Integer, view As ViewTypeEnum5, Optional doSetParent As Boolean = False, Optional handleParent As Integer = 0) As Integer
End Interface

<Guid("9F0CEF4B-D355-4163-AA89-DE7169AB8BB8")>
Public Enum ViewTypeEnum5
    SinotticoImpianti
    SinotticoOperatori
    SitOrd
    OrdInMacc
    OrdSosp
    DichDiProd
    FermiPerMacc
    FermiPerOper
    Scarti
    MatScar
    IntLotti
    StatProd
    StatFermi
    StatScarti
    IntParamEstODL
    IntParamEstRis
    IntPresenze
    IntOreDip
    IntStatoImpDich
    EventiDiProdConf
End Enum
