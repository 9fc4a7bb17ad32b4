' Loads connection records from DALConnessioni into a binding source shown in a grid, saves them
' back through the same object when the navigator's save button is clicked, and rolls back grid
' edits that fail.
Imports SolraDex.Interceptor.PropertyCodes

Public Class GestioneConnessioni
    ''' <summary>
    ''' One instance serves both Load and Save.
    ''' </summary>
    Private d As New SolraDex.Interceptor.PropertyCodes.DALConnessioni
    Private Sub ConnessioniBindingNavigatorSaveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnessioniBindingNavigatorSaveItem.Click
        d.Save(ConnessioniBindingSource.DataSource)
    End Sub

    Private Sub frmConnessioni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConnessioniBindingSource.DataSource = d.Load
    End Sub

    Private Sub ConnessioniDataGridView_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles ConnessioniDataGridView.DataError
        ' Rolls back the failing row so the grid keeps its previous values.
        ConnessioniBindingSource.CurrencyManager.CancelCurrentEdit()
        e.Cancel = True
        ' Stops the grid's default error dialog, leaving only the message below.
        e.ThrowException = False
        MsgBox("Chiave già esistente", MsgBoxStyle.Information, Me.Text)
    End Sub
End Class
