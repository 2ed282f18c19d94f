Option Strict On
Imports System.Net
Imports System.Drawing.Imaging
Imports System.Web
Imports System.IO


Public Class httpClass
    ' GET (retrieve whatever information or entity is identified by the Request-URI)
    ' POST (Post is designed to allow a uniform method to cover the following functions:
    '      - Annotation of existing resources 
    '      - Posting a message to a bulletin board, newsgroup, mailing list, 
    '      - Providing a block of data, such as the result of submitting a form, to a data- handling process; 
    '      - Extending a database through an append operation. )
    ' HEAD  (identical to GET except that the server must not return a message-body in the response.)

    ' correct response codes:
    ' 3xx - redirection - need for further action
    '   301 - Moved Permanently
    '   302 - Moved Temporarily
    ' 404 not found
    ' 508 - Loop detected
    ' 509 bandwidth exceeded

    Public Const HTTP_START As Short = 100
    Public Const HTTP_SIMPLE_GET As Short = 100
    Public Const HTTP_ALTAVISTA As Short = 101
    Public Const HTTP_INKTOMI As Short = 102
    Public Const HTTP_LYCOS As Short = 103
    Public Const HTTP_EXCITE As Short = 104
    Public Const HTTP_MAIN_END As Short = 104 'Main services, remainder for testing only

    ' extras, not working:
    Public Const HTTP_YAHOO As Short = 105
    Public Const HTTP_INKTOMI2 As Short = 106
    Public Const HTTP_GOOGLE As Short = 107
    Public Const HTTP_MIDDLE As Short = 107

    ' extras, claimed to be working:
    Public Const HTTP_MIRAGO As Short = 108
    Public Const HTTP_IBM As Short = 109
    Public Const HTTP_INFOBEE As Short = 110
    Public Const HTTP_ESI As Short = 111
    Public Const HTTP_ALLTHEWEB As Short = 112
    Public Const HTTP_WEBSENSE As Short = 113
    Public Const HTTP_DIIBOT As Short = 114
    Public Const HTTP_MINDCRAWLER As Short = 115
    Public Const HTTP_TELLINCO As Short = 116
    Public Const HTTP_TERACRAWL As Short = 117
    Public Const HTTP_SEARCHEDU As Short = 118
    Public Const HTTP_ACOON As Short = 119
    Public Const HTTP_ALL_END As Short = 119

    ' Get Method
    Public Const HTTP_HEAD As Short = -2
    Public Const HTTP_GET As Short = 0


    ''' <summary>
    ''' These are the header profile codes for ConfigureSocket. HTTP_HEAD and HTTP_GET are handled
    ''' by the same switch.
    ''' </summary>
    Public Const HTTP_SocSciBot As Short = 1
    Public Const HTTP_NET4_7 As Short = 2
    Public Const HTTP_IE3_01 As Short = 3
    Public Const HTTP_ITC As Short = 4
    Public Const HTTP_NET4_61 As Short = 5
    Public Const HTTP_IE5 As Short = 6

    ' Public Variables: what comes back into these variables rather than passed
    Public Shared sgURL As String
    Public Shared sgHTML As String
    Public Shared sgGet As String
    Public Shared sgResponseHeader As String
    Public Shared sgChangedURL As String
    Public Shared sgContentType As String

    ' Public status variables
    Public Shared igHttpResponseType As Integer
    ''' <summary>
    ''' These reuse HTTP code numbers only as flags. For example, 303 marks any redirect or
    ''' Content-Location, and 505 marks any temporary failure.
    ''' </summary>
    Public Const HttpPermanentDownloadError As Integer = 404
    Public Const HttpTempDownloadError As Integer = 505
    Public Const HttpChangedURL As Integer = 303
    Public Const HttpOK As Integer = 200

    ' Public Settings
    Public Shared bgSpecifyDownloadTextEncoding As Boolean = False
    Public Shared egDownloadTextEncoding As System.Text.Encoding = System.Text.Encoding.Default
    Public Shared bOnlyDownloadText As Boolean = True
    Public Shared bgOnlyAllowTextHTMLPages As Boolean = False

    Public Shared sgUserAgent As String = "SocSciBot"
    Public Shared igGetMethod As Integer = HTTP_SocSciBot

    ''' <summary>
    ''' Results come back only through the shared fields, so one fetch runs at a time and each call
    ''' overwrites the last. A GET is sent only when the HEAD answer is OK. Otherwise the HEAD
    ''' status stands, including a changed address, which is recorded but not followed.
    ''' </summary>
    Public Shared Sub GetURLHTTPWebResponse(ByVal sURL As String, Optional ByVal sMethod As String = "")
        ' Get the header and filter
        sgURL = sURL
        GetHTTPWebResponse(sURL, "HEAD")
        If igHttpResponseType = HttpOK Then
            ' If the header returns OK, check for filtering, and get the content
            If bOnlyDownloadText = False Or InStr(sgContentType, "text") > 0 Then
                GetHTTPWebResponse(sURL)
            Else
                ' Non-text pages are flagged permanent so the crawler does not try them again.
                igHttpResponseType = HttpPermanentDownloadError
            End If
        End If
    End Sub


    Private Shared Sub GetHTTPWebResponse(ByVal sURL As String, Optional ByVal sMethod As String = "")
        ' Downloads the page and returns the text in sgHTML
        Dim hpResponse As HttpWebResponse
        Dim srReader As StreamReader
        Dim whCol As WebHeaderCollection
        Dim hwrequest As HttpWebRequest
        ' Convert the string into a Uniform Resource Identifier (Uri).
        Try
            hwrequest = CType(HttpWebRequest.Create(sURL), System.Net.HttpWebRequest)
        Catch exURLCreaterror As Exception
            sgHTML = ""
            igHttpResponseType = HttpPermanentDownloadError
            Exit Sub
        End Try
        ' The SocSciBot profile is always used here, so the user agent is sgUserAgent whatever
        ' igGetMethod holds.
        ConfigureSocket(HTTP_SocSciBot, False, hwrequest)
        ' Redirects are not followed, so a 3xx reaches FlagResponseStatus and the new address is
        ' recorded in sgChangedURL.
        hwrequest.AllowAutoRedirect = False
        If bgOnlyAllowTextHTMLPages Then
            hwrequest.Accept = "text/html"
        End If
        ' 50000 ms is 50 seconds.
        hwrequest.Timeout = 50000
        If Not sMethod = "" Then
            hwrequest.Method = sMethod
        End If
        ' Record the request headers
        whCol = hwrequest.Headers
        sgGet = whCol.ToString
        ' Sends the HttpWebRequest and waits for a response.
        Try
            hpResponse = CType(hwrequest.GetResponse(), Net.HttpWebResponse)
        Catch ex As WebException
            ' A protocol error means the server answered with a status code. Its response is kept
            ' so the status can be flagged. Other failures, such as a timeout or name lookup,
            ' count as temporary.
            If ex.Status = WebExceptionStatus.ProtocolError Then
                hpResponse = CType(ex.Response, HttpWebResponse)
            Else
                sgHTML = ex.Message
                igHttpResponseType = HttpTempDownloadError
                Exit Sub
            End If
        End Try
        whCol = hpResponse.Headers
        ' Get the Content type
        sgContentType = LCase(whCol.Get("Content-Type"))
        ' Only text bodies are read. A HEAD answer carries no body, so sgHTML is empty after the
        ' header check.
        If Not sgContentType = "" AndAlso sgContentType.IndexOf("text") >= 0 Then
            ' Get the text
            ' Get the stream associated with the response.
            Try
                ' This condition is always true, so text is always decoded with
                ' egDownloadTextEncoding.
                If bgSpecifyDownloadTextEncoding = True Or True Then
                    srReader = New StreamReader(hpResponse.GetResponseStream, egDownloadTextEncoding)
                Else
                    MsgBox("bgSpecifyDownloadTextEncoding=false Not working yet!")
                    End
                    srReader = New StreamReader(hpResponse.GetResponseStream)
                End If
                ' Read the contents.
                sgHTML = srReader.ReadToEnd()
                srReader.Close()
                ' Release the HttpWebRequest resources.
                hwrequest.Abort()
                hpResponse.Close()
            Catch exGetRequestError As Exception
                sgHTML = ""
                Debug.WriteLine("Error getting URL:" & sURL & vbCrLf & exGetRequestError.Message)
                igHttpResponseType = HttpTempDownloadError
                hpResponse.Close()
                Exit Sub
            End Try
        Else
            sgHTML = ""
        End If
        ' This is reached for both success and protocol-error answers, but not when reading the
        ' body fails.
        FlagResponseStatus(hpResponse, sURL)
        hpResponse.Close()
    End Sub

    Private Shared Sub FlagResponseStatus(ByRef hrsResponse As Net.HttpWebResponse, ByRef sURL As String)
        Dim whCol As WebHeaderCollection
        ' Get the Header string
        whCol = hrsResponse.Headers
        sgResponseHeader = whCol.ToString
        ' Flag the response
        Select Case hrsResponse.StatusCode()
            Case HttpStatusCode.OK
                ' Get the head of location value
                sgChangedURL = whCol.Get("Content-Location")
                If Not sgChangedURL = "" Then
                    ' i.e. is different to the received URL, can use to specify new URL
                    igHttpResponseType = HttpChangedURL
                Else
                    ' Echo back the type, so user knows how to render the answer
                    igHttpResponseType = HttpOK
                End If
            ' Moved and MovedPermanently are both 301, and Redirect and Found are both 302.
            Case HttpStatusCode.Moved, HttpStatusCode.MovedPermanently, HttpStatusCode.Redirect, HttpStatusCode.Found
                sgChangedURL = hrsResponse.Headers.Get("location")
                If InStr(sgChangedURL, "://") < 1 Then
                    ' Not absolute, resolve against the requested URL
                    sgChangedURL = New Uri(New Uri(sURL), sgChangedURL).AbsoluteUri
                End If
                igHttpResponseType = HttpChangedURL
            Case HttpStatusCode.NotFound, HttpStatusCode.Forbidden, HttpStatusCode.Gone, HttpStatusCode.Unauthorized
                sgChangedURL = ""
                igHttpResponseType = HttpPermanentDownloadError
            ' Every other status, 5xx included, is also flagged permanent and logged.
            Case Else
                sgChangedURL = ""
                igHttpResponseType = HttpPermanentDownloadError
                Debug.WriteLine(sURL & vbTab & "HTTP header report of error:" & sgResponseHeader)
        End Select
    End Sub

    Private Shared Sub ConfigureSocket(ByVal iHeader As Integer, ByVal bUseProxy As Boolean, ByRef hrqRequest As HttpWebRequest)
        ' enter the data
        hrqRequest.ProtocolVersion = Net.HttpVersion.Version11
        If bUseProxy Then
            MsgBox("Proxy servers not yet configured, sorry")
        Else
            Select Case iHeader
                Case HTTP_HEAD
                    MsgBox("Can't do head, sorry")
                Case HTTP_GET
                    hrqRequest.UserAgent = ""
                Case HTTP_SocSciBot
                    hrqRequest.UserAgent = sgUserAgent
                    hrqRequest.ProtocolVersion = Net.HttpVersion.Version11
                Case HTTP_NET4_7
                    hrqRequest.UserAgent = "Mozilla/4.7 [en] (WinNT; I)"
                    hrqRequest.KeepAlive = True
                Case HTTP_IE3_01
                    hrqRequest.UserAgent = "Mozilla/2.0 (compatible; MSIE 3.02; Windows NT)"
                    hrqRequest.KeepAlive = True
                Case HTTP_ITC
                    hrqRequest.UserAgent = "User-Agent: Microsoft URL Control - 5.01.4511"
                    hrqRequest.ProtocolVersion = Net.HttpVersion.Version10
                Case HTTP_NET4_61
                    hrqRequest.UserAgent = "Mozilla/4.61 [en] (WinNT; I)"
                    hrqRequest.KeepAlive = True
                Case HTTP_IE5 ' get it straight 
                    hrqRequest.UserAgent = "Mozilla/4.0 (compatible; MSIE 5.0; Windows 98; DigExt)"
                    hrqRequest.KeepAlive = True
                Case Else
                    MsgBox("Error: unknown list index:" & Str(iHeader))
            End Select
        End If
    End Sub

End Class
