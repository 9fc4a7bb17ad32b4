' Fills the configuration form's lookup lists from the DAL loaders and keeps them in step with the
' current controller and property. RefreshProprietaTecniche keeps two cached tables, one of
' technical property types and one of their allowed values. On each call it clears every row's
' flags, then lets the recursive AddPT overloads mark again the rows that are still reachable,
' including types that depend on a property's selected value. Allowed values left unmarked are
' deleted, and a filtered view of the types feeds the code combo. RefreshComboValoriPossibili then
' shows either a text box or a value combo for the current property.
Imports SolraDex.Interceptor.PropertyCodes

Partial Public Class frmConfigurazione
    Inherits System.Windows.Forms.Form

    Private WithEvents frmLkpTracciato As frmLkpTracciato

    Private Sub RefreshConnessioni()

        ' Blank entry placed at index 0 so the combo can show no connection selected.
        Dim nullItem As New Connessione
        With nullItem
            .Codice = ""
            .Descrizione = ""
        End With
        Dim DALc As New DALConnessioni

        ConnessioneComboBox.ValueMember = "Codice"
        ConnessioneComboBox.DisplayMember = "Descrizione"
        Dim connColl As Connessioni = DALc.Load()
        connColl.Insert(0, nullItem)
        ConnessioneComboBox.DataSource = connColl

        ' The grid column uses the same collection, so it also lists the blank entry.
        ConnessioneDataGridViewTextBoxColumn.DataSource = ConnessioneComboBox.DataSource
        ConnessioneDataGridViewTextBoxColumn.ValueMember = ConnessioneComboBox.ValueMember
        ConnessioneDataGridViewTextBoxColumn.DisplayMember = ConnessioneComboBox.DisplayMember
    End Sub

    Private Sub RefreshProprietaTecniche()
        ' carico tutte le proprieta
        '
        ' controllo il valore corrente (se è nella lista, seleziono)
        '
        ' elimino quelli già presenti
        '
        ' al cambio di codice devo aggiornare i tipi!
        If PTs Is Nothing Then
            ' The type list is loaded only while PTs is Nothing, so later refreshes reuse it.
            Dim dalpt As New DALTipiProprieta("proprietaTecniche.xml")
            PTs = dalpt.Load()
        End If


        ' The tables are built on the first call; later calls keep their rows and only reset the
        ' flags.
        If dttps Is Nothing Then
            dttps = New DataTable("PropietaTecniche")
            dttps.Columns.Add("Codice")
            dttps.Columns.Add("Descrizione")
            dttps.Columns.Add("Valido")
            dttps.Columns.Add("Inserito")
            dttps.Columns.Add("Valore")
            dttps.Columns.Add("DescrizioneValore")

            ' Codice is the key so AddPT can look a type up with Rows.Find.
            Dim PK(0) As DataColumn
            PK(0) = dttps.Columns("Codice")
            dttps.PrimaryKey = PK

            dtValoriPossibili = New DataTable
            dtValoriPossibili.Columns.Add("Codice")
            dtValoriPossibili.Columns.Add("Valore")
            dtValoriPossibili.Columns.Add("Descrizione")
            dtValoriPossibili.Columns.Add("Valido")

            ' The composite key lets the same value appear under different property codes.
            Dim PKV(1) As DataColumn
            PKV(0) = dtValoriPossibili.Columns("Codice")
            PKV(1) = dtValoriPossibili.Columns("Valore")
            dtValoriPossibili.PrimaryKey = PKV

        Else
            ' Every flag is cleared so that AddPT marks again only what fits the current
            ' controller; stale type rows stay in the table but fail the filter below.
            For Each r As DataRow In dttps.Rows
                r("Valido") = "0"
                r("Inserito") = "0"
            Next
            For Each r As DataRow In dtValoriPossibili.Rows
                r("Valido") = "0"
            Next
        End If
        AddPT(PTs, dttps)

        dttps.AcceptChanges()

        ' Eseguo il cleanup delle proprietà con tipi legati a condizione

        For Each rv As DataRow In dtValoriPossibili.Rows
            ' Allowed values that AddPT did not mark again are removed before the value combo is
            ' rebuilt.
            If rv("Valido") = "0" Then
                rv.Delete()
            End If
        Next
        dtValoriPossibili.AcceptChanges()
        Me.RefreshComboValoriPossibili()

        dvProp = New DataView
        dvProp.Table = dttps


        Dim codiceCorrente As String = ""
        Dim pt As Proprieta = Me.ProprietaTecnicheBindingSource.Current
        If Not pt Is Nothing Then
            codiceCorrente = pt.Codice
        End If

        ' With codiceCorrente "X", the combo lists valid types not yet on the controller plus "X"
        ' itself, so the current property can keep its own code.
        dvProp.RowFilter = "Valido = '1' and (Inserito = '0' or Codice = '" & codiceCorrente & "') "

        Me.CodiceComboBox.DataSource = dvProp
        Me.CodiceComboBox.ValueMember = "Codice"
        Me.CodiceComboBox.DisplayMember = "Descrizione"

        ' Any exception from setting the selection is ignored.
        Try
            If Not Me.ProprietaTecnicheBindingSource.Current Is Nothing Then
                Me.CodiceComboBox.SelectedValue = TryCast(ProprietaTecnicheBindingSource.Current, Proprieta).Codice
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Makes sure type p has a valid row. If the current controller already holds a property with
    ''' p's code, it marks that row Inserito, copies the value, marks p's allowed values valid, and
    ''' recurses into the types that depend on the selected value.
    ''' </summary>
    Private Sub AddPT(ByVal p As TipoProprieta, ByVal dt As DataTable)
        Dim r As DataRow = dt.Rows.Find(p.Codice)
        If r Is Nothing Then
            ' Five values for six columns, so DescrizioneValore is left unset on new rows.
            dt.Rows.Add(New Object() {p.Codice, p.Descrizione, "1", "0", ""})
        Else
            ' A row already marked valid in this pass is left unchanged.
            If r("Valido") = "0" Then
                r("Descrizione") = p.Descrizione
                r("Valido") = "1"
            Else
                ' anomalia gestione DAL in caso di duplicazioni!
            End If
        End If

        ' With no current controller, or one with no properties, only the type row itself is
        ' handled.
        If Me.ElencoControlloriBindingSource.Current Is Nothing Then Exit Sub
        If CType(Me.ElencoControlloriBindingSource.Current, Controllore).ProprietaTecniche.Count = 0 Then Exit Sub

        Dim elenco As ElencoProprieta = CType(Me.ElencoControlloriBindingSource.Current, Controllore).ProprietaTecniche
        Dim prop As Proprieta

        For Each prop In elenco
            If prop.Codice = p.Codice Then
                ' When the row was just added, r is still Nothing, so the new row is fetched here.
                If r Is Nothing Then
                    r = dt.Rows.Find(p.Codice)
                End If

                If Not r Is Nothing Then
                    r("Inserito") = "1"
                    r("Valore") = prop.Valore
                End If

                ' elencare i valori possibili
                For Each v As Decodifica In p.ValoriPossibili
                    Dim rv As DataRow = dtValoriPossibili.Rows.Find(New Object() {p.Codice, v.Valore})
                    If rv Is Nothing Then
                        dtValoriPossibili.Rows.Add(New Object() {p.Codice, v.Valore, v.DescrizioneValore, "1"})
                    Else
                        If rv("Valido") = "0" Then
                            rv("Valido") = "1"
                        End If
                    End If
                    ' Only the value the property holds pulls in dependent types. For example,
                    ' value "A" whose entry lists two types adds both, and each may add more.
                    If prop.Valore = v.Valore Then
                        ' se ho un valore selezionato vedo se devo
                        ' aggiungere proprietà correlate

                        If Not v.ElencoTipiProprieta Is Nothing Then
                            ' ci sono proprietà "condizionate"
                            If v.ElencoTipiProprieta.Count > 0 Then
                                AddPT(v.ElencoTipiProprieta, dt)
                            End If
                        End If

                        If Not (v.DescrizioneValore = "") Then
                            If Not r Is Nothing Then r("DescrizioneValore") = v.DescrizioneValore
                        End If
                    End If
                Next
                ' Only the first property on the controller with this code is used.
                Exit For
            End If

        Next


    End Sub
    ''' <summary>
    ''' Applies the single-type overload to each type in the collection, in order.
    ''' </summary>
    Private Sub AddPT(ByVal ps As TipiProprieta, ByVal dt As DataTable)
        For Each p As TipoProprieta In ps
            AddPT(p, dt)
        Next
    End Sub

    ''' <summary>
    ''' Returns True only when the value combo is shown; in every other case the text box is visible
    ''' instead.
    ''' </summary>
    Private Function RefreshComboValoriPossibili() As Boolean
        If Me.ProprietaTecnicheBindingSource Is Nothing Then
            If Not Me.ValoreTextBox.Visible Then Me.ValoreTextBox.Visible = True
            If Me.ValoreTextBox.Enabled Then Me.ValoreTextBox.Enabled = False

            If Me.ValoreComboBox.Visible Then Me.ValoreComboBox.Visible = False
            If Me.ValoreComboBox.Enabled Then Me.ValoreComboBox.Enabled = False
            Return False
        End If

        ' With no current property, the text box is shown but disabled.
        If Me.ProprietaTecnicheBindingSource.Current Is Nothing Then
            If Not Me.ValoreTextBox.Visible Then Me.ValoreTextBox.Visible = True
            If Me.ValoreTextBox.Enabled Then Me.ValoreTextBox.Enabled = False

            If Me.ValoreComboBox.Visible Then Me.ValoreComboBox.Visible = False
            If Me.ValoreComboBox.Enabled Then Me.ValoreComboBox.Enabled = False
            Return False
        End If

        Dim p As Proprieta = Me.ProprietaTecnicheBindingSource.Current

        If p Is Nothing Then
            If Not Me.ValoreTextBox.Visible Then Me.ValoreTextBox.Visible = True
            If Not Me.ValoreTextBox.Enabled Then Me.ValoreTextBox.Enabled = True

            If Me.ValoreComboBox.Visible Then Me.ValoreComboBox.Visible = False
            If Me.ValoreComboBox.Enabled Then Me.ValoreComboBox.Enabled = False
            Return False
        End If

        ' A property with no allowed values is edited freely in the enabled text box.
        Dim dvPossibili As New DataView(dtValoriPossibili)
        dvPossibili.RowFilter = "Codice = '" & p.Codice & "' "

        If dvPossibili.Count = 0 Then
            If Not Me.ValoreTextBox.Visible Then Me.ValoreTextBox.Visible = True
            If Not Me.ValoreTextBox.Enabled Then Me.ValoreTextBox.Enabled = True

            If Me.ValoreComboBox.Visible Then Me.ValoreComboBox.Visible = False
            If Me.ValoreComboBox.Enabled Then Me.ValoreComboBox.Enabled = False
            Return False
        End If

        ' The list is fixed unless one allowed value is an empty string; in that case DropDown
        ' also lets the user type a value.
        Me.ValoreComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        dvPossibili.RowFilter = "Codice = '" & p.Codice & "' and Valore = ''"
        If dvPossibili.Count > 0 Then
            Me.ValoreComboBox.DropDownStyle = ComboBoxStyle.DropDown
        End If

        ' The filter is set back to all values for the code, sorted by description.
        dvPossibili.RowFilter = "Codice = '" & p.Codice & "' "
        dvPossibili.Sort = "Descrizione"

        Me.ValoreComboBox.DataSource = dvPossibili
        Me.ValoreComboBox.ValueMember = "Valore"
        Me.ValoreComboBox.DisplayMember = "Descrizione"

        ' The current value is selected only when there is one.
        If Not p.Valore Is Nothing Then
            Me.ValoreComboBox.SelectedValue = p.Valore
        End If

        If Not Me.ValoreComboBox.Visible Then Me.ValoreComboBox.Visible = True
        If Not Me.ValoreComboBox.Enabled Then Me.ValoreComboBox.Enabled = True
        If Me.ValoreTextBox.Visible Then Me.ValoreTextBox.Visible = False
        If Me.ValoreTextBox.Enabled Then Me.ValoreTextBox.Enabled = False

        Return True
    End Function

    Private Sub RefreshProprietaControllo()
        ' l'elenco delle proprietà è determinato per scelta diretta dell'utente!
        Dim dalpt As New DALTipiProprieta("proprietaControllo.xml")
        Dim PC As TipiProprieta = dalpt.Load()
        Me.CodiceComboBox1.DataSource = PC
        Me.CodiceComboBox1.ValueMember = "Codice"
        ' Both the value and the displayed text are the code.
        Me.CodiceComboBox1.DisplayMember = "Codice"
        dalpt = Nothing
    End Sub

    Private Sub frmConfigurazione_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control Then
            If e.Shift Then
                ' aggiungo o rimuovo la TabPage "valori aggiuntivi"
                If e.KeyCode = System.Windows.Forms.Keys.V Then
                    ' More than two pages is taken to mean ValoriAggiuntivi is present, so
                    ' Ctrl+Shift+V switches it on and off; SuppressKeyPress keeps the key from
                    ' reaching the focused control.
                    If Me.TabRegola.TabPages.Count > 2 Then
                        Me.TabRegola.TabPages.Remove(ValoriAggiuntivi)
                        e.SuppressKeyPress = True
                    Else
                        Me.TabRegola.TabPages.Add(ValoriAggiuntivi)
                        e.SuppressKeyPress = True
                    End If
                End If
            End If
        End If
    End Sub
End Class
