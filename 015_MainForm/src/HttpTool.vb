Imports System.Net
Imports System.Text
Public Class HttpTool
    ''' <summary>
    ''' Read once, when the class is first used; each call's Url is appended to it.
    ''' </summary>
    Private Shared serverurl As String = Http.Url.GetServerUrl
    Public Shared Property loginkey As String
    Public Shared Property keyname As String
    Public Shared Function PostSend(Url As String, poststring As String)
        Try
            Url = serverurl & Url
            ' loginkey and keyname are concatenated without encoding, so poststring must already
            ' be form-encoded.
            Dim postData As Byte() = Encoding.UTF8.GetBytes(poststring & "&loginkey=" & loginkey & "&keyname=" & keyname)
            Dim client As New WebClient
            client.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
            Dim retData As Byte() = client.UploadData(Url, "POST", postData)
            Dim pageHtml As String = Encoding.UTF8.GetString(retData)
            Return pageHtml
        Catch ex As Exception
            ' Any failure returns an empty string, so callers cannot tell it from an empty reply.
            Return ("")
        End Try
    End Function
End Class
