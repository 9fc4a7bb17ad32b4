' Loads the interceptor configuration from an XML file into conf with XmlSerializer, binds it
' through ConfigurazioneBindingSource, and writes it back when the user saves, first copying the
' existing configuration and connection files into a timestamped backup. Load fills the lookup
' lists before deserializing, rebinds, and only then wires every TextBox and ComboBox change to
' AbilitaRegistra, so editing enables cmdSave but loading does not. The binding-source
' CurrentChanged handlers enable or disable the editor panels for controllers, technical
' properties and control-type properties. Password values in controller properties and in
' connections are passed through Crypta by CryptaPwds, both at load and before each save.
Imports System.Xml
Imports SolraDex.Interceptor.PropertyCodes
Imports System.IO
Imports System.Xml.Serialization

Partial Public Class frmConfigurazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The order matters: combo sources and lookup lists are set first, the file is deserialized,
    ''' Rebind attaches conf, and the change handlers are added last so binding does not enable
    ''' Save.
    ''' </summary>
    Private Sub frmConfigurazione_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Builds the list for StrutturaFileComboBox, with Codice as the selected value and
        ' Descrizione as the shown text.
        tcdt = New DataTable("TipiOsservatore")
        tcdt.Columns.Add("Codice")
        tcdt.Columns.Add("Descrizione")
        tcdt.Rows.Add(PropertyCodes.EnumStrutturaFile.ConIntestazione, "Con Intestazione")
        tcdt.Rows.Add(PropertyCodes.EnumStrutturaFile.SenzaIntestazione, "Senza  Intestazione")
        StrutturaFileComboBox.DataSource = tcdt
        StrutturaFileComboBox.ValueMember = "Codice"
        StrutturaFileComboBox.DisplayMember = "Descrizione"

        ' All editor panels start disabled; the checks below and the CurrentChanged handlers
        ' enable them once a controller with entries is current.
        AbilitazioneElencoControllori(False)
        AbilitazioneProprietaTecniche(False)
        AbilitazioneProprietaTipoControllo(False)

        RefreshConnessioni()
        ' Other handlers compare SelectedIndex of these combos with enum members, so the list
        ' order from GetValues, which is by underlying value, must match the index.
        ModalitaRecuperoComboBox.DataSource = [Enum].GetValues(GetType(PropertyCodes.EnumModalitaRecupero))
        TrattamentoTextBox.DataSource = [Enum].GetValues(GetType(PropertyCodes.EnumTipoTrattamento))

        StrutturaFileDataGridViewTextBoxColumn.DataSource = [Enum].GetValues(GetType(PropertyCodes.EnumStrutturaFile))
        ModalitaRecuperoDataGridViewTextBoxColumn.DataSource = [Enum].GetValues(GetType(PropertyCodes.EnumModalitaRecupero))
        Trattamento.DataSource = [Enum].GetValues(GetType(PropertyCodes.EnumTipoTrattamento))

        ' Runs here against the configuration before loading, and again after Rebind so it sees
        ' the loaded data.
        RefreshProprietaTecniche()


        RefreshProprietaControllo()


        ' The file is read from pathInterceptor\nomefileconf; if it does not exist, conf keeps the
        ' value it had before Load.
        Dim fi As New IO.FileInfo(pathInterceptor & "\" & nomefileconf)
        If fi.Exists Then

            Dim xmlSerial2 As New XmlSerializer(GetType(PropertyCodes.Configurazione))
            Dim rdr2 As New StreamReader(pathInterceptor & "\" & nomefileconf)

            conf = CType(xmlSerial2.Deserialize(rdr2), PropertyCodes.Configurazione)
            rdr2.Dispose()
        End If

        Rebind()

        RefreshProprietaTecniche()

        ' For an editable combo with empty text, the value is copied from ValoreTextBox; when the
        ' combo is hidden, ValoreTextBox is shown and raised to the front of the z-order instead.
        If ValoreComboBox.Visible Then

            If ValoreComboBox.DropDownStyle = ComboBoxStyle.DropDown Then
                If ValoreComboBox.Text = "" Then ValoreComboBox.Text = ValoreTextBox.Text
            End If
        Else
            ValoreTextBox.Visible = True
            ValoreTextBox.BringToFront()
        End If

        ' Technical-property editors are enabled only when a controller is current and it has at
        ' least one technical property.
        If ElencoControlloriBindingSource.Current Is Nothing Then

            AbilitazioneProprietaTecniche(False)
        Else

            If CType(ElencoControlloriBindingSource.Current, Controllore).ProprietaTecniche.Count = 0 Then
                AbilitazioneProprietaTecniche(False)
            Else

                AbilitazioneProprietaTecniche(True)
            End If
        End If
        ' A filled origin path opens the third tab (index 2); an empty one opens the first tab.
        If PercorsoOrigineTextBox.Text <> "" Then

            TabConfigurazione.SelectedTab = TabConfigurazione.TabPages(2)
        Else

            TabConfigurazione.SelectedTab = TabConfigurazione.TabPages(0)
        End If
        ConnessioniBindingSource.DataSource = dconn.Load()

        ' Every one of these handlers only enables cmdSave, so path edits and adding or deleting
        ' rows in the three navigators mark the configuration as changed.
        AddHandler PercorsoDestinazioneTextBox.TextChanged, AddressOf AbilitaRegistra
        AddHandler PercorsoOrigineTextBox.TextChanged, AddressOf AbilitaRegistra
        AddHandler PercorsoTemporaneoTextBox.TextChanged, AddressOf AbilitaRegistra

        AddHandler BindingNavigatorAddNewItem1.Click, AddressOf AbilitaRegistra
        AddHandler BindingNavigatorDeleteItem1.Click, AddressOf AbilitaRegistra
        AddHandler BindingNavigatorAddNewItem2.Click, AddressOf AbilitaRegistra
        AddHandler BindingNavigatorDeleteItem2.Click, AddressOf AbilitaRegistra
        AddHandler BindingNavigatorAddNewItem3.Click, AddressOf AbilitaRegistra
        AddHandler BindingNavigatorDeleteItem3.Click, AddressOf AbilitaRegistra

        ' TextBoxes and ComboBoxes get the handler directly; any other control, whose Controls
        ' collection is always present in Windows Forms, is searched recursively for more.
        For Each c As Control In Me.Controls

            If TypeOf c Is TextBox Then
                AddHandler c.TextChanged, AddressOf AbilitaRegistra
            ElseIf TypeOf c Is ComboBox Then

                AddHandler TryCast(c, ComboBox).SelectedIndexChanged, AddressOf AbilitaRegistra

            ElseIf c.Controls IsNot Nothing Then
                AddHandlerAbilitaRegistraToTextboxAndComboBox(c)

            End If

        Next c

        ' The ValoriAggiuntivi page is taken out of TabRegola, so it is not shown.
        TabRegola.TabPages.Remove(ValoriAggiuntivi)
        ' Cleared after all handlers are attached, in case any change event fired during setup.
        cmdSave.Enabled = False
        ' Encrypts plaintext passwords found in the loaded data, which can rewrite the
        ' configuration and connection files during Load.
        CryptaPwds()
    End Sub


    ''' <summary>
    ''' Recursive step of the walk in Load; any container named TabPage2 is skipped with everything
    ''' inside it, so its edits do not enable Save.
    ''' </summary>
    Private Sub AddHandlerAbilitaRegistraToTextboxAndComboBox(ByRef controllo As Control)
        Dim c As Control
        For Each c In controllo.Controls
            If TypeOf c Is TextBox Then

                AddHandler c.TextChanged, AddressOf AbilitaRegistra

            ElseIf TypeOf c Is ComboBox Then

                AddHandler TryCast(c, ComboBox).SelectedIndexChanged, AddressOf AbilitaRegistra

            ElseIf c.Controls IsNot Nothing Then
                If c.Name = "TabPage2" Then Continue For
                AddHandlerAbilitaRegistraToTextboxAndComboBox(c)

            End If

        Next c

    End Sub

    ''' <summary>
    ''' Has no Handles clause; it serializes the entry at index 1, the second one, of the connection
    ''' combo's list to an XML string and prints it to the debug output.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Debug.Print("")
        Dim xmlSerial2 As New XmlSerializer(GetType(PropertyCodes.Connessione))
        Dim rdr2 As New StringWriter
        xmlSerial2.Serialize(rdr2, CType(ConnessioneComboBox.DataSource, PropertyCodes.Connessioni)(1))
        Dim myXML As String

        myXML = rdr2.ToString

        Debug.Print(myXML)

    End Sub

    ''' <summary>
    ''' Saving stops without writing anything when ValidaConfigurazione returns False.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If Not ValidaConfigurazione() Then Return
        Dim s As String
        Dim bkpfileConfig As String
        Dim bkpfileConnessioni As String
        bkpfileConfig = "InterceptorConfig"
        bkpfileConnessioni = "Connessioni"
        ' s has the form yyyyMMdd HHmmss (eight digits, a space, six digits), giving backup names
        ' such as InterceptorConfig_<s>.xml; two saves within the same second overwrite the same
        ' backup because CopyFile is called with overwrite True.
        s = Format(Today.Year, "0000") _
            & Format(Today.Month, "00") _
            & Format(Today.Day, "00") _
            & " " _
            & Format(TimeOfDay.Hour, "00") _
            & Format(TimeOfDay.Minute, "00") _
            & Format(TimeOfDay.Second, "00")

        If My.Computer.FileSystem.FileExists(pathInterceptor & "\" & nomefileconf) Then
            My.Computer.FileSystem.CopyFile(pathInterceptor & "\" & nomefileconf, pathInterceptorBkp & "\" & bkpfileConfig & "_" & s & ".xml", True)
        End If
        If My.Computer.FileSystem.FileExists(pathInterceptor & "\" & nomefileconn) Then
            My.Computer.FileSystem.CopyFile(pathInterceptor & "\" & nomefileconn, pathInterceptorBkp & "\" & bkpfileConnessioni & "_" & s & ".xml", True)
        End If
        ' Encrypts passwords before serializing, so the written file never holds a value IsCrypted
        ' rejects; CryptaPwds may already have written the file, and the next lines write it again
        ' with the full conf.
        CryptaPwds()
        Dim xmlSerial2 As New XmlSerializer(GetType(PropertyCodes.Configurazione))

        ' StreamWriter on a path replaces the existing file rather than appending to it.
        Dim rdr2 As New StreamWriter(pathInterceptor & "\" & nomefileconf)
        xmlSerial2.Serialize(rdr2, conf)
        rdr2.Close()
        rdr2.Dispose()

        ' Save stays disabled until AbilitaRegistra sees the next edit.
        cmdSave.Enabled = False
    End Sub

    ''' <summary>
    ''' Replaces with Crypta output every controller password (property code PASSWORDUTENTE) and
    ''' every connection SqlPassword for which IsCrypted is False; each file is rewritten only if at
    ''' least one value changed.
    ''' </summary>
    Private Sub CryptaPwds()
        Dim salvaConfig As Boolean = False
        Dim salvaConn As Boolean = False
        For Each c As Controllore In conf.ElencoControllori
            For Each p As Proprieta In c.ProprietaTecniche
                ' The match is exact and case-sensitive, so only this spelling of the code is
                ' encrypted.
                If p.Codice = "PASSWORDUTENTE" Then
                    If (Not IsCrypted(p.Valore)) Then
                        p.Valore = Crypta(p.Valore)
                        salvaConfig = True
                    End If
                End If
            Next
        Next

        If salvaConfig Then
            Dim xmlSerial2 As New XmlSerializer(GetType(PropertyCodes.Configurazione))

            Dim rdr2 As New StreamWriter(pathInterceptor & "\" & nomefileconf)
            xmlSerial2.Serialize(rdr2, conf)
            rdr2.Close()
            rdr2.Dispose()
        End If

        ' Connections are read again from dconn here, not taken from ConnessioniBindingSource;
        ' empty passwords are not skipped in this loop, unlike in the navigator save handler.
        Dim myconns As PropertyCodes.Connessioni = dconn.Load()

        For Each c As PropertyCodes.Connessione In myconns

            If (Not (IsCrypted(c.SqlPassword))) Then

                c.SqlPassword = Crypta(c.SqlPassword)
                salvaConn = True
            End If
        Next

        If salvaConn = True Then
            dconn.Save((myconns))
            ' After saving, the binding source is replaced with a fresh load, so it shows the
            ' encrypted values.
            ConnessioniBindingSource.DataSource = dconn.Load()
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause; it reads nomefileconf relative to the current working directory
    ''' rather than pathInterceptor, and rebinds even when the file is missing.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim fi As New IO.FileInfo(nomefileconf)
        If fi.Exists Then

            Dim xmlSerial2 As New XmlSerializer(GetType(PropertyCodes.Configurazione))
            Dim rdr2 As New StreamReader(nomefileconf)
            conf = CType(xmlSerial2.Deserialize(rdr2), PropertyCodes.Configurazione)
            rdr2.Dispose()

        End If
        Rebind()
    End Sub

    ''' <summary>
    ''' Must be called whenever conf is replaced, because the binding source otherwise keeps
    ''' pointing at the old object.
    ''' </summary>
    Private Sub Rebind()
        ConfigurazioneBindingSource.DataSource = conf
    End Sub

    ''' <summary>
    ''' A message starting with CHIAVE ES (compared in upper case) is reported as a duplicate code;
    ''' any other error shows its own text. In both cases the row edit is cancelled and the
    ''' exception is suppressed.
    ''' </summary>
    Private Sub ElencoControlloriDataGridView_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles ElencoControlloriDataGridView.DataError
        If e.Exception.Message.ToUpper.StartsWith("CHIAVE ES") Then
            ElencoControlloriBindingSource.CurrencyManager.CancelCurrentEdit()
            e.Cancel = True
            e.ThrowException = False
            MsgBox("Codice già inserito", MsgBoxStyle.Information, Me.Text)
        Else
            ElencoControlloriBindingSource.CurrencyManager.CancelCurrentEdit()
            e.Cancel = True
            e.ThrowException = False
            MsgBox(e.Exception.Message.ToString, MsgBoxStyle.Information, Me.Text)
        End If
    End Sub

    Private Sub ProprietaTecnicheDataGridView_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)

    End Sub

    Private Sub ProprietaTecnicheDataGridView_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs)

    End Sub

    ''' <summary>
    ''' The mode is read from SelectedIndex: local-folder mode picks a folder and stores its full
    ''' path, while any other mode picks a file and stores only its name. For example, a file chosen
    ''' at \in\data.txt stores data.txt. Both branches write Percorso straight to the current
    ''' Controllore, so a controller must be current.
    ''' </summary>
    Private Sub cmdBrowsePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowsePath.Click
        Select Case ModalitaRecuperoComboBox.SelectedIndex
            Case EnumModalitaRecupero.CartellaLocale
                Dim tb As TextBox = Nothing
                tb = PercorsoTextBox
                FolderBrowserDialog1.SelectedPath = tb.Text
                Dim r As DialogResult = FolderBrowserDialog1.ShowDialog()
                If r = DialogResult.OK Then
                    tb.Text = FolderBrowserDialog1.SelectedPath
                    CType(ElencoControlloriBindingSource.Current, Controllore).Percorso = tb.Text
                End If

            Case Else
                OpenFileDialog1.FileName = PercorsoTextBox.Text
                Dim result As DialogResult = OpenFileDialog1.ShowDialog() ' Show the dialog.
                If (result = Windows.Forms.DialogResult.OK) Then ' Test result.

                    PercorsoTextBox.Text = OpenFileDialog1.FileName
                    Try
                        Dim file As New IO.FileInfo(PercorsoTextBox.Text)
                        If file.Exists Then
                            PercorsoTextBox.Text = file.Name
                            CType(ElencoControlloriBindingSource.Current, Controllore).Percorso = PercorsoTextBox.Text
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If

        End Select

    End Sub

    ''' <summary>
    ''' The dialog is modal, so the connection list is refreshed only after it closes.
    ''' </summary>
    Private Sub cmdConnessioni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim f As New GestioneConnessioni.GestioneConnessioni

        f.ShowDialog()
        RefreshConnessioni()
    End Sub

    Private Sub cmdTecniche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The editor is opened on the technical-property codes file, and the lookup is refreshed
        ' when it closes.
        Dim f As New GestioneCodici.CodiciProprieta("ProprietaTecniche.xml")

        f.ShowDialog()
        RefreshProprietaTecniche()
    End Sub

    Private Sub cmdAggiuntive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim f As New GestioneCodici.CodiciProprieta("proprietaControllo.xml")

        f.ShowDialog()
        RefreshProprietaControllo()
    End Sub

    ''' <summary>
    ''' Writes the chosen folder both to the text box and directly to the current Configurazione, so
    ''' the object holds the value without waiting for binding to push it.
    ''' </summary>
    Private Sub cmdBrowseDest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseDest.Click
        Dim tb As TextBox = Nothing

        tb = PercorsoDestinazioneTextBox
        FolderBrowserDialog1.SelectedPath = tb.Text
        Dim r As DialogResult = FolderBrowserDialog1.ShowDialog()
        If r = DialogResult.OK Then
            tb.Text = FolderBrowserDialog1.SelectedPath
            CType(ConfigurazioneBindingSource.Current, Configurazione).PercorsoDestinazione = tb.Text
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the destination browse, for PercorsoOrigine.
    ''' </summary>
    Private Sub cmdBrowseOrig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseOrig.Click
        Dim tb As TextBox = Nothing

        tb = PercorsoOrigineTextBox
        FolderBrowserDialog1.SelectedPath = tb.Text
        Dim r As DialogResult = FolderBrowserDialog1.ShowDialog()
        If r = DialogResult.OK Then
            tb.Text = FolderBrowserDialog1.SelectedPath
            CType(ConfigurazioneBindingSource.Current, Configurazione).PercorsoOrigine = tb.Text
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the destination browse, for PercorsoTemporaneo.
    ''' </summary>
    Private Sub cmdBrowseTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseTemp.Click
        Dim tb As TextBox = Nothing

        tb = PercorsoTemporaneoTextBox
        FolderBrowserDialog1.SelectedPath = tb.Text
        Dim r As DialogResult = FolderBrowserDialog1.ShowDialog()
        If r = DialogResult.OK Then
            tb.Text = FolderBrowserDialog1.SelectedPath
            CType(ConfigurazioneBindingSource.Current, Configurazione).PercorsoTemporaneo = tb.Text
        End If
    End Sub

    Private Sub ConnessioniBindingNavigatorSaveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnessioniBindingNavigatorSaveItem.Click

        ' Moving focus away makes the password box validate, so its bound value reaches the
        ' Connessione before the loop reads it.
        If SqlPasswordTextBox.Focused Then CodiceTextBox.Focus()

        For Each conn As PropertyCodes.Connessione In CType(ConnessioniBindingSource.DataSource, PropertyCodes.Connessioni)
            ' Concatenating "" turns Nothing into an empty string, so missing and empty passwords
            ' are both skipped.
            If (conn.SqlPassword & "") <> "" Then
                If (Not (IsCrypted(conn.SqlPassword))) Then
                    conn.SqlPassword = Crypta(conn.SqlPassword)
                End If
            End If
        Next
        dconn.Save(CType(ConnessioniBindingSource.DataSource, PropertyCodes.Connessioni))

    End Sub

    ''' <summary>
    ''' Duplicate keys cancel the edit and show a message; any other error keeps ThrowException
    ''' True, so the exception is raised.
    ''' </summary>
    Private Sub ConnessioniDataGridView_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles ConnessioniDataGridView.DataError
        If e.Exception.Message.ToUpper.StartsWith("CHIAVE ES") Then
            ConnessioniBindingSource.CurrencyManager.CancelCurrentEdit()
            e.Cancel = True
            e.ThrowException = False
            MsgBox("Chiave gia esistente", MsgBoxStyle.Information, Me.Text)
        Else

            e.Cancel = True

            e.ThrowException = True
        End If
    End Sub


    Private Sub TabControl1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabConfigurazione.DoubleClick

    End Sub

    ''' <summary>
    ''' Column 0 shows the description of the property code and column 1 a decoded value. Any
    ''' exception blanks the cell instead of breaking grid painting.
    ''' </summary>
    Private Sub ProprietaTecnicheDataGridView_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles ProprietaTecnicheDataGridView.CellFormatting

        If IsDBNull(e.Value) Then
            Exit Sub
        End If

        Try
            Select Case e.ColumnIndex

                Case 0
                    e.Value = DecodeCodiceProprieta(e.Value)

                Case 1
                    If ElencoControlloriBindingSource.Current Is Nothing Then
                        Exit Sub
                    End If
                    If CType(ElencoControlloriBindingSource.Current, Controllore).ProprietaTecniche.Count = 0 Then
                        Exit Sub
                    End If
                    Dim bs As PropertyCodes.ElencoProprieta = CType(ElencoControlloriBindingSource.Current, Controllore).ProprietaTecniche
                    ' The row index is used against the current controller's ProprietaTecniche
                    ' list, which relies on the grid rows being in the same order as that list.
                    e.Value = DecodeValoreProprieta(bs.Item(e.RowIndex).Codice, e.Value)
            End Select
        Catch ex As Exception
            e.Value = ""
        End Try

    End Sub

    ''' <summary>
    ''' Same policy as the connections grid: duplicates are reported and cancelled, and other errors
    ''' are raised.
    ''' </summary>
    Private Sub ProprietaTecnicheDataGridView_DataError1(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles ProprietaTecnicheDataGridView.DataError
        If e.Exception.Message.ToUpper.StartsWith("CHIAVE ES") Then
            ProprietaTecnicheBindingSource.CurrencyManager.CancelCurrentEdit()
            e.Cancel = True
            e.ThrowException = False
            MsgBox("Proprietà già inserita", MsgBoxStyle.Information, Me.Text)
        Else

            e.Cancel = True

            e.ThrowException = True
        End If
    End Sub

    ''' <summary>
    ''' cmdCrypt is enabled only when the code shows Password utente and the value is not yet
    ''' encrypted; a call with False leaves cmdCrypt unchanged.
    ''' </summary>
    Private Sub AbilitazioneProprietaTecniche(ByVal abilita As Boolean)
        CodiceComboBox.Enabled = abilita
        ValoreComboBox.Enabled = abilita
        ValoreTextBox.Enabled = abilita
        If abilita Then
            If CodiceComboBox.Text = "Password utente" Then

                If IsCrypted(ValoreTextBox.Text) Then cmdCrypt.Enabled = False Else cmdCrypt.Enabled = True

            Else
                cmdCrypt.Enabled = False
            End If
        End If
    End Sub
    Private Sub AbilitazioneProprietaTipoControllo(ByVal abilita As Boolean)
        CodiceComboBox1.Enabled = abilita
        DescrizioneTextBox.Enabled = abilita
    End Sub

    ''' <summary>
    ''' Only direct children of TabPage4 are set; nested controls follow their container's Enabled
    ''' state.
    ''' </summary>
    Private Sub AbilitazioneElencoControllori(ByVal abilita As Boolean)
        Dim c As Control
        For Each c In TabPage4.Controls
            c.Enabled = abilita
        Next c
    End Sub

    ''' <summary>
    ''' Repeats the value-box seeding and enable checks from Load for each newly selected property.
    ''' The lookup button for the track layout is shown only when the selected code is TRACCIATO.
    ''' </summary>
    Private Sub ProprietaTecnicheBindingSource_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProprietaTecnicheBindingSource.CurrentChanged
        RefreshProprietaTecniche()

        If ValoreComboBox.Visible Then

            If ValoreComboBox.DropDownStyle = ComboBoxStyle.DropDown Then
                If ValoreComboBox.Text = "" Then ValoreComboBox.Text = ValoreTextBox.Text
            End If
        End If

        If ElencoControlloriBindingSource.Current Is Nothing Then

            AbilitazioneProprietaTecniche(False)
        Else

            If CType(ElencoControlloriBindingSource.Current, Controllore).ProprietaTecniche.Count = 0 Then
                AbilitazioneProprietaTecniche(False)
            Else

                AbilitazioneProprietaTecniche(True)
            End If
        End If

        If Not ProprietaTecnicheBindingSource.Current Is Nothing Then

            If CodiceComboBox.SelectedValue = "TRACCIATO" Then
                btnLkpTracciato.Visible = True

            Else
                btnLkpTracciato.Visible = False

            End If
        End If

    End Sub

    ''' <summary>
    ''' Leaving the code combo rebuilds the value editors for the newly chosen code.
    ''' </summary>
    Private Sub CodiceComboBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CodiceComboBox.LostFocus
        RefreshTextCombo()
    End Sub

    Private Sub ValoreComboBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValoreComboBox.GotFocus
    End Sub

    ''' <summary>
    ''' Only the editable style accepts free text, so only then is it copied back into
    ''' ValoreTextBox.
    ''' </summary>
    Private Sub ValoreComboBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValoreComboBox.LostFocus
        If ValoreComboBox.DropDownStyle = ComboBoxStyle.DropDown Then
            ValoreTextBox.Text = ValoreComboBox.Text
        End If
    End Sub

    ''' <summary>
    ''' Same duplicate-key policy as the other grids, for control-type properties.
    ''' </summary>
    Private Sub ProprietaTipoControlloDataGridView_DataError1(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles ProprietaTipoControlloDataGridView.DataError
        If e.Exception.Message.ToUpper.StartsWith("CHIAVE ES") Then
            ProprietaTipoControlloBindingSource.CurrencyManager.CancelCurrentEdit()
            e.Cancel = True
            e.ThrowException = False
            MsgBox("Proprietà già inserita", MsgBoxStyle.Information, Me.Text)
        Else

            e.Cancel = True

            e.ThrowException = True
        End If
    End Sub

    ''' <summary>
    ''' The code is filtered against dttps with single quotes doubled, so a code such as O'K becomes
    ''' Codice = 'O''K' and does not break the filter expression. The first match's Descrizione is
    ''' returned, or "" when nothing matches.
    ''' </summary>
    Private Function DecodeCodiceProprieta(ByVal codice As String) As String
        Dim dv As New DataView
        With dv
            .Table = dttps
            .RowFilter = "Codice = '" & Replace(codice, "'", "''") & "' "
        End With

        If dv.Count > 0 Then
            Return dv(0).Item("Descrizione").ToString
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Returns the first match's DescrizioneValore, falling back to the raw value when no row
    ''' matches or the description is empty.
    ''' </summary>
    Private Function DecodeValoreProprieta(ByVal codice As String, ByVal valore As String) As String
        Dim s As String
        Dim dv As New DataView
        With dv
            .Table = dttps
            .RowFilter = "Codice = '" & Replace(codice, "'", "''") & "' "
        End With

        s = ""
        If dv.Count > 0 Then s = dv(0).Item("DescrizioneValore").ToString
        If s = "" Then s = valore
        Return s

    End Function

    Private Sub ElencoControlloriBindingSource_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ElencoControlloriBindingSource.CurrentChanged
        If ElencoControlloriBindingSource.Current Is Nothing Then
            AbilitazioneElencoControllori(False)
        Else
            ' Reached only with a non-null Current; an empty list still disables the panel.
            If ElencoControlloriBindingSource.Count = 0 Then
                AbilitazioneElencoControllori(False)
            Else
                AbilitazioneElencoControllori(True)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Control-type editors are enabled only when the current controller has at least one
    ''' ProprietaTipoControllo entry.
    ''' </summary>
    Private Sub ProprietaTipoControlloBindingSource_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProprietaTipoControlloBindingSource.CurrentChanged
        If ElencoControlloriBindingSource.Current Is Nothing Then
            AbilitazioneProprietaTipoControllo(False)
        Else
            If CType(ElencoControlloriBindingSource.Current, Controllore).ProprietaTipoControllo.Count = 0 Then
                AbilitazioneProprietaTipoControllo(False)
            Else
                AbilitazioneProprietaTipoControllo(True)

            End If

        End If

    End Sub


    ''' <summary>
    ''' After a new technical property is added, the cursor goes to its code combo when that control
    ''' can take focus.
    ''' </summary>
    Private Sub BindingNavigatorAddNewItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorAddNewItem2.Click
        If CodiceComboBox.CanFocus Then
            If Not CodiceComboBox.Focused Then CodiceComboBox.Focus()

        End If
    End Sub

    ''' <summary>
    ''' The index is compared with enum members: Immediato and ConRitardo hide and disable the
    ''' scheduling fields, pianificato shows them, and any other index leaves them as they are.
    ''' </summary>
    Private Sub TrattamentoTextBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrattamentoTextBox.SelectedIndexChanged
        Select Case TrattamentoTextBox.SelectedIndex

            Case enumtipoTrattamento.Immediato, enumtipoTrattamento.ConRitardo
                OraPianificataTextBox.Enabled = False
                MinutoPianificatoTextBox.Enabled = False
                dtpDataPianificata.Enabled = False
                OraPianificataTextBox.Visible = False
                MinutoPianificatoTextBox.Visible = False
                dtpDataPianificata.Visible = False
                lblDataPianificata.Visible = False
                lblOraPianificata.Visible = False
                lbl2Punti.Visible = False


            Case enumtipoTrattamento.pianificato
                dtpDataPianificata.Enabled = True
                OraPianificataTextBox.Enabled = True
                MinutoPianificatoTextBox.Enabled = True
                OraPianificataTextBox.Visible = True
                MinutoPianificatoTextBox.Visible = True
                dtpDataPianificata.Visible = True
                lblDataPianificata.Visible = True
                lblOraPianificata.Visible = True
                lbl2Punti.Visible = True

        End Select
    End Sub

    ''' <summary>
    ''' Entering the value box rebuilds the value choices and may move focus on to ValoreComboBox.
    ''' </summary>
    Private Sub ValoreTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValoreTextBox.GotFocus
        RefreshTextCombo()

    End Sub

    ''' <summary>
    ''' RefreshProprietaTecniche can reset the code selection to 0, so the previous index n is
    ''' restored. For example, n = 3 reset to 0 becomes 3 again. An index that no longer exists
    ''' throws, and that error is ignored. Focus then goes to the combo when
    ''' RefreshComboValoriPossibili returns True, and otherwise to the text box.
    ''' </summary>
    Private Sub RefreshTextCombo()
        Dim n As Long = CodiceComboBox.SelectedIndex
        RefreshProprietaTecniche()
        Try
            If CodiceComboBox.SelectedIndex = 0 Then
                CodiceComboBox.SelectedIndex = n

            End If
        Catch ex As Exception

        End Try

        If RefreshComboValoriPossibili() Then
            ValoreComboBox.Focus()
        Else
            ValoreTextBox.Focus()
        End If
    End Sub


    Private Sub TabPage5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage5.Enter
    End Sub


    Private Sub ProprietaTecnicheBindingSource_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProprietaTecnicheBindingSource.PositionChanged

    End Sub


    ''' <summary>
    ''' The only way Save becomes enabled; Load and cmdSave_Click set it back to False.
    ''' </summary>
    Private Sub AbilitaRegistra(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdSave.Enabled = True
    End Sub
End Class
