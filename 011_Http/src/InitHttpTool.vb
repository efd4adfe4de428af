Imports System.Web
Imports System.Web.Script.Serialization
Imports System.Net

Public Class InitHttpTool
#Region "私有字段"
    Private Shared sqlActionUrl As String = Url.GetInintServerUrl()
    ''' <summary>
    ''' 登录返回的cookies
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Property loginkey As String
    Public Shared Property keyname As String
#End Region

#Region "公有方法"
    ''' <summary>
    ''' 层-函数-httpPost请求发送请求
    ''' </summary>
    ''' <param name="Url">请求地址</param>
    ''' <param name="poststring">请求内容</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function PostSend(ByVal Url As String, ByVal poststring As String)
        Try
            Url = sqlActionUrl & Url
            '在此添加获取请求内容的代码
            Dim postData As Byte() = System.Text.Encoding.UTF8.GetBytes(poststring & "" & loginkey & "" & keyname)
            'Post请求方式
            Using client As New WebClient
            client.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
            'Post请求方式
            Dim responseData As Byte() = client.UploadData(Url, "POST", postData)
            Dim responseStr As String = System.Text.Encoding.UTF8.GetString(responseData)
            Return responseStr
            End Using
        Catch ex As Exception
            MsgBox("网络异常", vbOKOnly, "错误")
            Return ""
        End Try
    End Function

    Public Shared Function getNameByPath(filePath As String)
        Dim fileName As String = filePath
        If Not (filePath.LastIndexOf(".") < 0) Then
            fileName = filePath.Substring(filePath.LastIndexOf("\") + 1)
        End If
        Return fileName
    End Function
#End Region
End Class
