' Windows Forms editor that reads property-type records from an XML file into a binding source and
' writes them back through a DALTipiProprieta object. That object is created lazily from
' nomefilexml on first use, so the file name must be set before loading.
Imports SolraDex.Interceptor.PropertyCodes
Public Class CodiciProprieta
    Public nomefilexml As String = "proprietàTecniche.xml"
    Private dtp As DALTipiProprieta
    ''' <summary>
    ''' The file name is read only when the object is first created, so changing nomefilexml
    ''' afterwards has no effect unless the setter replaces the object.
    ''' </summary>
    Private Property d() As DALTipiProprieta
        Get
            If dtp Is Nothing Then
                dtp = New DALTipiProprieta(nomefilexml)
            End If
            Return dtp
        End Get
        Set(ByVal value As DALTipiProprieta)
            dtp = value
        End Set
    End Property
    Private Sub CollectionOfProprietàBindingNavigatorSaveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CollectionOfProprietàBindingNavigatorSaveItem.Click
        SaveData()
    End Sub
    Private Sub frmCodProp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadData()
    End Sub
    Private Sub ToolStripButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Rebinds to a fresh result of d.Load, replacing the current data source along with any
        ' unsaved edits it held.
        LoadData()
    End Sub
    Private Sub SaveData()
        ' Saves the same object that LoadData last bound.
        d.Save(CollectionOfProprietàBindingSource.DataSource)
    End Sub
    Private Sub LoadData()
        CollectionOfProprietàBindingSource.DataSource = d.Load
    End Sub
    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
    End Sub
    Public Sub New(ByVal filexml As String)

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Set before the Load event fires, so the first access to d uses this file.
        Me.nomefilexml = filexml
    End Sub
End Class
