' Supplies the pivot grid's interface texts: a few ids get fixed Italian strings, all others the
' base localizer's text, and either one is passed once through the translator object and
' remembered per id. Log, when set, reports each newly cached string.
Imports DevExpress.XtraPivotGrid.Localization
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class MYPGRIDLocalizer
    Inherits PivotGridLocalizer


    Private Const StrFilterHeaders As String = "Trascina qui le colonne da utilizzare come filtro"
    Private Const StrColumnHeaders As String = "Trascina qui le colonne da utilizzare come intestazioni di colonna"
    Private Const StrDataHeaders As String = "Trascina qui le colonne da utilizzare per i dati"
    Private Const StrRowHeaders As String = "Trascina qui le colonne da utilizzare come raggruppamenti di riga"
    Private Const StrGrandTotal As String = "Totale generale"
    Private Const StrTotal As String = "Totale"
    Private Const StrOrderBy As String = "Ordina {0} per questa riga"

    ''' <summary>
    ''' Typed as Object, so TranslateString is bound late at run time; any object exposing that
    ''' method with a string argument works.
    ''' </summary>
    Private ReadOnly _translator As Object
    Private ReadOnly _cache As IDictionary(Of PivotGridStringId, String)


    Friend Log As Action(Of String, String)

    Public Sub New(translator As Object)

        If translator Is Nothing Then Throw New ArgumentNullException("translator")
        _translator = translator
        _cache = New Dictionary(Of PivotGridStringId, String)

    End Sub

    Public Overrides Function GetLocalizedString(id As PivotGridStringId) As String

        Select Case id

            Case PivotGridStringId.TotalGrand
                Return T(id, StrGrandTotal)
            Case PivotGridStringId.TotalSum
                Return T(id, StrTotal)
            Case PivotGridStringId.ColumnSortByInfo
                Return T(id, StrOrderBy)

            '---Filter Headers
            Case PivotGridStringId.FilterHeadersAreaText
                Return T(id, StrFilterHeaders)
            Case PivotGridStringId.ColumnHeadersAreaText
                Return T(id, StrColumnHeaders)

            Case PivotGridStringId.DataHeadersAreaText
                Return T(id, StrDataHeaders)

            Case PivotGridStringId.RowHeadersAreaText
                Return T(id, StrRowHeaders)
            ' Ids not listed above still go through T, so every grid string is translated and
            ' cached the same way.
            Case Else
                Dim str = MyBase.GetLocalizedString(id)
                Return T(id, str)
        End Select

    End Function

    Private Function T(id As PivotGridStringId, str As String) As String

        ' The first translation for an id is kept for the life of this localizer; the translator
        ' is not asked again, so a later change of language does not show up.
        If _cache.ContainsKey(id) Then
            Return _cache(id)
        End If

        Dim translation As String = _translator.TranslateString(str)
        _cache.Add(id, translation)

        ' Log is optional; without it caching proceeds silently.
        If Not Log Is Nothing Then
            Log.Invoke("MYPGRIDLocalizer", String.Format("cached string '{0}' as '{1}' => id: '{2}'", str, translation, id))
        End If
        T = translation
    End Function

End Class
