' Adds an X-TS-TOKEN header carrying Token to each request the anagUni.au proxy builds, unless
' Token is empty or Nothing.
Imports System.Net
Friend Class anagUniService
    Inherits anagUni.au

    Public Token As String

    Protected Overrides Function GetWebRequest(ByVal p_uri As Uri) As WebRequest

        Dim request As Net.HttpWebRequest = MyBase.GetWebRequest(p_uri)

        If Not Token = "" Then
            request.Headers.Add("X-TS-TOKEN", Token)
        End If

        Return request

    End Function

End Class
