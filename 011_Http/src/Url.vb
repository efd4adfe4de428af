Imports System.Xml
Public Class Url
    ''' <summary>The main-server address file that the login writes and GetServerUrl reads.</summary>
    Public Shared ServerUrlPath As String = "config/server.xml"
    ''' <summary>The route server (sign-in route and version check); a setting points it at this machine.</summary>
    Public Shared ReadOnly Property ServerRouteUrl As String
        Get
            Return My.Settings.RouteServerConfigUrl
        End Get
    End Property
    'get请求地址
    Public Shared Function GetInintServerUrl() As String
        Dim serverurl As String = ""
        Try
            Dim xmlDoc As XmlDocument = New XmlDocument()
            Dim readerSettings As New XmlReaderSettings()
            readerSettings.DtdProcessing = DtdProcessing.Ignore
            Using reader As XmlReader = XmlReader.Create(ServerRouteUrl, readerSettings)
                xmlDoc.Load(reader)
            End Using
            Dim xmlElementx As XmlElement = xmlDoc.SelectSingleNode("//url")
            Dim filepath As String = xmlElementx.GetAttribute("path")
            serverurl = filepath '直接从xml文件读取ip
        Catch ex As Exception
        End Try
        Return serverurl
    End Function

    Public Shared Function GetServerUrl() As String
        Dim serverurl As String = ""
        Try
            If System.IO.File.Exists(ServerUrlPath) = True Then
                FileOpen(21, ServerUrlPath, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
                Seek(21, 1)

                FileGetObject(21, serverurl, -1)

                FileClose(21)
            End If
        Catch ex As Exception
        End Try
        Return serverurl
    End Function
End Class
