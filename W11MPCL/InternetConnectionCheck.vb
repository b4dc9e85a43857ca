Imports System.Net

Namespace W11MPCL
    Public Class InternetConnectionCheck
        ''' <summary>
        ''' Requests url within timeoutSeconds. A reachable url gives the reference answer
        ''' ReadEncodedString(118); any failure gives the error text (status or message).
        ''' </summary>
        Public Shared Function IsURLAccessible(url As String, timeoutSeconds As Integer) As String
            Try
                Dim request As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
                request.Timeout = timeoutSeconds * 1000
                request.ReadWriteTimeout = timeoutSeconds * 1000
                Using response As WebResponse = request.GetResponse()
                End Using
                Return ResourceData.StringDecoder.ReadEncodedString(118)
            Catch ex As WebException When TypeOf ex.Response Is HttpWebResponse
                Dim response As HttpWebResponse = CType(ex.Response, HttpWebResponse)
                Return CInt(response.StatusCode).ToString & " " & response.StatusDescription
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function
    End Class
End Namespace
