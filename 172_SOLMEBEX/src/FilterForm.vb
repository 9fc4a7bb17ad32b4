''' <summary>
''' Dialog that edits one pivot field's filter. Checked list items are the values the grid will
''' show. The choice reaches the grid only when ApplyFilters is called.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class FilterForm
    Private ReadOnly _myParent As InteropUserControl
    Private ReadOnly _myFieldName As String

    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Included values are added checked and excluded values unchecked, so the list starts out
    ''' matching the grid's current filter.
    ''' </summary>
    Sub New(ByVal parentControl As InteropUserControl, ByVal fieldName As String)
        Me.New()
        _myParent = parentControl
        _myFieldName = fieldName

        Dim i As Long

        Dim pfield As DevExpress.XtraPivotGrid.PivotGridField
        With _myParent
            pfield = .PGRID_NET.Fields(_myFieldName)
            Dim pfieldFW As CLSFW_PFIELD = .Field(_myFieldName)
            Dim ml As Object = InteropUserControl.gcls_MULTILINGUA
            Dim s As String = ml.TranslateString("Filtri")
            chkShowAll.Text = ml.TranslateString("Mostra tutti")
            chkShowBlanks.Text = ml.TranslateString("Mostra vuoti")
            Cancel_Button.Text = ml.TranslateString(Cancel_Button.Text)
            Me.Text = String.Format("{0} - {1}", s, pfield.Caption)
            Dim includedValues = pfield.FilterValues.ValuesIncluded
            Dim excludedValues = pfield.FilterValues.ValuesExcluded

            ' Show all starts checked only when nothing is excluded.
            If excludedValues.Length = 0 Then
                chkShowAll.Checked = True
            Else
                chkShowAll.Checked = False
            End If

            ' When blanks filtering is not allowed, the box is forced checked and hidden. When the
            ' field has no nulls, it is only hidden and its value is never applied.
            If pfieldFW.AllowShowBlanksFilter Then
                If pfield.HasNullValues Then
                    chkShowBlanks.Checked = pfield.FilterValues.ShowBlanks
                Else
                    chkShowBlanks.Visible = False
                    chkShowBlanks.Enabled = False
                End If
            Else
                chkShowBlanks.Checked = True
                chkShowBlanks.Visible = False
                chkShowBlanks.Enabled = False
            End If

            ' On an error the message is shown and the list keeps whatever values were already
            ' added.
            Try

                For i = 0 To includedValues.Length - 1
                    CheckedListBox1.Items.Add(includedValues(i), True)
                Next

                For i = 0 To excludedValues.Length - 1
                    CheckedListBox1.Items.Add(excludedValues(i), False)
                Next

            Catch ex As Exception
                .BRIRENEXMsgBox("errore filtro", MsgBoxStyle.OkOnly, "")
            End Try

        End With

    End Sub

    ''' <summary>
    ''' The form is only hidden, so the checked items stay readable for ApplyFilters after the
    ''' dialog returns.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Public Sub ApplyFilters()

        Dim lists As New List(Of Object)

        With _myParent
            Dim field = .PGRID_NET.Fields(_myFieldName)
            Dim item As Object

            ' EndUpdate sits in Finally so the grid is released even if SetValues throws.
            .PGRID_NET.BeginUpdate()
            Try

                For Each item In CheckedListBox1.CheckedItems
                    lists.Add(item)
                Next

                field.FilterValues.SetValues(lists, DevExpress.XtraPivotGrid.PivotFilterType.Included, True, True)
                ' Matches the constructor, which hides the box for fields without null values.
                If field.HasNullValues Then
                    field.FilterValues.ShowBlanks = chkShowBlanks.Checked
                End If
            Catch ex As Exception
                .BRIRENEXMsgBox("Errore definizione filtro", MsgBoxStyle.OkOnly, "")
            Finally
                .PGRID_NET.EndUpdate()
            End Try


        End With

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handles Click rather than CheckedChanged, so setting Checked from code does not re-run this
    ''' loop.
    ''' </summary>
    Private Sub chkShowAll_Click(sender As System.Object, e As System.EventArgs) Handles chkShowAll.Click
        Dim chkStato = chkShowAll.Checked
        For i As Integer = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, chkStato)
        Next
    End Sub

    Private Sub CheckedListBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        ' An empty list gives 0 = 0, which leaves Show all checked.
        Dim allChecked As Boolean = (CheckedListBox1.CheckedItems.Count = CheckedListBox1.Items.Count)
        chkShowAll.Checked = allChecked
    End Sub
End Class
