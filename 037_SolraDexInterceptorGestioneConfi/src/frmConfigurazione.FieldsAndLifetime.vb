' Holds the configuration form's shared state (the configuration object, a connections data-access
' object, XML file names and relative folders) and its designer lifetime: the constructor builds
' the controls, and Dispose releases them.
Imports SolraDex.Interceptor.PropertyCodes
Partial Public Class frmConfigurazione
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form

    Private conf As New Configurazione
    Private nomefileconf As String = "InterceptorConfig.xml"
    Private nomefileconn As String = "Connessioni.xml"
    Private pathInterceptor As String = "Interceptor"
    ''' <summary>
    ''' The backup folder is nested inside the pathInterceptor folder.
    ''' </summary>
    Private pathInterceptorBkp As String = "Interceptor\Backup"
    Dim dconn As New DALConnessioni

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is still disposed if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
