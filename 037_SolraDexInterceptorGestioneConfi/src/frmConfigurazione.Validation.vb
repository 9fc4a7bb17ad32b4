' Validates the configuration before the form closes and handles the form's events: it checks the
' configured folders, keeps controller paths in line with the source root, tests SQL connections,
' encrypts passwords into a digit string, normalises the log file value and fills technical
' properties from a lookup form. The handlers share the conf object and the binding sources.
' InGotFocus carries the source path from the GotFocus handler to the LostFocus handler. The
' lookup form's SelectionCompleted event feeds AddProprietaTecniche, which finds rows through
' ProprietaTecnicaGetItem by moving the binding position. Stored passwords that are already
' encrypted go through RecuperaPassword and then DecryptData before a connection string is built.
Imports SolraDex.Interceptor.PropertyCodes
Imports Solradex.Framework.DAL
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmConfigurazione
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ' Dichiarazione oggetti di tipo Configurazione tramite i quali valorizzare gli oggetti a schermo

    ' Verifica le impostazioni prima di chiudere il form di configurazione
    Private Function ValidaConfigurazione() As Boolean
        ' A single DirectoryInfo is reused for all four checks. Each check runs only when its path
        ' is not empty, and a missing folder only asks the user whether to confirm anyway.
        Dim objDir As DirectoryInfo

        ' Se è impostato un percorso origine verifica l'esistenza della cartella
        If conf.PercorsoOrigine.ToString <> "" Then
            objDir = New DirectoryInfo(conf.PercorsoOrigine)
            If objDir.Exists = False Then
                ' Answering No returns False so the caller can keep the form open; answering Yes
                ' moves on to the next path.
                If MsgBoxResult.No = MsgBox("Percorso origine non esistente. " & _
                "Sei sicuro di voler confermare la configurazione?", MsgBoxStyle.Critical + _
                MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) Then
                    ' Later checks are skipped once the user refuses, so at most one refusal is
                    ' asked for.
                    Return False
                End If
            End If
        End If

        objDir = Nothing
        ' Se è impostato un percorso destinazione verifica l'esistenza della cartella
        If conf.PercorsoDestinazione.ToString <> "" Then
            objDir = New DirectoryInfo(conf.PercorsoDestinazione)
            If objDir.Exists = False Then
                If MsgBoxResult.No = MsgBox("Percorso destinazione non esistente. " & _
                "Sei sicuro di voler confermare la configurazione?", MsgBoxStyle.Critical + _
                MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) Then
                    Return False
                End If
            End If
            objDir = Nothing
        End If

        ' Se è impostato un percorso di elaborazione temporaneo verifica l'esistenza della cartella
        If conf.PercorsoTemporaneo.ToString <> "" Then
            objDir = New DirectoryInfo(conf.PercorsoTemporaneo)
            If objDir.Exists = False Then
                If MsgBoxResult.No = MsgBox("Percorso temporaneo non esistente. " & _
                "Sei sicuro di voler confermare la configurazione?", MsgBoxStyle.Critical + _
                MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) Then
                    Return False
                End If
            End If
        End If


        'controlla percorso file di log
        If conf.PercorsoFileLog.ToString <> "" Then
            objDir = New DirectoryInfo(conf.PercorsoFileLog)
            If objDir.Exists = False Then
                If MsgBoxResult.No = MsgBox("Percorso file di log non esistente. " & _
                "Sei sicuro di voler confermare la configurazione?", MsgBoxStyle.Critical + _
                MsgBoxStyle.YesNo + MsgBoxStyle.Question, Me.Text) Then
                    Return False
                End If
            End If
        End If

        ' Reached when every non-empty path exists or the user accepted each missing one; empty
        ' paths always pass.
        Return True
    End Function

    ' Dichiarazione di variabili usate durante il routing degli eventi sull'entrata
    ' e uscita del focus dalla textbox PercorsoOrigine

    ' Dichiarazione della routine che si occupa di effettuare il routing dell'evento sull'entrata e
    ' uscita del focus dalla textbox PercorsoOrigine
    Private Sub PercorsoOrigineTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles PercorsoOrigineTextBox.GotFocus
        ' Salva il valore iniziale della textbox
        InGotFocus = PercorsoOrigineTextBox.Text.ToString
    End Sub

    ''' <summary>
    ''' The new root replaces as many leading characters as the old root had. For example, with old
    ''' root "C:\In", new root "D:\Data" and controller path "C:\In\Sub", the result is "D:\Data"
    ''' &amp; "\Sub" = "D:\Data\Sub".
    ''' </summary>
    Private Sub PercorsoOrigineTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles PercorsoOrigineTextBox.LostFocus
        ' Se non è cambiato niente esce
        If InGotFocus = PercorsoOrigineTextBox.Text.ToString Then Exit Sub

        ' Se è cambiato aggiorna il percorso di ogni controllore con la nuova radice
        For Each conn As Controllore In conf.ElencoControllori
            ' Paths that are Nothing or shorter than the old root are left untouched; a path
            ' exactly as long as the old root becomes the new root alone.
            If conn.Percorso IsNot Nothing AndAlso conn.Percorso.Length >= Len(InGotFocus) Then
                conn.Percorso = PercorsoOrigineTextBox.Text.ToString & conn.Percorso.Substring(Len(InGotFocus))
            End If
        Next
    End Sub

    Private Sub cmdTestConnection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTestConnection.Click
        Dim connSettings As Connessione
        Dim connstring As String
        Dim currentPwd As String

        ' Moving focus away from the edited box makes it validate and push its value into the
        ' bound object before Current is read below.
        CodiceTextBox.Focus()

        ' Nothing happens when no connection is selected, because TryCast yields Nothing.
        connSettings = TryCast(ConnessioniBindingSource.Current, Connessione)
        If connSettings IsNot Nothing Then

            ' A stored password may be plain or in the digit form written by Crypta; the digit
            ' form is unwrapped with RecuperaPassword and decrypted with the same key Crypta uses.
            If mdlCrypt.IsCrypted(connSettings.SqlPassword) Then
                currentPwd = mdlCrypt.DecryptData(mdlCrypt.RecuperaPassword(connSettings.SqlPassword), "CHIAVE_CIFRATURA_PLACEHOLDER")
            Else
                currentPwd = connSettings.SqlPassword
            End If
            ' Uses SQL authentication with the decrypted password; server, database and user come
            ' straight from the selected connection.
            connstring = "Data Source=" & connSettings.Server & _
            ";Initial Catalog=" & connSettings.NomeDb & _
            ";Persist Security Info=True;User ID=" & connSettings.UtenteSql & _
            ";pwd=" & currentPwd

            Try
                Dim objSqlH As New SQLhelper(connstring)
                ' OpenConnection can return Nothing instead of throwing, so both outcomes are
                ' reported as a failure; Using disposes the connection either way.
                Using cn As SqlConnection = objSqlH.OpenConnection()
                    If cn Is Nothing Then
                        MsgBox("Impossibile stabilire una connessione con la base dati " & _
                        connSettings.NomeDb & "", MsgBoxStyle.Critical, Me.Text)
                    Else
                        MsgBox("Connessione al database " & connSettings.NomeDb & _
                               " effettuata correttamente.", MsgBoxStyle.Information, Me.Text)
                        cn.Close()
                    End If
                End Using
            Catch ex As Exception
                ' Any exception from building or opening the connection is shown with its message
                ' on a new line after the database name.
                MsgBox("Impossibile stabilire una connessione con la base dati " & _
                connSettings.NomeDb & vbCrLf & ex.Message, MsgBoxStyle.Critical, Me.Text)
            Finally
            End Try

        End If
    End Sub

    Private Sub ElencoControlloriBindingSource_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ElencoControlloriBindingSource.PositionChanged
        Try
            Dim c As Controllore
            ' When the newly selected controller has no path, or only spaces, it starts from the
            ' source root, and focus moves to the description box for the next entry; any error
            ' here is swallowed.
            c = TryCast(ElencoControlloriBindingSource.Current, Controllore)
            If c IsNot Nothing Then
                If c.Percorso Is Nothing OrElse Trim(c.Percorso.ToString) = "" Then
                    c.Percorso = conf.PercorsoOrigine.ToString
                    txtDescrizione.Focus()
                End If
            End If
        Catch
            'non fare niente
        End Try

    End Sub

    Private Sub PercorsoTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PercorsoTextBox.Validating
        ' The comparison ignores case because both sides are upper-cased: "c:\in\a" under root
        ' "C:\IN" passes. It only warns and never sets e.Cancel, so the value is kept and focus
        ' can still leave.
        If Strings.Left(PercorsoTextBox.Text.ToUpper, PercorsoOrigineTextBox.Text.ToString.Length) <> PercorsoOrigineTextBox.Text.ToUpper Then
            MsgBox("Atttenzione! La cartella non è una sottocartella del percorso da controllare!")
        End If
    End Sub

    ''' <summary>
    ''' Encrypts the SQL password shown in the box only if it is not already in encrypted form.
    ''' </summary>
    Private Sub cmdCryptSqlPwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCryptSqlPwd.Click
        Dim CryptedString As String

        ' Verifica che la passsword non sia criptata
        If mdlCrypt.IsCrypted(SqlPasswordTextBox.Text) = False Then

            ' Cripta la password
            CryptedString = Crypta(SqlPasswordTextBox.Text)

            ' Scrive la stringa cifrata all'interno della textbox e disabilita il comando di cifratura
            SqlPasswordTextBox.Text = CryptedString
            ' Disabling the button stops the digit string from being encrypted a second time; the
            ' LostFocus and PositionChanged handlers re-enable it when the text is plain again.
            cmdCryptSqlPwd.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Works like cmdCryptSqlPwd_Click, but on the value of the selected technical property.
    ''' </summary>
    Private Sub cmdCrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCrypt.Click
        Dim CryptedString As String

        ' Verifica che la passsword non sia criptata
        If mdlCrypt.IsCrypted(ValoreTextBox.Text) = False Then
            ' Cripta la password
            CryptedString = Crypta(ValoreTextBox.Text)

            ' Scrive la stringa cifrata all'interno della textbox e disabilita il comando di cifratura
            ValoreTextBox.Text = CryptedString
            ' Kept disabled until CodiceComboBox_SelectedIndexChanged or ValoreTextBox_LostFocus
            ' finds plain text again.
            cmdCrypt.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Encrypts with the shared key, then writes each character of the result as its three-digit
    ''' character code. For example, an encrypted result "AB" becomes "065066". This digit string is
    ''' what gets stored, and what the connection handlers pass to RecuperaPassword before
    ''' decrypting.
    ''' </summary>
    Private Function Crypta(ByVal strKey As String) As String
        ' Cripta la password
        Dim Cryptedstring As String = mdlCrypt.EncryptData(strKey, "CHIAVE_CIFRATURA_PLACEHOLDER")
        ' The function name acts as the accumulator, so it is cleared before the loop appends to
        ' it.
        Crypta = ""
        ' Crea lo String Cifrato
        For I As Integer = 1 To Len(Cryptedstring)
            Crypta = Crypta & Format(Asc(Mid(Cryptedstring, I, 1)), "000")
        Next
    End Function

    ' Gestisce la visualizzazione del pulsante di cifratura a seconda della propiretà 
    ' selezionata
    Private Sub CodiceComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CodiceComboBox.SelectedIndexChanged
        ' Memorizza il valore corrente della Combobox
        Dim PropoprietaCor As String = CodiceComboBox.Text.ToUpper

        ' Seleziona il formato della layout
        Select Case PropoprietaCor
            ' Both sides are upper-cased, so the match ignores case. Only this property can enable
            ' encryption, and only while its value is still plain.
            Case "Password utente".ToUpper
                If mdlCrypt.IsCrypted(ValoreTextBox.Text) Then
                    cmdCrypt.Enabled = False
                Else
                    cmdCrypt.Enabled = True
                End If
            ' Every other property keeps the encrypt button disabled.
            Case Else
                cmdCrypt.Enabled = False
        End Select
    End Sub

    ' Gestisce il lost focus della ValoreTextBox
    Private Sub ValoreTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValoreTextBox.LostFocus
        ' Aggiorna il valore del Binding
        CType(ProprietaTecnicheBindingSource.Current, Proprieta).Valore = ValoreTextBox.Text

        ' Memorizza il valore corrente della Combobox
        Dim PropoprietaCor As String = CodiceComboBox.Text.ToUpper

        ' Seleziona il formato della layout
        Select Case PropoprietaCor
            ' Same button rule as CodiceComboBox_SelectedIndexChanged, applied after the value was
            ' written back to the bound Proprieta.
            Case "Password utente".ToUpper
                If mdlCrypt.IsCrypted(ValoreTextBox.Text) Then
                    cmdCrypt.Enabled = False
                Else
                    cmdCrypt.Enabled = True
                End If
            ' Turns the log value into a full file path. Example: value "C:\Log" (an existing
            ' folder) and description "Regola 1/A" give "C:\Log\LogRegolaRegola 1A.LOG", because
            ' characters that are invalid in file names, such as "/", are stripped from the
            ' description.
            Case "File di log".ToUpper
                cmdCrypt.Enabled = False
                Dim proprieta As String = ValoreTextBox.Text.ToString
                Try
                    If Directory.Exists(proprieta) Then
                        Dim Desc As String = txtDescrizione.Text.ToString
                        For Each c As String In Path.GetInvalidFileNameChars
                            Desc = Desc.Replace(c, "")
                        Next
                        ValoreTextBox.Text = Path.Combine(proprieta, "LogRegola" & _
                                             Desc & ".LOG")
                        CType(ProprietaTecnicheBindingSource.Current, Proprieta).Valore = ValoreTextBox.Text
                        Return
                    End If

                    ' A folder that does not exist yet but ends with "\" gets the same generated
                    ' file name as an existing folder.
                    If proprieta.EndsWith("\") Then
                        Dim Desc As String = txtDescrizione.Text.ToString
                        For Each c As String In Path.GetInvalidFileNameChars
                            Desc = Desc.Replace(c, "")
                        Next
                        ValoreTextBox.Text = Path.Combine(proprieta, _
                                             "LogRegola" & Desc & ".LOG")
                        CType(ProprietaTecnicheBindingSource.Current, Proprieta).Valore = ValoreTextBox.Text
                        ' Each branch returns after storing its result, so only one rule applies
                        ' to a value.
                        Return
                    End If

                    ' A path without an extension gets ".LOG": "C:\Log\app" becomes
                    ' "C:\Log\app.LOG"; a path that already has an extension is kept as typed.
                    If Not Path.HasExtension(proprieta) Then
                        ValoreTextBox.Text = Path.ChangeExtension(proprieta, ".LOG")
                        CType(ProprietaTecnicheBindingSource.Current, Proprieta).Valore = ValoreTextBox.Text
                    End If
                Catch ex As Exception
                    ' Exceptions from the Path methods, for example on characters not allowed in
                    ' paths, leave the value unchanged and send the user back to the box.
                    MsgBox("Errore nel nome del file di log inserire il nome del file di log con estensione completo di percorso.", _
                           MsgBoxStyle.Information)
                    ValoreTextBox.Focus()
                End Try

            Case Else
                cmdCrypt.Enabled = False
        End Select
    End Sub

    ' Gestisce il lost focus della SqlPasswordTextBox
    Private Sub SqlPasswordTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SqlPasswordTextBox.LostFocus
        ' Verifica che la passsword non sia criptata
        If mdlCrypt.IsCrypted(SqlPasswordTextBox.Text) = False Then
            ' Keeps the encrypt button in step with whether the password text is already in
            ' encrypted form.
            cmdCryptSqlPwd.Enabled = True
        Else
            cmdCryptSqlPwd.Enabled = False
        End If
    End Sub

    ' Gestisce il vincolo con la SqlPasswordTextBox
    Private Sub ConnessioniBindingSource_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConnessioniBindingSource.PositionChanged

        ' Verifica che la passsword non sia criptata
        If mdlCrypt.IsCrypted(SqlPasswordTextBox.Text) = False Then
            ' Same rule as SqlPasswordTextBox_LostFocus, re-evaluated whenever another connection
            ' becomes current.
            cmdCryptSqlPwd.Enabled = True
        Else
            cmdCryptSqlPwd.Enabled = False
        End If
    End Sub

    Private Sub cmdBrowseLog_Click(sender As Object, e As EventArgs) Handles cmdBrowseLog.Click
        Dim textBoxDaImpostare As TextBox = Nothing

        textBoxDaImpostare = txtFileLog

        ' The dialog opens at the current log folder; Cancel changes nothing.
        FolderBrowserDialog1.SelectedPath = textBoxDaImpostare.Text

        Dim risultato As DialogResult = FolderBrowserDialog1.ShowDialog()

        If risultato = System.Windows.Forms.DialogResult.OK Then
            textBoxDaImpostare.Text = FolderBrowserDialog1.SelectedPath
            ' The value is written to the current Configurazione directly as well as to the box,
            ' so ValidaConfigurazione checks the chosen folder.
            CType(ConfigurazioneBindingSource.Current, Configurazione).PercorsoFileLog = textBoxDaImpostare.Text
        End If
    End Sub

    ' Routine di gestione della lookup delle proprieta tecniche
    Private Sub btnLkpTracciato_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLkpTracciato.Click
        Dim strConn As String = ""
        Dim ErrConn As Boolean = False

        ' Verifica se esiste una connessione associata alla regola
        If ConnessioneComboBox.SelectedValue IsNot Nothing AndAlso ConnessioneComboBox.SelectedValue.ToString <> "" Then
            ' Walks ConnessioniBindingSource from its first item to find the connection whose
            ' Codice equals the combo's selected value, so the connection list's current position
            ' is moved as a side effect.
            ConnessioniBindingSource.MoveFirst()
            For i As Integer = 0 To ConnessioniBindingSource.Count
                If CType(ConnessioniBindingSource.Current, Connessione).Codice = ConnessioneComboBox.SelectedValue.ToString Then
                    Dim connSettings As Connessione
                    Dim currentPwd As String

                    connSettings = TryCast(ConnessioniBindingSource.Current, Connessione)
                    If connSettings IsNot Nothing Then
                        If mdlCrypt.IsCrypted(connSettings.SqlPassword) Then
                            currentPwd = mdlCrypt.DecryptData(mdlCrypt.RecuperaPassword(connSettings.SqlPassword), "CHIAVE_CIFRATURA_PLACEHOLDER")
                        Else
                            currentPwd = connSettings.SqlPassword
                        End If
                        strConn = "Data Source=" & connSettings.Server & _
                                  ";Initial Catalog=" & connSettings.NomeDb & _
                                  ";Persist Security Info=True;User ID=" & connSettings.UtenteSql & _
                                  ";pwd=" & currentPwd

                        ' The connection is opened and closed once before the lookup is shown;
                        ' ErrConn becomes True when OpenConnection returns Nothing or throws.
                        Try
                            Dim objSqlH As New SQLhelper(strConn)
                            Using cn As SqlConnection = objSqlH.OpenConnection()
                                If cn Is Nothing Then
                                    ErrConn = True
                                Else
                                    ErrConn = False
                                    cn.Close()
                                End If
                            End Using
                        Catch ex As Exception
                            ErrConn = True
                        End Try
                        Exit For
                    End If
                End If
                ConnessioniBindingSource.MoveNext()
            Next

            ' When no connection code matches, strConn stays empty and ErrConn stays False, so
            ' nothing opens and no message is shown.
            If ErrConn = False Then
                If strConn <> "" Then
                    ' frmLkpTracciato is declared WithEvents, because a Handles clause needs it,
                    ' so assigning the new instance hooks its SelectionCompleted to the handler
                    ' below; strConn must be set before ShowDialog for the lookup to query the
                    ' same database.
                    frmLkpTracciato = New frmLkpTracciato
                    frmLkpTracciato.strConn = strConn
                    frmLkpTracciato.ShowDialog()
                    frmLkpTracciato.Dispose()
                End If
            Else
                MsgBox("Impossibile stabilire una connessione con la base dati. Verifica connessione.", MsgBoxStyle.Information)
            End If
        Else
            MsgBox("Nessuna connessione impostata per la regola selezionata.", MsgBoxStyle.Information)
        End If

    End Sub
    ''' <summary>
    ''' Tells AddProprietaTecniche which property code to write; the numbers do not follow the order
    ''' of the parts in a lookup selection.
    ''' </summary>
    Private Enum tsTipoPropTecnica
        tsTracciato = 0
        tsStruttura = 1
        tsTipoElab = 2
    End Enum
    ''' <summary>
    ''' An empty selection only hides the lookup form.
    ''' </summary>
    Private Sub frmLkpTracciato_SelectionCompleted(ByVal selection As String) Handles frmLkpTracciato.SelectionCompleted
        If selection <> "" Then
            Dim strParam As String
            Dim NumParam As Integer = 0
            ' The selection is pipe-separated: part 0 goes to TRACCIATO, part 1 to
            ' TipoElaborazione and part 2 to STRUTTURA. Example: "T01|Import|S01" sets TRACCIATO
            ' to "T01", TipoElaborazione to 0 and STRUTTURA to "S01"; parts beyond the third are
            ' ignored.
            Dim strs() As String = Split(selection, "|")
            For Each strParam In strs
                Select Case NumParam
                    Case 0
                        Call AddProprietaTecniche(strParam, tsTipoPropTecnica.tsTracciato)
                    Case 1
                        Call AddProprietaTecniche(strParam, tsTipoPropTecnica.tsTipoElab)
                    Case 2
                        Call AddProprietaTecniche(strParam, tsTipoPropTecnica.tsStruttura)
                End Select
                NumParam = NumParam + 1
            Next
        End If
        ' The lookup form is hidden here and disposed once ShowDialog returns. A new instance is
        ' created on each click.
        Me.frmLkpTracciato.Hide()
    End Sub

    ''' <summary>
    ''' Updates the property with the matching code if it exists, otherwise adds a new row; 99 is
    ''' the not-found result of ProprietaTecnicaGetItem.
    ''' </summary>
    Private Sub AddProprietaTecniche(ByVal valore As String, ByVal tipo As tsTipoPropTecnica)
        Dim curRow As Integer

        Select Case tipo
            Case tsTipoPropTecnica.tsTracciato
                curRow = ProprietaTecnicaGetItem("TRACCIATO")
                If curRow <> 99 Then
                    CType(ProprietaTecnicheBindingSource.List.Item(curRow), Proprieta).[Valore] = valore
                Else
                    ' AddNew makes the new row current, so Codice and Valore are set through
                    ' Current right after it.
                    ProprietaTecnicheBindingSource.AddNew()
                    CType(ProprietaTecnicheBindingSource.Current, Proprieta).Codice = "TRACCIATO"
                    CType(ProprietaTecnicheBindingSource.Current, Proprieta).[Valore] = valore
                End If
            Case tsTipoPropTecnica.tsTipoElab
                curRow = ProprietaTecnicaGetItem("TipoElaborazione")
                If curRow <> 99 Then
                    ' "Import" is stored as 0 and any other text as 1.
                    CType(ProprietaTecnicheBindingSource.List.Item(curRow), Proprieta).[Valore] = IIf(valore = "Import", 0, 1)
                Else
                    ProprietaTecnicheBindingSource.AddNew()
                    CType(ProprietaTecnicheBindingSource.Current, Proprieta).Codice = "TipoElaborazione"
                    CType(ProprietaTecnicheBindingSource.Current, Proprieta).[Valore] = IIf(valore = "Import", 0, 1)
                End If
            Case tsTipoPropTecnica.tsStruttura
                curRow = ProprietaTecnicaGetItem("STRUTTURA")
                If curRow <> 99 Then
                    CType(ProprietaTecnicheBindingSource.List.Item(curRow), Proprieta).[Valore] = valore
                Else
                    ProprietaTecnicheBindingSource.AddNew()
                    CType(ProprietaTecnicheBindingSource.Current, Proprieta).Codice = "STRUTTURA"
                    CType(ProprietaTecnicheBindingSource.Current, Proprieta).[Valore] = valore
                End If
        End Select
        ' Refreshes the bound controls so they show values written straight into list items.
        ProprietaTecnicheBindingSource.ResetBindings(False)
    End Sub

    ''' <summary>
    ''' A linear search that moves Position item by item and returns the index of the first row
    ''' whose Codice equals valore. Position is left on the match, or on the last row when nothing
    ''' matches; an empty list returns 99 at once.
    ''' </summary>
    Private Function ProprietaTecnicaGetItem(ByVal valore As String) As Integer
        ProprietaTecnicheBindingSource.MoveFirst()
        For i As Integer = 0 To ProprietaTecnicheBindingSource.Count - 1
            If CType(ProprietaTecnicheBindingSource.Current, Proprieta).Codice = valore Then
                Return ProprietaTecnicheBindingSource.Position
            End If
            ProprietaTecnicheBindingSource.MoveNext()
        Next
        Return 99
    End Function

End Class
