' Adds file-specific settings to the dialog base: a default extension, a default file name, a
' default filter index and a list of filters kept as description/pattern pairs. AddFilter and
' SetFiltersByString fill the list, and GetFilterString renders it in the Windows Forms filter
' syntax for the local dialog.
Option Explicit On
Option Strict On

Imports System.Runtime.InteropServices

<ComVisible(False)>
Public MustInherit Class CLSFW_DIALOGFILEBASE
    Inherits CLSFW_DIALOGBASE


    Private pExtensionDefault As String

    Overridable Property ExtensionDefault() As String
        Get
            Return pExtensionDefault
        End Get
        Set(ByVal value As String)
            pExtensionDefault = value
        End Set
    End Property

    ''' <summary>
    ''' Flat list in which each even index is a description and the next odd index is its pattern.
    ''' </summary>
    Private pFilter As List(Of String)

    Protected Overridable ReadOnly Property Filter() As List(Of String)
        Get
            Return pFilter
        End Get
    End Property

    Private pFilterDefault As Integer
    Overridable Property FilterDefault() As Integer
        Get
            Return pFilterDefault
        End Get
        Set(ByVal value As Integer)
            pFilterDefault = value
        End Set
    End Property

    Private pDefaultFileName As String
    Overridable Property DefaultFileName() As String
        Get
            Return pDefaultFileName
        End Get
        Set(ByVal value As String)
            pDefaultFileName = value.Replace(Convert.ToChar(0), "").Trim
        End Set
    End Property

    Protected Function GetFilterString() As String
        Dim filter As String = ""

        ' With no filters a single all-files entry is used; otherwise the pairs are joined with
        ' '|', so {"Testo","*.txt","Tutti","*.*"} gives "Testo|*.txt|Tutti|*.*".
        If Me.Filter.Count = 0 Then
            filter = "Tutti i file (*.*)|*.*"
        Else
            For i As Integer = 0 To Me.Filter.Count - 1 Step 2

                If i > 0 Then
                    filter = filter & "|"
                End If

                filter = filter & Me.Filter(i)
                filter = filter & "|" & Me.Filter(i + 1)
            Next

        End If

        Return filter
    End Function

    Public Sub New()
        pFilter = New List(Of String)()
        pExtensionDefault = ""
        pDefaultFileName = ""
        pFilterDefault = 0
    End Sub


    Overridable Sub AddFilter(ByVal type As String, ByVal exttype As String)
        pFilter.Add(type)
        pFilter.Add(exttype)
    End Sub

    Overridable Sub SetFiltersByString(ByVal filters As String)
        Dim s() As String
        Try

            ResetStatus()
            s = filters.Split("|"c)

            ' Without any '|' the text is read as a ';' list and each piece serves as both
            ' description and pattern: "*.txt;*.csv" adds (*.txt,*.txt) and (*.csv,*.csv).
            If s.Length = 1 Then
                Dim sfilters() As String = filters.Split(";"c)
                For Each filtro As String In sfilters
                    Me.AddFilter(filtro, filtro)
                Next
            Else
                ' Pairs are read two at a time up to Length - 2, so an unpaired last item is
                ' skipped: "A|*.a|B" adds only (A,*.a). New filters are appended to any already
                ' present.
                For i As Integer = 0 To s.Length - 2 Step 2
                    Me.AddFilter(s(i), s(i + 1))
                Next
            End If
        Catch ex As Exception
            SetStatus(CLSFW_PUBLICENUM.EnumStatusType.ERRORE_SCONOSCIUTO, Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " : " & Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            Throw ex
        End Try
    End Sub

    Public Overrides Function IsClientResourceUsable() As Boolean
        Return MyBase.IsClientResourceUsable()
    End Function

    'proprieta' comuni evidenziate
    Public Overrides ReadOnly Property Status() As CLSFW_PUBLICENUM.EnumStatusType
        Get
            Return pStatus.code
        End Get

    End Property

    Public Overrides ReadOnly Property StatusDescription() As String
        Get
            Return pStatus.description
        End Get
    End Property

End Class
