''' <summary>
''' The field selector ("Personalizza..."), missing from the sources: one line per field of the grid
''' with its caption and whether it is shown; OK applies the choice (at least one field must stay).
''' </summary>
Public Class SelectorDialog
    Inherits System.Windows.Forms.Form

    Private ReadOnly _myParent As InteropUserControl

    Friend WithEvents GridViewColonne As New DataGridView
    Friend WithEvents OK_Button As New Button
    Friend WithEvents Cancel_Button As New Button
    Friend ReadOnly NoSelectedFieldsMsg As String = "Selezionare almeno un campo"

    Public Sub New(ByVal parentControl As InteropUserControl)
        _myParent = parentControl
        Text = "Campi visualizzati"
        ClientSize = New Size(360, 320)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        GridViewColonne.SetBounds(8, 8, 344, 270)
        GridViewColonne.AllowUserToAddRows = False
        GridViewColonne.AllowUserToDeleteRows = False
        GridViewColonne.RowHeadersVisible = False
        GridViewColonne.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "FieldName", .Visible = False})
        GridViewColonne.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "Campo", .HeaderText = "Campo", .ReadOnly = True, .Width = 240})
        GridViewColonne.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "Visibile", .HeaderText = "Visibile", .Width = 80})
        OK_Button.SetBounds(204, 288, 70, 24)
        OK_Button.Text = "OK"
        Cancel_Button.SetBounds(282, 288, 70, 24)
        Cancel_Button.Text = "Annulla"
        Cancel_Button.DialogResult = DialogResult.Cancel
        CancelButton = Cancel_Button
        Controls.AddRange(New Control() {GridViewColonne, OK_Button, Cancel_Button})
        Dim ml As Object = InteropUserControl.gcls_MULTILINGUA
        If ml IsNot Nothing Then
            Text = ml.TranslateString(Text)
            Cancel_Button.Text = ml.TranslateString(Cancel_Button.Text)
            NoSelectedFieldsMsg = ml.TranslateString(NoSelectedFieldsMsg)
        End If
    End Sub

    ''' <summary>Fills one line per field of the grid.</summary>
    Public Sub SelectorDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        GridViewColonne.Rows.Clear()
        For Each f As DevExpress.XtraPivotGrid.PivotGridField In _myParent.PGRID_NET.Fields
            GridViewColonne.Rows.Add(f.FieldName, f.Caption, f.Visible)
        Next
    End Sub

    ''' <summary>Shows the fields that are checked and hides the others.</summary>
    Public Sub ApplyColumnSelector()
        _myParent.PGRID_NET.BeginUpdate()
        Try
            For Each row As DataGridViewRow In GridViewColonne.Rows
                Dim f = _myParent.PGRID_NET.Fields(CStr(row.Cells("FieldName").Value))
                If f IsNot Nothing Then f.Visible = CBool(row.Cells("Visibile").Value)
            Next
        Finally
            _myParent.PGRID_NET.EndUpdate()
        End Try
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        GridViewColonne.EndEdit()
        If Not GridViewColonne.Rows.Cast(Of DataGridViewRow)().Any(Function(r) CBool(r.Cells("Visibile").Value)) Then
            MessageBox.Show(NoSelectedFieldsMsg, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        ApplyColumnSelector()
        DialogResult = DialogResult.OK
        Close()
    End Sub

End Class
