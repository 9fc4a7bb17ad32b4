Partial Class MainForm
  Inherits System.Windows.Forms.Form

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
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Richiesto da Progettazione Windows Form
  Private components As System.ComponentModel.IContainer

  Private notices(1) As noticeType
  Private basepath As String = AppDomain.CurrentDomain.BaseDirectory()
  Private configfile As String = basepath & "JalvotroMonitorEventService.exe.config"
  Private configfileServiceBus As String = basepath & "JalvotroSBService.exe.config"
  Private databases As New ArrayList
  Private user As String = ""
  Private pass As String = ""
  Private server As String = ""
  Private pathLog As String = ""
  Private pathLogSB As String = ""
  Private pathLogDramelia As String = ""
  Private selectedDb As String = ""

  Private dbconfig = False
  Private expression As Boolean = False

  Dim service As New ServiceProcess.ServiceController("JalvotroMonitorEventService")
  Dim serviceInt As New ServiceProcess.ServiceController("InterceptorEventService")
  Dim serviceDramelia As New ServiceProcess.ServiceController("DrameliaService")
  Dim serviceSB As New ServiceProcess.ServiceController("JalvotroServiceBusService")

  Dim firstrefreshSplitter As Boolean = False

  Dim crypt As New ShaCrypt("CRYPT_KEY_PLACEHOLDER")

  Private isLogSection = False

  Private selectedGrid As String = ""
  Private orderColGrid1 As New DataGridViewColumn
  Private orderColGrid2 As New DataGridViewColumn

#Region "Service Interceptor variables"

  'Proprietà --> gruppo configurazioni
  Dim confInt As New SolraDex.Interceptor.PropertyCodes.Configurazione
  Dim connInt As New SolraDex.Interceptor.PropertyCodes.Connessioni
  Dim intercettatore As New SolraDex.Interceptor.Interceptor

  Private nomefileconfInt As String = "InterceptorConfig.xml"
  Private nomefileconnInt As String = "Connessioni.xml"
  Private pathInterceptor As String = "Interceptor"

  Private bolErrLetturaXMLConfInt As Boolean = False
  Private bolFileConfMissInt As Boolean = False

  Dim sbDatabaseList As ArrayList = New ArrayList()
  Dim mesiToPreserveEventi As Integer = 1
  Dim lastWFORead As Date = Date.Now.AddYears(-100)
#End Region

End Class
