' Stand-in for MSXML's XMLHTTP 3.0 (MSXML2.XMLHTTP30), which this machine lacks.
' It makes the request for real through System.Net, so the proxy setting applies.

Namespace MSXML2

    Public Class XMLHTTP30
        Private _method As String
        Private _url As String

        Public Sub open(method As String, url As String, async As Boolean)
            _method = method
            _url = url
        End Sub

        ''' <summary>Sends the request and waits for the answer; a failed request raises.</summary>
        Public Sub send()
            Dim request As WebRequest = WebRequest.Create(_url)
            request.Method = _method
            request.GetResponse().Close()
        End Sub
    End Class

End Namespace
