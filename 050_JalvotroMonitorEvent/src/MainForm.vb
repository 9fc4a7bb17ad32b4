Imports System.Windows.Forms
Imports System.IO
Imports System.ServiceProcess
Imports System.Security.Cryptography
Imports SolraDexWSClient
Imports JalvotroMonitorEvent.MainForm
Imports SolraDex.Interceptor

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Dim selectedStartType As MainForm.StartType
    ''' <summary>
    ''' As a field, an opened stream stays open across calls until it is closed or disposed.
    ''' </summary>
    Dim myFileStream As FileStream
    ''' <summary>
    ''' Both directions start as SortOrder.None (enum value 0) until assigned, so neither grid is
    ''' sorted before the first sort is applied.
    ''' </summary>
    Private directionGrid1, directionGrid2 As SortOrder
    ''' <summary>
    ''' Both indexes start at 0, which is also the index of the first column, so a default value
    ''' looks the same as a sort on column zero.
    ''' </summary>
    Dim IndexSortColGrid1, IndexSortColGrid2 As Integer
    Dim nodefound As Boolean 'variabile utilizzata nella funzione search node
    '**** INIZIO VARIABILI INTERCEPTOR ***********************************************

    Private fileConfInt As String
    Private fileConnInt As String

    '**** FINE VARIABILI INTERCEPTOR ***********************************************

    Private App As tsTypeApp
End Class
