' Missing own code of the product, written from its callers: the Base64 text encoding of the WebSGD
' protocol (paths, titles and values travel Base64 encoded over UTF-8).
Friend Class CLSFW_BASE64CODE

    Public Shared Function EncodeBase64(ByVal Value As String) As String
        Return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(If(Value, "")))
    End Function

    Public Shared Function DecodeBase64(ByVal Value As String) As String
        If String.IsNullOrEmpty(Value) Then Return ""
        Return System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(Value))
    End Function

End Class
