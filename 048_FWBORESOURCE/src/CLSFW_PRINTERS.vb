' Holds the printer list for a COM client, filled once per instance by a background task that the
' constructor starts. GetPrintersAsync empties the collection and refills it. The source is either
' this machine's installed printers or, in WebMode, a printer-enumeration command sent over the
' web connection whose reply is parsed as JSON. Item, Count, GetPrinters and GetPrinterByName call
' TaskWait first, so they read the list after the load; Add, Remove and Clear don't wait, so the
' task can use them. Load failures are recorded through SetStatus and read back through Status and
' StatusDescription.
Imports System.Drawing.Printing
Imports FWBO_RESOURCE.CLSFW_JSONPARSER
Imports System.Threading.Tasks


<ComClass(CLSFW_PRINTERS.ClassId, CLSFW_PRINTERS.InterfaceId, CLSFW_PRINTERS.EventsId)> _
Partial Public Class CLSFW_PRINTERS
    Inherits CLSFW_RESOURCESCOLLECTION

    ''' <summary>
    ''' Fixed COM identities for the class, its interface and its events; changing any of them
    ''' changes how registered COM clients locate this class.
    ''' </summary>
    Public Const ClassId As String = "3e86180f-57d2-4eae-b005-67fcc474222b"
    Public Const InterfaceId As String = "affc4185-3637-46ab-ae8f-19a1b91e4443"
    Public Const EventsId As String = "b651aae1-bb02-4b79-87b2-a497994b5400"

    ''' <summary>
    ''' Me.New() has already started the background load when RaiseException is assigned, so the
    ''' task may read the flag before or after this assignment.
    ''' </summary>
    Friend Sub New(ByVal pRaiseException As Boolean)
        Me.New()
        RaiseException = pRaiseException
    End Sub


    Private PrinterUtility As CLSFW_PRINTERUTILITY
    ''' <summary>
    ''' Stays Nothing if the constructor fails before StartNew; TaskWait then returns at once.
    ''' </summary>
    Private printersTask As Task = Nothing

    ''' <summary>
    ''' Waits at most 60 s for the background load. On timeout Wait returns without an exception, so
    ''' callers then see only the printers loaded so far. If the load task faulted, the error is
    ''' caught here and only logged. Every caller waits for the load.
    ''' </summary>
    Private Sub TaskWait()
        Try
            If (printersTask IsNot Nothing) AndAlso (Not printersTask.IsCompleted) Then
                LogDebug("CLSFW_PRINTERS", $"TaskWait - START: isCanceled {printersTask.IsCanceled} isFaulted {printersTask.IsFaulted} isCompleted: {printersTask.IsCompleted}")
                ' Wait throws an AggregateException if the task faults while it is being waited
                ' on, and the Catch below logs it. A task that faulted before this call is skipped
                ' by the IsCompleted test, leaving only the status set inside the task.
                printersTask.Wait(60000)
                LogDebug("CLSFW_PRINTERS", $"TaskWait - END")
            End If
        Catch ex As Exception
            LogError("CLSFW_PRINTERS", $"TaskWait: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Shadows rather than Overrides, so code holding a base-class reference reaches the base Item
    ''' without waiting for the load.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal index As Integer) As CLSFW_PRINTER
        Get
            TaskWait()
            Return MyBase.Item(index)
        End Get
    End Property

    ''' <summary>
    ''' Overridden rather than shadowed, so callers through a base-class reference also wait for the
    ''' load before counting.
    ''' </summary>
    Public Overrides ReadOnly Property Count() As Integer
        Get
            TaskWait()
            Return MyBase.Count()
        End Get
    End Property

    Public Sub New()
        Try
            PrinterUtility = New CLSFW_PRINTERUTILITY()
            LogDebug("CLSFW_PRINTERS", $"GetPrintersAsync: before async call")
            ' StartNew returns while the load may still be running, and printersTask is assigned
            ' only after it returns, so the task body cannot depend on this field.
            printersTask = GetPrintersAsync()
            LogDebug("CLSFW_PRINTERS", $"GetPrintersAsync: after async call")
        Catch ex As Exception
            LogError("CLSFW_PRINTERS", $"New: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Add, Remove and Clear skip TaskWait, which lets the load task call them without waiting on
    ''' itself.
    ''' </summary>
    Public Shadows Sub Add(ByVal Element As CLSFW_PRINTER)

        Call MyBase.Add(Element)
    End Sub

    Public Overrides Sub Remove(ByVal index As Integer)

        Call MyBase.Remove(index)
    End Sub

    Public Overrides Sub Clear()

        Call MyBase.Clear()
    End Sub

    Public Function GetPaperSizeDescription(ByVal PaperSize As Integer) As String


        ' The code is passed straight to the printer utility; no printer from the list is
        ' involved.
        Return PrinterUtility.GetPaperSizeDescription(PaperSize)
    End Function

    Public Function GetPaperSourceDescription(ByVal PaperSource As Integer) As String


        Return PrinterUtility.GetPaperSourceDescription(PaperSource)
    End Function

    Public Function GetDuplexDescription(ByVal Duplex As Integer) As String


        Return PrinterUtility.GetDuplexDescription(Duplex)
    End Function
    ''' <summary>
    ''' Obsoleta, usare public sub New richiama automaticamente questa funzione
    ''' </summary>
    Public Sub GetPrinters()
        ' Only waits for the load started in New; it does not enumerate printers again.
        TaskWait()
    End Sub

    Public Overloads Sub Dispose()
        ' Only a completed task is disposed, because Task.Dispose throws for a task still running;
        ' a running load is left to finish.
        If (printersTask IsNot Nothing) AndAlso printersTask.IsCompleted Then
            printersTask.Dispose()
        End If
        Call Dispose(True)
        GC.SuppressFinalize(Me)

    End Sub

    Private Sub GetLocalPrinters()
        LogDebug("CLSFW_PRINTERS", $"GetLocalPrinters inizio")
        Dim objDevice As String

        ' Each installed printer name becomes a CLSFW_PRINTER marked SERVER, in the order the
        ' system returns the names.
        For Each objDevice In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            Dim objPrinter As New CLSFW_PRINTER
            objPrinter.SetPrinterName(objDevice)
            objPrinter.Position = CLSFW_PUBLICENUM.EnumResourcePosition.SERVER

            Call Add(objPrinter)
        Next
        LogDebug("CLSFW_PRINTERS", $"GetLocalPrinters fine")
    End Sub

    Private Sub GetRemotePrinters()
        Dim Pcmd As New CLSFW_JSONPARSER.CMD_WebSGDEnumPrinters(Handle, GetNewReqID, "")
        Dim RESPcmd As New CLSFW_JSONPARSER.WebSGDResponseEnumPrinters
        Try
            ConnectWebMode()
            Dim msg As String = SendWebSGDCommand(Pcmd.GetSerializedObject, False)
            RESPcmd = DeserializeResponseEnumPrinters(msg)
            If RESPcmd.status <> 1 Then
                Call SetStatus(CLSFW_PUBLICENUM.EnumStatusType.STAMPANTI_IMPOSSIBILE_OTTENERE_ELENCO, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name + " : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + "Impossibile ottenere l'elenco delle stampanti")
                ' This throw is caught by the Catch below, which replaces the status with
                ' CLIENT_NON_RISPONDE and throws its own message, so a reply status other than 1
                ' reaches callers as no answer from the client.
                Throw New Exception("Resource GetPrinterList: Impossibile ottenere l'elenco delle stampanti")
            End If
            ' DisconnectWebMode runs on both the success and the failure path, so the connection
            ' is closed before the list is built.
            DisconnectWebMode()
        Catch ex As Exception
            DisconnectWebMode()
            Call SetStatus(CLSFW_PUBLICENUM.EnumStatusType.CLIENT_NON_RISPONDE, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name + " : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + "Nessuna Risposta dal Client - " & ex.Message)
            Throw New Exception("Resource GetPrinterList: Nessuna Risposta dal Client")
        End Try

        Try
            For Each printer As ResponseEnumPrinters In RESPcmd.ret
                Dim objPrinter As New CLSFW_PRINTER
                objPrinter.SetPrinterName(printer.Printer)
                ' Printers reported by the web client are marked CLIENT, as opposed to SERVER for
                ' local ones.
                objPrinter.Position = CLSFW_PUBLICENUM.EnumResourcePosition.CLIENT
                Call Add(objPrinter)

            Next
        Catch ex As Exception

            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Funzione di libreria sconsigliata. Utilizzare invece la funzione GetPrinters
    ''' basata su Async.
    ''' </summary>
    ''' <summary>Index of the printer with that name (case ignored); -1 when there is none.</summary>
    Private Function FindPrinterByName(ByVal PrinterName As String) As Integer
        ' Linear scan over the base storage that returns the first match; with entries "Office"
        ' and "HP Laser", asking for "hp laser" returns 1.
        For i As Integer = 0 To Resource.Count - 1
            If String.Equals(CType(Resource(i), CLSFW_PRINTER).PrinterName, PrinterName, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    Public Function GetPrinterByName(ByVal PrinterName As String) As CLSFW_PRINTER


        Try

            Dim i As Integer

            TaskWait()

            ' Clears any status left by the load or an earlier call, so Status afterwards reflects
            ' only this lookup.
            ResetStatus()


            i = FindPrinterByName(PrinterName)
            If (i = -1) Then
                Return Nothing
            End If
            ' Me.Item calls TaskWait again; if the earlier wait timed out, this can wait up to
            ' another 60 seconds.
            Return Me.Item(i)

        Catch exc As Exception

            Call SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name + " : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + exc.Message)

            ' Without RaiseException, Nothing means either no match or an error; Status tells the
            ' two apart, since no match leaves the reset status.
            If RaiseException = True Then
                Throw exc
            Else
                Return Nothing
            End If
        End Try

    End Function

    Public Overrides ReadOnly Property Status() As CLSFW_PUBLICENUM.EnumStatusType

        Get
            ' Status and StatusDescription don't call TaskWait, so they can be read while the load
            ' is still running and may not yet show its outcome.
            Return pStatus.code
        End Get
    End Property

    Public Overrides ReadOnly Property StatusDescription() As String

        Get
            Return pStatus.description
        End Get
    End Property

    ''' <summary>
    ''' The True argument of Obsolete turns any compiled call to this method into a compile error;
    ''' the body only logs.
    ''' </summary>
    <Obsolete("Disabilitato: non serve a niente.", True)> Public Sub AddSharedCustomFormat()
        If WebMode = False Then
            LogDebug("AddSharedCustomFormat", "ignorato: WebMode false")
            Return
        End If
        LogInfo("AddSharedCustomFormat", "ignorato: non serve a niente.")
    End Sub
    <Obsolete("Disabilitato: non serve a niente.", True)> Public Sub DeleteSharedCustomFormat()
        If WebMode = False Then
            LogDebug("DeleteSharedCustomFormat", "ignorato: WebMode false")
            Return
        End If
        LogInfo("DeleteSharedCustomFormat", "ignorato: non serve a niente.")
    End Sub

    Private Function GetPrintersAsync() As Task
        LogDebug("CLSFW_PRINTERS", $"GetPrintersAsync: start")
        Dim newTask As Task = Task.Factory.StartNew(
            Sub()

                Try
                    ResetStatus()
                    ' Uses MyBase.Count because Me.Count calls TaskWait, which inside this task
                    ' could wait on the task itself for up to 60 seconds.
                    While MyBase.Count > 0
                        Remove(0)
                    End While


                    ' WebMode chooses the source: remote enumeration through the client, or the
                    ' printers installed on this machine.
                    If WebMode Then
                        Call GetRemotePrinters()
                    Else
                        Call GetLocalPrinters()
                    End If
                    LogDebug("CLSFW_PRINTERS", $"GetPrintersAsync: end")

                Catch exc As Exception
                    LogError("CLSFW_PRINTERS", $"GetPrintersAsync: {exc.Message}")
                    Call SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name + " : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + exc.Message)
                    ' Rethrowing faults the task, but TaskWait catches and only logs the error, so
                    ' the exception does not reach callers of Item or Count.
                    If RaiseException = True Then
                        Throw exc

                    End If

                End Try
            End Sub)
        Return newTask

    End Function

End Class
