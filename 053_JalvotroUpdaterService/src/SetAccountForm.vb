' Dialog that either accepts a local-account choice or takes a Domain\User account with a password
' and confirmation. Pressing OK runs ValidateControl, which fills the backing fields and returns a
' Valid code. The click handler either closes the dialog with OK or shows an Italian warning and
' keeps the form open. The caller reads the chosen values through the read-only properties once
' the result is OK. The radio button toggles the account inputs, and a helper button fills in the
' current Windows identity.
Imports System.Security.Principal
Imports System.Management

Public Class SetAccountForm
    ''' <summary>
    ''' Written only by ValidateControl; meaningful to callers once the dialog has returned OK.
    ''' </summary>
    Private _pass As String
    Private _user As String
    Private _account As String
    Private _local As Boolean

#Region "proprietà"
    Public ReadOnly Property Password() As String
        Get
            Return _pass
        End Get
    End Property

    Public ReadOnly Property User() As String
        Get
            Return _user
        End Get
    End Property

    Public ReadOnly Property Account() As String
        Get
            Return _account
        End Get
    End Property

    Public ReadOnly Property Local() As Boolean
        Get
            Return _local
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Only ValidAccount and ValidLocalAccount close the dialog; every other value maps to a
    ''' warning message.
    ''' </summary>
    Private Enum Valid
        ValidAccount
        ValidLocalAccount
        InvalidFields
        InvalidFormatStringAccount
        InvalidAccount
        InvalidPass
    End Enum

    ''' <summary>
    ''' Checks run in a fixed order: local choice, empty account, Domain\User format, account
    ''' existence, matching passwords. The first check that fails decides the result.
    ''' </summary>
    Private Function ValidateControl() As Valid
        Dim domUser As String = String.Empty
        Dim nomUser As String = String.Empty

        ' Choosing a local account skips every other check and clears user and password.
        If rbtLocalAccount.Checked Then
            _local = True
            _user = String.Empty
            _pass = String.Empty
            Return Valid.ValidLocalAccount
        End If

        If String.IsNullOrEmpty(txbAccount.Text) Then
            Return Valid.InvalidFields
        End If

        ' Splitting "CORP\svc" on the backslash gives domain "CORP" and user "svc". Text without a
        ' backslash has no index 1, so it throws and is reported as a format error; segments after
        ' the second are ignored.
        Try
            domUser = txbAccount.Text.Split("\")(0)
            _user = txbAccount.Text.Split("\")(1)
        Catch ex As Exception
            Return Valid.InvalidFormatStringAccount
        End Try

        If Not CheckIfUserExist(txbAccount.Text.Split("\")(0), txbAccount.Text.Split("\")(1)) Then
            Return Valid.InvalidAccount
        End If

        ' Passwords are compared only after the account is confirmed, so an unknown account
        ' reports the account error even if the passwords differ.
        If Not (txbPass.Text = txbCPass.Text) Then
            Return Valid.InvalidPass
        End If

        ' Replaces the bare user name taken during the split with the full Domain\User text.
        _user = txbAccount.Text
        _pass = txbPass.Text
        Return Valid.ValidAccount

    End Function

    Private Sub addUser_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddUser.Click
        AddCurrentUser()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Select Case ValidateControl()
            Case Valid.ValidLocalAccount
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case Valid.ValidAccount
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Case Valid.InvalidFields
                MsgBox("Compilare correttamente tutti i campi", MsgBoxStyle.Exclamation, Me.Text)
            Case Valid.InvalidFormatStringAccount
                MsgBox("Formato account non valido 'Dominio\Utente' ", MsgBoxStyle.Exclamation, Me.Text)
            Case Valid.InvalidAccount
                MsgBox("Account non valido", MsgBoxStyle.Exclamation, Me.Text)
            Case Valid.InvalidPass
                MsgBox("Le password inserite non coincidono", MsgBoxStyle.Exclamation, Me.Text)
        End Select
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' If all four inputs are enabled they are all disabled; any other mix ends with all four
    ''' enabled. Every change of the radio button flips them.
    ''' </summary>
    Private Sub ControlEnableDisabe()

        If txbAccount.Enabled = True AndAlso txbCPass.Enabled = True AndAlso txbPass.Enabled = True AndAlso btnAddUser.Enabled = True Then
            txbAccount.Enabled = False
            txbCPass.Enabled = False
            txbPass.Enabled = False
            btnAddUser.Enabled = False
        Else
            txbAccount.Enabled = True
            txbCPass.Enabled = True
            txbPass.Enabled = True
            btnAddUser.Enabled = True
        End If

    End Sub

    Private Sub AddCurrentUser()
        Try
            ' The current identity's name has the Domain\User form that ValidateControl splits.
            txbAccount.Text = WindowsIdentity.GetCurrent.Name
        Catch
            MsgBox("Non è stato possibile impostare l'utente corrente", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End Try
    End Sub

    Private Function CheckIfUserExist(ByVal dom As String, ByVal usr As String) As Boolean
        ' Both values sit inside single-quoted WQL literals, which is why they pass through
        ' EscapeWql.
        Dim sqlQuery As String = "SELECT * FROM Win32_UserAccount WHERE Name='" & EscapeWql(usr) & "' AND Domain='" & EscapeWql(dom) & "'"
        Dim objWMIService As New ObjectQuery(sqlQuery)
        Using objWMISearcher As New ManagementObjectSearcher(objWMIService)
            Using objWMICollection As ManagementObjectCollection = objWMISearcher.Get()

                ' Any matching Win32_UserAccount instance counts as existing; the Using blocks
                ' dispose the collection and the searcher on either return.
                If objWMICollection.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    Private Function EscapeWql(ByVal value As String) As String
        If value Is Nothing Then Return value
        ' Backslashes are doubled first so the backslash added before each quote is not doubled
        ' again: "a'b" becomes "a\'b". Nothing is returned unchanged.
        Return value.Replace("\", "\\").Replace("'", "\'")
    End Function

    Private Sub rbtLocalAccount_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtLocalAccount.CheckedChanged
        ControlEnableDisabe()
    End Sub

    Private Sub SetAccountForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Places the dialog at a fixed pixel position near the top-left corner of the screen.
        Me.Location = New Point(10, 10)
    End Sub
End Class
