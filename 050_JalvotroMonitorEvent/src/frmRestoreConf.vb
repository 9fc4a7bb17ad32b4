' Lists up to 21 timestamped configuration backups from the Interceptor\Backup folder in a grid,
' and restores the chosen pair over the live files in the Interceptor folder. Loading the form
' fills the grid. Each row's second column holds the parameter backup name and its matching
' connections backup name, joined by a semicolon. The restore handler first copies the current
' live files into the backup folder with an ERR_ prefix, then splits the selected row's value and
' copies both backups back. Both folder paths are relative, so they resolve against the process's
' current directory.
Imports SolraDex.Interceptor.GestioneConfigurazione

Public Class frmRestoreConf
    Dim pathXmlBkp = "Interceptor\Backup\"
    Dim pathXml = "Interceptor\"
    ''' <summary>
    ''' Passing f2 before f1 makes Array.Sort order names descending, and because backup names carry
    ''' a year-first timestamp, later backups come first.
    ''' </summary>
    Private Function CompareFileByName(ByVal f1 As System.IO.FileInfo, ByVal f2 As System.IO.FileInfo) As Integer

        Return String.Compare(f2.FullName, f1.FullName)
    End Function

    Private Sub frmRestoreConf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim pathBackup As New System.IO.DirectoryInfo(pathXmlBkp)
        Dim filesBkp() As System.IO.FileInfo = Nothing

        Dim posPunto, posSpazio As Integer

        Dim anno, mese, giorno, ora, minuti, secondi As String
        Dim dataOra As String

        Dim filename2 As String
        Dim conta As Integer = 0

        filesBkp = pathBackup.GetFiles("InterceptorConfig*", System.IO.SearchOption.TopDirectoryOnly)
        Array.Sort(filesBkp, AddressOf CompareFileByName)

        If Not filesBkp Is Nothing Then
            If filesBkp.Length > 0 Then
                BtnRestore.Enabled = True
                For Each item As System.IO.FileInfo In filesBkp
                    ' For a name like InterceptorConfig_YYYYMMDD HHMMSS.xml, the underscore is at
                    ' position 18 and the space at 27. So dataOra takes nine characters from
                    ' position 19 (the date digits plus the space), and the time digits start at
                    ' position 28.
                    If Mid(item.Name, 1, 17) = "InterceptorConfig" Then
                        posPunto = InStr(item.Name, "_") 'Estraggo la parte in cui c'è la data
                        posSpazio = InStr(item.Name, " ") 'estraggo la parte in cui c'è l'ora
                        dataOra = Mid(item.Name, posPunto + 1, posSpazio - posPunto)
                        anno = Mid(dataOra, 1, 4)
                        mese = Mid(dataOra, 5, 2)
                        giorno = Mid(dataOra, 7, 2)

                        ora = Mid(item.Name, posSpazio + 1, 2)
                        minuti = Mid(item.Name, posSpazio + 3, 2)
                        secondi = Mid(item.Name, posSpazio + 5, 2)

                        ' Mid from position 18 keeps the underscore, timestamp and extension, so
                        ' the paired file is expected to be Connessioni_YYYYMMDD HHMMSS.xml; the
                        ' semicolon lets the restore handler split the two names apart.
                        filename2 = item.Name + ";Connessioni" + Mid(item.Name, 18)

                        DataGridConf.Rows.Add(New String() {"Configurazione salvata - " & giorno & "/" & mese & "/" & anno & " " & ora & ":" & minuti & ":" & secondi, filename2})
                        conta = conta + 1
                    End If
                    ' The test runs after the increment, so the loop stops once 21 rows have been
                    ' added.
                    If conta > 20 Then
                        Exit For
                    End If
                Next
            Else
                BtnRestore.Enabled = False
            End If
        Else
            BtnRestore.Enabled = False
        End If
        ' Column 1 holds the joined file names, so this re-sort keeps the same descending order,
        ' and row 0 becomes the default selection.
        DataGridConf.Sort(DataGridConf.Columns(1), System.ComponentModel.ListSortDirection.Descending)
        If DataGridConf.Rows.Count > 0 Then
            DataGridConf.CurrentCell = DataGridConf(0, 0)
        Else
            ' Reached when files matched the search but none passed the case-sensitive prefix
            ' check above, leaving the grid empty.
            BtnRestore.Enabled = False
        End If

    End Sub

    Private Sub BtnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRestore.Click

        Dim sConfig As String
        Dim nomeFile As String
        Dim nomeFile2 As String

        nomeFile = "InterceptorConfig"
        nomeFile2 = "Connessioni"

        ' Uses the same year-first layout as the backup names. The ERR_ prefix keeps these copies
        ' out of the list, because the search only matches names that begin with
        ' InterceptorConfig.
        Dim datetime_suffix As String = Format(Today.Year, "0000") & Format(Today.Month, "00") & Format(Today.Day, "00") & " " & _
                                        Format(TimeOfDay.Hour, "00") & Format(TimeOfDay.Minute, "00") & Format(TimeOfDay.Second, "00")
        'Copio i file in uso (connessioni.xml e InterceptorConfig.xml)....
        If My.Computer.FileSystem.FileExists(pathXml & nomeFile & ".xml") Then
            My.Computer.FileSystem.CopyFile(pathXml & nomeFile & ".xml", pathXmlBkp & "ERR_" & nomeFile & "_" & datetime_suffix & ".xml", True)
        End If
        If My.Computer.FileSystem.FileExists(pathXml & nomeFile2 & ".xml") Then
            My.Computer.FileSystem.CopyFile(pathXml & nomeFile2 & ".xml", pathXmlBkp & "ERR_" & nomeFile2 & "_" & datetime_suffix & ".xml", True)
        End If


        ' InStrRev splits at the last semicolon, giving the parameter file name before it and the
        ' connections file name after it.
        sConfig = CType(DataGridConf(1, DataGridConf.CurrentRow.Index).Value, String)
        Dim posPuntoVirgola As Integer = InStrRev(sConfig, ";")
        Dim config1, config2 As String

        config1 = Mid(sConfig, 1, posPuntoVirgola - 1)
        config2 = Mid(sConfig, posPuntoVirgola + 1)

        If Not My.Computer.FileSystem.FileExists(pathXmlBkp & config2) Then
            MsgBox("File configurazione connessione non presente!", MsgBoxStyle.Critical)
            Exit Sub
        End If

        'La configurazione dei parametri dovrebbe essere sempre presente...
        If My.Computer.FileSystem.FileExists(pathXmlBkp & config1) Then
            ' The connections file was checked above, so this parameter file is only replaced
            ' when both backups exist.
            My.Computer.FileSystem.CopyFile(pathXmlBkp & config1, pathXml & "InterceptorConfig.xml", True)
        Else
            MsgBox("File configurazione parametri non presente!", MsgBoxStyle.Critical)
            Exit Sub
        End If

        'La configurazione delle connessioni dovrebbe essere sempre presente...
        If My.Computer.FileSystem.FileExists(pathXmlBkp & config2) Then
            ' The ERR_ copies made at the start still hold the files that were live before this
            ' restore began.
            My.Computer.FileSystem.CopyFile(pathXmlBkp & config2, pathXml & "Connessioni.xml", True)
        Else
            MsgBox("File configurazione connessione non presente!", MsgBoxStyle.Critical)
            Exit Sub
        End If

        MsgBox("Operazione completata con successo!", MsgBoxStyle.Information)
        Me.Close()

    End Sub
End Class
