Imports RemoteDesktop
Imports System.IO
Imports System.Text
Imports System.Net
Imports System.Net.Security
Imports System.Web

Namespace Global.WebRequestHelpers
''' <summary>
''' Every public function here builds its own HttpWebRequest with a 2000 ms timeout and no proxy,
''' and shares CheckValidationResult for TLS checks; each returns Nothing when connecting or reading
''' the response fails.
''' </summary>
Module WebFetcher


    ''' <summary>
    ''' Http(s)请求 post方式 超时2秒
    ''' </summary>
    ''' <param name="url">请求地址{必须以http(s)://开头的绝对地址}</param>
    ''' <param name="Parameters">queryString字符串 "key1=value1&key=value2..."</param>
    ''' <returns>结果字符串 失败返回Nothing</returns>
    Public Function PostStringForText(url As Object, Parameters As Object) As String
        '关闭100-continue
        ServicePointManager.Expect100Continue = False
        ' If Parameters is not a String, DirectCast throws InvalidCastException; if it is Nothing,
        ' GetBytes throws ArgumentNullException; both happen outside any Try, so they reach the
        ' caller instead of producing Nothing.
        Dim postData As String = DirectCast(Parameters, String)
        ' ContentLength and the written body come from this same array, so they always agree; for
        ' example "a=1&b=2" gives 7 bytes and ContentLength 7.
        Dim data As Byte() = Encoding.Default.GetBytes(postData)
        Dim request As HttpWebRequest = WebRequest.Create(DirectCast(url, String))
        ' The 2000 ms limit covers GetRequestStream and GetResponse below, not reads from an
        ' already-open stream.
        request.Timeout = 2000
        request.Method = "post"
        request.ContentLength = data.Length
        request.ContentType = "application/x-www-form-urlencoded"
        '不使用默认代理
        request.Proxy = Nothing

        Try
            ' These ServicePointManager settings are process-wide and affect every later request
            ' in the application domain, not just this one; if the runtime rejects this protocol
            ' set, the exception is swallowed and the callback line after it is skipped.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Ssl3 Or
                                                   SecurityProtocolType.Tls Or
                                                   SecurityProtocolType.Tls11 Or
                                                   SecurityProtocolType.Tls12
            ServicePointManager.ServerCertificateValidationCallback =
                New RemoteCertificateValidationCallback(
                    AddressOf CheckValidationResult)
        Catch
        End Try
        Try
            ' Assigning the callback again in its own Try makes sure it is set even when the
            ' protocol assignment above threw.
            ServicePointManager.ServerCertificateValidationCallback =
                New RemoteCertificateValidationCallback(
                    AddressOf CheckValidationResult)
        Catch
        End Try

        Dim stream As Stream = Nothing
        Try
            ' Connection, DNS, TLS or timeout failures surface here, and the function gives up
            ' with Nothing before sending any body.
            stream = request.GetRequestStream()
        Catch
            Return Nothing
        End Try
        Try
            ' Write errors are ignored here, so the outcome is decided by GetResponse below.
            stream.Write(data, 0, data.Length)
            stream.Close()
        Catch
        End Try
        Dim result As String = String.Empty
        Try
            ' GetResponse throws WebException for non-success status codes such as 404 or 500, so
            ' those also return Nothing rather than the error body.
            Dim response As HttpWebResponse = request.GetResponse()
            ' The body is always decoded as UTF-8, whatever charset the response declares; an
            ' empty body yields String.Empty, which callers can tell apart from Nothing.
            Dim reader As StreamReader = New StreamReader(response.GetResponseStream(), Encoding.GetEncoding("UTF-8"))
            result = reader.ReadToEnd()
            reader.Close()
        Catch ex As Exception
            Return Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Http(s)请求 Get方式 超时2秒
    ''' </summary>
    ''' <param name="url">请求地址{必须以http(s)://开头的绝对地址}</param>
    ''' <returns>结果字符串 失败返回Nothing</returns>
    Public Function GetText(url As Object) As String
        ServicePointManager.Expect100Continue = False
        Dim request As HttpWebRequest = WebRequest.Create(DirectCast(url, String))
        request.Timeout = 2000
        request.Method = "Get"
        request.Proxy = Nothing
        ' A content type is set, but a GET sends no body, so nothing is encoded with it.
        request.ContentType = "application/x-www-form-urlencoded"
        Try
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Ssl3 Or
                                                   SecurityProtocolType.Tls Or
                                                   SecurityProtocolType.Tls11 Or
                                                   SecurityProtocolType.Tls12
            ServicePointManager.ServerCertificateValidationCallback = New RemoteCertificateValidationCallback(AddressOf CheckValidationResult)
        Catch
        End Try
        Try
            ServicePointManager.ServerCertificateValidationCallback = New RemoteCertificateValidationCallback(AddressOf CheckValidationResult)
        Catch
        End Try

        Dim result As String = String.Empty
        Try
            Dim response As HttpWebResponse = request.GetResponse()
            Dim reader As StreamReader = New StreamReader(response.GetResponseStream(), Encoding.GetEncoding("UTF-8"))
            result = reader.ReadToEnd()
            reader.Close()
        Catch ex As Exception
            Return Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Http(s)请求 Get方式 超时2秒
    ''' </summary>
    ''' <param name="url">请求地址{必须以http(s)://开头的绝对地址}</param>
    ''' <returns>响应数据流 失败返回Nothing</returns>
    Public Function OpenResponseStream(url As Object) As Stream
        ServicePointManager.Expect100Continue = False
        Dim request As HttpWebRequest = WebRequest.Create(DirectCast(url, String))
        request.Timeout = 2000
        request.Method = "Get"
        request.Proxy = Nothing
        request.ContentType = "application/x-www-form-urlencoded"
        Try
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Ssl3 Or
                                                   SecurityProtocolType.Tls Or
                                                   SecurityProtocolType.Tls11 Or
                                                   SecurityProtocolType.Tls12
            ServicePointManager.ServerCertificateValidationCallback = New RemoteCertificateValidationCallback(AddressOf CheckValidationResult)
        Catch
        End Try
        Try
            ServicePointManager.ServerCertificateValidationCallback = New RemoteCertificateValidationCallback(AddressOf CheckValidationResult)
        Catch
        End Try

        Dim result As String = String.Empty
        Try
            ' Failures here return Nothing, the same as the text functions.
            Dim response As HttpWebResponse = request.GetResponse()
            Dim reader As StreamReader = New StreamReader(response.GetResponseStream(), Encoding.GetEncoding("UTF-8"))
            ' The StreamReader is only a wrapper; its BaseStream is the raw response stream, so
            ' bytes come back undecoded, the caller owns the stream and must close it, and later
            ' reads fall under ReadWriteTimeout, not Timeout.
            Return reader.BaseStream
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Http(s)请求 post方式且使用默认凭据 超时2秒
    ''' </summary>
    ''' <param name="url">请求地址{必须以http(s)://开头的绝对地址}</param>
    ''' <param name="Parameters">queryString字符串 "key1=value1&key=value2..."</param>
    ''' <returns>结果字符串 失败返回Nothing</returns>
    Public Function PostStringWithCredentials(url As Object, Parameters As Object) As String
        '关闭100-continue
        ServicePointManager.Expect100Continue = False
        Dim postData As String = DirectCast(Parameters, String)
        Dim data As Byte() = Encoding.Default.GetBytes(postData)
        Dim request As HttpWebRequest = WebRequest.Create(DirectCast(url, String))
        request.Timeout = 2000
        request.Method = "post"
        request.ContentLength = data.Length
        request.ContentType = "application/x-www-form-urlencoded"
        ' This sends the current process identity's default credentials when the server challenges
        ' for authentication; it is the only difference from PostStringForText.
        request.UseDefaultCredentials = True
        '不使用默认代理
        request.Proxy = Nothing

        Dim stream As Stream = Nothing
        Try
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Ssl3 Or
                                                   SecurityProtocolType.Tls Or
                                                   SecurityProtocolType.Tls11 Or
                                                   SecurityProtocolType.Tls12
            ServicePointManager.ServerCertificateValidationCallback =
                New RemoteCertificateValidationCallback(
                    AddressOf CheckValidationResult)
        Catch
        End Try
        Try
            ServicePointManager.ServerCertificateValidationCallback =
                New RemoteCertificateValidationCallback(
                    AddressOf CheckValidationResult)
        Catch
        End Try

        Try
            ' As in PostStringForText, a failure to open the request stream means nothing is sent
            ' and Nothing is returned.
            stream = request.GetRequestStream()
        Catch
            Return Nothing
        End Try
        Try
            stream.Write(data, 0, data.Length)
            stream.Close()
        Catch ex As Exception
        End Try

        Dim result As String = String.Empty

        Try
            Dim response As HttpWebResponse = request.GetResponse()
            Dim reader As StreamReader = New StreamReader(response.GetResponseStream(), Encoding.GetEncoding("utf-8"))
            result = reader.ReadToEnd()
            reader.Close()
        Catch ex As Exception
            Return Nothing
        End Try

        Return result
    End Function


    ''' <summary>
    ''' This returns True only when SslPolicyErrors is None, so it accepts exactly the certificates
    ''' that pass standard validation; a name mismatch or chain error rejects the connection,
    ''' GetResponse throws, and callers return Nothing.
    ''' </summary>
    Private Function CheckValidationResult(sender As Object, certificate As Object, chain As Object, Errors As SslPolicyErrors) As Boolean
        Dim result As Boolean = (Errors = SslPolicyErrors.None)
        Return result
    End Function

End Module
End Namespace
