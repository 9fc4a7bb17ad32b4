Imports System.Text

''' <summary>
''' The part of InteropUserControl that is missing from the sources: its log, the messages to the web
''' renderer of the host (through the host's form), the context menu sent to it, and the translations.
''' </summary>
Partial Public Class InteropUserControl
    Inherits UserControl

    Private Shared ReadOnly widget_logger As NLog.Logger = NLog.LogManager.GetLogger("SOLMEBEX.InteropUserControl")

    Private Sub widget_log(ByVal origine As String, ByVal messaggio As String, ByVal livello As NLog.LogLevel)
        widget_logger.Log(livello, "{0}: {1}", origine, messaggio)
    End Sub

    ''' <summary>Sends a command and its JSON payload to the web renderer through the host's form.</summary>
    Private Sub widget_send_json(ByVal comando As String, ByVal json As String)
        widget_log_trace(NameOf(widget_send_json), comando & " " & json)
        If m_IWCForm IsNot Nothing Then
            m_IWCForm.OnWidgetMessage(Me, comando, json)
        End If
    End Sub

    ''' <summary>
    ''' Sends the items of the context menu (numbered as widget_handle_context_menu_click expects them)
    ''' to the web renderer, which shows them and answers with the chosen index.
    ''' </summary>
    Private Sub widget_handle_context_menu(ByVal parametri As Object)
        Dim items As IList(Of String) = New List(Of String)
        InspectContextMenu(ContextMenuStrip1.Items, items, 0, 0)
        widget_send_json("contextmenu_show", "{""items"":[" & String.Join(",", items) & "]}")
    End Sub

    ''' <summary>
    ''' The translator of the control's texts and the host's message box. The host's multi-language
    ''' service is not part of this tree: the texts stay as written (Italian).
    ''' </summary>
    Private Sub InitTranslations()
        If gcls_MULTILINGUA Is Nothing Then
            gcls_MULTILINGUA = New Traduzioni(_CodiceLingua)
        End If
    End Sub

End Class

''' <summary>Texts in the language they are written in, and the message box of the host.</summary>
Friend Class Traduzioni

    Public ReadOnly CodiceLingua As String

    Public Sub New(ByVal codiceLingua As String)
        Me.CodiceLingua = codiceLingua
    End Sub

    Public Function TranslateString(ByVal text As String) As String
        Return text
    End Function

    Public Function BRIRENEXMsgBox(ByVal Prompt As String, ByVal Buttons As MsgBoxStyle, ByVal Title As String) As MsgBoxResult
        Return MsgBox(Prompt, Buttons, Title)
    End Function

End Class

''' <summary>
''' The window of rows and columns that the web renderer asks for:
''' {"uncached":{"start":r,"count":n},"cols":{"start":c,"count":m}} (columns 0 to 20 when "cols" is absent).
''' </summary>
Friend Class Uncached

    Public RowStart As Integer
    Public RowCount As Integer
    Public ColStart As Integer
    Public ColCount As Integer = 20

    Public Shared Function Create(ByVal parametri As Object) As Uncached
        Dim u As New Uncached
        u.RowStart = CInt(parametri("uncached")("start").Value)
        u.RowCount = CInt(parametri("uncached")("count").Value)
        If parametri.Item("cols") IsNot Nothing Then
            u.ColStart = CInt(parametri("cols")("start").Value)
            u.ColCount = CInt(parametri("cols")("count").Value)
        End If
        Return u
    End Function

End Class
