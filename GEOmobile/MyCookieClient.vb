' A WebClient that shares one cookie container across all its HTTP requests, so cookies from one
' response go with later calls.
Imports System.Net
Public Class MyCookieClient
    Inherits WebClient
    Private m_container As New CookieContainer()
    ''' <summary>
    ''' In milliseconds; 100000 is 100 seconds, and it applies only to HTTP requests.
    ''' </summary>
    Private m_timeout As Integer = 100000
    Public Sub New(Optional ByVal timeout As Integer = 100000)
        MyBase.New()
        m_timeout = timeout
    End Sub
    Protected Overrides Function GetWebRequest(ByVal address As Uri) As WebRequest
        Dim request As WebRequest = MyBase.GetWebRequest(address)
        If TypeOf request Is HttpWebRequest Then
            DirectCast(request, HttpWebRequest).CookieContainer = m_container
            request.Timeout = m_timeout
        End If
        Return request
    End Function
End Class
