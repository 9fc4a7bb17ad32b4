' Advanced-settings form that shows the client port, IP and force-register flag and reports the
' user's choices to its owner. FileSettings must be assigned before Load, which reads the three
' values through ConfigHelper and substitutes defaults when a read fails or is empty. OK copies
' the control values into an EventOfAdvancedSettingsArgs, raises ev, then closes the form.
Option Compare Text
Imports System.Windows.Forms
Imports System.IO
Public Class SettingsA


    ''' <summary>
    ''' Carries the entered values to ev subscribers; the register flag is kept in a String field,
    ''' so it becomes text on set and is converted back to Boolean on each get.
    ''' </summary>
    Public Class [EventOfAdvancedSettingsArgs]
        Inherits EventArgs
        Private ipServer As String
        Private portServer As String
        Private assemblyUpdaterPath As String
        Private regAll As String

        Public Sub New(ip As String, port As String, rAll As Boolean)
            Me.ipServer = ip
            Me.portServer = port
            Me.regAll = rAll
        End Sub

        Public Property Ip() As String
            Get
                Return ipServer
            End Get
            Set(ByVal value As String)
                ipServer = value
            End Set
        End Property

        Public Property Port() As String
            Get
                Return portServer
            End Get
            Set(ByVal value As String)
                portServer = value
            End Set
        End Property

        Public Property RegisterAll() As Boolean
            Get
                Return regAll
            End Get
            Set(ByVal value As Boolean)
                regAll = value
            End Set
        End Property

    End Class
    Public Event ev(e As EventOfAdvancedSettingsArgs)
    Private serverPort As String
    Private serverIp As String
    Private registerAll As Boolean
    Private settingsFile As String

    Public WriteOnly Property FileSettings As String
        Set(ByVal value As String)
            settingsFile = value
        End Set
    End Property

    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click
        Me.serverIp = Me.txbIp.Text
        Me.serverPort = Me.txbPort.Text
        Me.registerAll = Me.chkForceRegister.Checked
        Dim parameter As New EventOfAdvancedSettingsArgs(serverIp, serverPort, registerAll)

        ' Raised before Close, so handlers run while the form is still open.
        RaiseEvent ev(parameter)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Only direct children whose type is exactly TextBox are changed, not nested or derived
    ''' controls, and empty boxes stay empty; for example C:\data becomes C:\data\, while C:\data\
    ''' is left as it is.
    ''' </summary>
    Friend Shared Sub CheckIfLastCharIsSlash(g As GroupBox)
        For Each c As Control In g.Controls
            If c.[GetType]() Is GetType(TextBox) Then
                If Not String.IsNullOrEmpty(c.Text) AndAlso (c.Text(c.Text.Length - 1) <> "\") Then
                    c.Text += "\"
                End If
            End If
        Next
    End Sub

    Private Sub SettingsA_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim userbin As String = System.AppDomain.CurrentDomain.BaseDirectory

        If File.Exists(settingsFile) Then
            Try
                serverPort = ConfigHelper.ReadConfigFromFile(settingsFile, "PortClient")
            Catch ex As Exception
                serverPort = "8000"
            Finally
                ' Finally applies the 8000 default both when the read throws and when it returns
                ' nothing, and always fills the text box.
                If (String.IsNullOrEmpty(serverPort)) Then
                    serverPort = "8000"
                End If
                txbPort.Text = serverPort
            End Try
            Try
                serverIp = ConfigHelper.ReadConfigFromFile(settingsFile, "IpClient")
            Catch ex As Exception
                serverIp = "127.0.0.1"
            Finally
                If (String.IsNullOrEmpty(serverIp)) Then
                    serverIp = "127.0.0.1"
                End If
                txbIp.Text = serverIp
            End Try

            registerAll = False
            Try
                ' Only the stored text 1 turns the flag on; any other value or a read error leaves
                ' it False.
                registerAll = (ConfigHelper.ReadConfigFromFile(settingsFile, "RegisterAll") = "1")
            Catch ex As Exception
            Finally
                chkForceRegister.Checked = registerAll
            End Try
        Else
            ' With no file, the controls are left unchanged and only this label reports the
            ' problem.
            Label5.Text = "File di configurazione mancate"
        End If
    End Sub

End Class
