Option Compare Text
Option Strict Off
Option Explicit On

Imports CalvoLor.zPARSEURL
Imports System.IO

Public Class WebDownload
    ''' <summary>
    ''' The lists are 1-based: sgLink and sgImage are filled from index 1 up to MAX, and index 0 is
    ''' never used.
    ''' </summary>
    Private Const MAX_LINKS As Short = 20000
    Private Const MAX_IMAGES As Short = 500
    Public Shared LinkCount As Integer
    Public Shared ErrorLogFile As String = "C:\temp\WebPageErrorLog.txt"
    Public Shared ImageCount As Integer
    Public Shared GetTimeoutSecs As Integer = 300
    Public Shared sgLink(MAX_LINKS) As String
    Public Shared DontLogErrors As Boolean
    Public Shared sgImage(MAX_IMAGES) As String
    Public Shared PageSize As Integer
    Public Shared MIME_Type As String
    Public Shared ETag As String
    Public Shared igHeader As Integer
    Public Shared LocalFilePath As String
    Public Shared LocalSave As Boolean
    Private Shared igCharPos As Integer
    Private Shared sgBaseURL As String
    Public Shared IncludesRelativePaths As Boolean
    Public Shared DontCheckHeaders As Boolean
    Public Shared AugmentedCrawl As Boolean

    ''' <summary>
    ''' Fetches through httpClass and copies the header values and body length into shared fields
    ''' that later calls read.
    ''' </summary>
    Public Shared Sub Download(ByRef sNewURL As String)
        httpClass.GetURLHTTPWebResponse(sNewURL, "")
        MIME_Type = s_GetHeaderArgument(httpClass.sgResponseHeader, "Content-Type:")
        ETag = s_GetHeaderArgument(httpClass.sgResponseHeader, "ETag:")
        ' An empty body with status 200 is recorded as 505 so it is not processed as a normal
        ' page.
        If httpClass.sgHTML = "" And httpClass.igHttpResponseType = httpClass.HttpOK Then
            httpClass.igHttpResponseType = httpClass.HttpTempDownloadError
            LogNonFatalError("HTML page  of type " & MIME_Type & " is empty!" & vbTab & httpClass.sgURL)
        End If
        ' PageSize bounds every igCharPos scan in this class (ListLinks, s_TagArgument, s_TagName,
        ' SkipWhitespace, PrintHTMLWithoutTags), not the length of the string passed in, so it
        ' must be set for the same HTML before those run.
        PageSize = Len(httpClass.sgHTML)
        ' Only pages under 6000 characters that mention that host become 404 with no changed URL;
        ' larger pages that merely mention it are kept.
        If PageSize < 6000 Then
            If InStr(httpClass.sgHTML, "wwwcache.ja.net", CompareMethod.Text) > 0 Then
                httpClass.igHttpResponseType = httpClass.HttpPermanentDownloadError
                httpClass.sgChangedURL = ""
            End If
        End If
    End Sub

    Public Shared Sub LogNonFatalError(ByRef sMsg As String)
        On Error Resume Next
        If DontLogErrors = False Then
            ' The 1 converts to True, so the log is appended to; On Error Resume Next ignores any
            ' failure to open or write it.
            Dim o As New StreamWriter(ErrorLogFile, 1)
            o.WriteLine(sMsg)
            o.Close()
        End If
    End Sub

    Public Shared Function s_META(ByRef sName As String, ByRef sHTML As String) As String
        Dim iNameEnd As Integer = i_FindTagArgumentNameEnd(sHTML, 1, "META", "NAME")
        Dim sTagArg As String
        While iNameEnd > 0
            sTagArg = s_GetTagArgument(iNameEnd, sHTML)
            ' Comparison is case-insensitive under Option Compare Text; the CONTENT search starts
            ' at the "<" of the matched tag, so it returns that tag's CONTENT.
            If sTagArg = sName Or sTagArg = "DC." & sName Then Return s_FindTagArgument(sHTML, InStrRev(sHTML, "<", iNameEnd), "META", "CONTENT")
            iNameEnd = i_FindTagArgumentNameEnd(sHTML, iNameEnd + 1, "META", "NAME")
        End While
        Return ""
    End Function

    Public Shared Sub ListImages(ByRef sHTML As String, ByRef sURL As String)
        Dim iLoop As Integer
        Dim bAlreadyListedImage As Boolean
        Dim iNameEnd As Integer
        Dim sTagArgument As String
        Dim sBaseURL As String = s_URLPath(sURL)
        ImageCount = 0
        iNameEnd = i_FindTagArgumentNameEnd(sHTML, 1, "IMG", "SRC")
        While iNameEnd > 0 And ImageCount < MAX_IMAGES
            bAlreadyListedImage = False
            sTagArgument = s_GetTagArgument(iNameEnd, sHTML)
            ' An empty SRC is flagged as already listed so it is skipped, but the search still
            ' advances below.
            If sTagArgument = "" Then bAlreadyListedImage = True
            If s_GetHostFromURL(sTagArgument) = "" Then
                ' A leading "/" is joined to the page's host; anything else is joined to the
                ' page's directory path.
                If Mid(sTagArgument, 1, 1) = "/" Then
                    sTagArgument = s_RootURL(sURL) & sTagArgument
                Else
                    sTagArgument = sBaseURL & sTagArgument
                End If
            End If
            If bAlreadyListedImage = False Then
                For iLoop = 1 To ImageCount
                    If sgImage(iLoop) = sTagArgument Then bAlreadyListedImage = True
                Next iLoop
                If bAlreadyListedImage = False Then
                    ImageCount = ImageCount + 1
                    sgImage(ImageCount) = sTagArgument
                End If
            End If
            iNameEnd = i_FindTagArgumentNameEnd(sHTML, iNameEnd + 4, "IMG", "SRC")
        End While
    End Sub
    ' From http://www.robotstxt.org/wc/meta-user.html
    Public Shared Function Robots(ByRef sHTML As String) As Integer

        Dim sMetaContent As String = s_META("robots", sHTML)
        ' The result is a bit set: 1 for nofollow, 2 for noindex, 3 for both, 0 when neither is
        ' present or there is no robots META.
        If InStr(sMetaContent, "nofollow", CompareMethod.Text) Then Robots = 1
        If InStr(sMetaContent, "noindex", CompareMethod.Text) Then Robots += 2

    End Function


    Public Shared Sub ListFrames(ByRef sHTML As String, ByRef sURL As String)
        Dim iLoop As Integer
        Dim bAlreadyListedLink As Boolean
        Dim iNameEnd As Integer
        Dim sTagArgument As String
        Dim sBaseURL As String = s_URLPath(sURL)
        ' ListFrames and ListLinks share sgLink and LinkCount, and each resets the count first, so
        ' only the last one called keeps its results.
        LinkCount = 0
        iNameEnd = i_FindTagArgumentNameEnd(sHTML, 1, "FRAME", "SRC")
        While iNameEnd > 0 And LinkCount < MAX_LINKS
            bAlreadyListedLink = False
            sTagArgument = s_GetTagArgument(iNameEnd, sHTML)
            If sTagArgument = "" Then bAlreadyListedLink = True
            If s_GetHostFromURL(sTagArgument) = "" Then
                If Mid(sTagArgument, 1, 1) = "/" Then
                    sTagArgument = s_RootURL(sURL) & sTagArgument
                Else
                    sTagArgument = sBaseURL & sTagArgument
                End If
            End If
            If bAlreadyListedLink = False Then
                For iLoop = 1 To LinkCount
                    If sgLink(iLoop) = sTagArgument Then bAlreadyListedLink = True
                Next iLoop
                If bAlreadyListedLink = False Then
                    LinkCount = LinkCount + 1
                    sgLink(LinkCount) = sTagArgument
                End If
            End If
            iNameEnd = i_FindTagArgumentNameEnd(sHTML, iNameEnd + 4, "frame", "src")
        End While
    End Sub

    ' fetches the header from the HTML stream
    Private Shared Function s_Header(ByRef sHTML As String) As String
        Dim i As Integer = InStr(sHTML, vbCrLf & vbCrLf)
        If i > 0 Then
            s_Header = Mid(sHTML, 1, i - 1)
            ' i + 4 skips the blank-line separator, and sHTML is changed by reference to hold only
            ' what follows it.
            sHTML = Mid(sHTML, i + 4)
            Return s_Header
        End If
        Return ""
    End Function

    ' scheme and host of sURL, without a trailing "/"
    Private Shared Function s_RootURL(ByVal sURL As String) As String
        If sURL.IndexOf("https://") = 0 Then Return "https://" & s_GetHostFromURL(sURL)
        Return "http://" & s_GetHostFromURL(sURL)
    End Function

    ' True when the text before the first ":" holds no "/", "?" or "#", i.e. it names a protocol
    Private Shared Function b_HasProtocol(ByVal sURL As String) As Boolean
        Dim iColon As Integer = InStr(sURL, ":", CompareMethod.Text)
        If iColon = 0 Then Return False
        Dim sBefore As String = Mid(sURL, 1, iColon - 1)
        Return InStr(sBefore, "/") = 0 And InStr(sBefore, "?") = 0 And InStr(sBefore, "#") = 0
    End Function

    Public Shared Sub ListLinks(ByRef sHTML As String, ByRef sURL As String)
        Dim bScriptMode As Boolean
        Dim iBase As Integer
        Dim iMetaStart As Integer

        Dim sTagArgument As String
        Dim sTagName As String

        LinkCount = 0
        igCharPos = 0
        If sURL <> "" Then
            sgBaseURL = s_URLPath(sURL)
        Else
            sgBaseURL = ""
        End If
        iBase = InStr(sHTML, "<base", CompareMethod.Text)
        If iBase > 0 Then
            igCharPos = iBase
            sTagArgument = s_TagArgument("href", sHTML)
            If InStr(sTagArgument, "http://", CompareMethod.Text) > 0 Then
                sgBaseURL = sTagArgument
                If Mid(sgBaseURL, Len(sgBaseURL)) <> "/" Then sgBaseURL = sgBaseURL & "/"
            End If
            ' Reset so the main scan starts from the top of the page again.
            igCharPos = 0
        End If
        While igCharPos < PageSize
            igCharPos = igCharPos + 1
            If Mid(sHTML, igCharPos, 1) = "<" Then
                sTagName = s_TagName(sHTML)
                ' Inside a script every tag is ignored until "/script", so markup written by
                ' script code is not taken as links.
                If bScriptMode = True Then
                    If sTagName = "/script" Then bScriptMode = False
                Else
                    Select Case sTagName
                        Case "a"
                            sTagArgument = s_TagArgument("href", sHTML)
                            If sTagArgument <> "" Then AddToLinkList(sTagArgument)
                        Case "area"
                            sTagArgument = s_TagArgument("href", sHTML)
                            If sTagArgument <> "" Then AddToLinkList(sTagArgument)
                        Case "frame"
                            sTagArgument = s_TagArgument("src", sHTML)
                            If sTagArgument <> "" Then AddToLinkList(sTagArgument)
                        Case "meta"
                            ' i.e. META HTTP-EQUIV="refresh" CONTENT="5; URL=http://www.kcl.ac.uk">

                            iMetaStart = igCharPos
                            ' The tag start is saved because s_TagArgument moves igCharPos
                            ' forward; the NAME search below restarts from it, so the two
                            ' attributes can come in either order.
                            sTagArgument = s_TagArgument("http-equiv", sHTML)
                            If sTagArgument = "refresh" Then
                                sTagArgument = s_TagArgument("content", sHTML)
                                If InStr(sTagArgument, "=", CompareMethod.Text) > 0 Then
                                    If sTagArgument <> "" Then
                                        AddToLinkList(Mid(sTagArgument, InStr(sTagArgument, "=", CompareMethod.Text) + 1))
                                    End If
                                End If
                            End If
                            igCharPos = iMetaStart

                            ' Check if it tells us not to index.
                            ' This is depreciated! See comments in http://www.robotstxt.org/wc/exclusion.html#meta
                            ' e.g. <META name="ROBOTS" content="NOFOLLOW">
                            sTagArgument = s_TagArgument("name", sHTML)
                            If sTagArgument = "ROBOTS" Then
                                sTagArgument = s_TagArgument("content", sHTML)
                                If InStr(sTagArgument, "NOFOLLOW", CompareMethod.Text) > 0 Then
                                    ' NOFOLLOW also discards links already collected from earlier
                                    ' in the page and stops the scan.
                                    LinkCount = 0
                                    Exit Sub
                                End If
                            End If

                        Case "script"
                            bScriptMode = True

                    End Select
                End If
            End If
        End While

    End Sub


    ' Given the argument of the tag type it is looking for that it needs to match (sArgument)
    ' parses an HTML tag until it encounters '<' or '>', until ending quote by searching for another.
    ' returns argument.
    Public Shared Function s_TagArgument(ByRef sArgument As String, ByRef sHTML As String) As String

        Dim bMatchedArgument As Boolean
        Dim iMatch As Integer
        Dim sTestArgument As String = Mid(sArgument, 1, 1)
        Dim bInQuotes As Boolean
        Dim sQuoteChar As String

        ' find argument start
        iMatch = 1
        ' The name is matched as a plain character sequence; after a mismatch matching restarts at
        ' its first character, and a ">" before a full match ends the tag with "".
        While igCharPos < PageSize And bMatchedArgument = False
            igCharPos = igCharPos + 1
            If sTestArgument = Mid(sHTML, igCharPos, 1) Then
                If iMatch = Len(sArgument) Then
                    bMatchedArgument = True
                Else
                    iMatch = iMatch + 1
                    sTestArgument = Mid(sArgument, iMatch, 1)
                End If
            Else
                If Mid(sHTML, igCharPos, 1) = ">" Then Return ""
                If iMatch > 1 Then
                    sTestArgument = Mid(sArgument, 1, 1)
                    iMatch = 1
                End If
            End If
        End While

        ' skip whitespace
        SkipWhitespace(sHTML)

        ' skip any equals-sign if it exists
        If igCharPos < PageSize Then
            ' After SkipWhitespace igCharPos is on the first non-blank character after the name,
            ' which must be "=", otherwise the attribute has no value.
            If Mid(sHTML, igCharPos, 1) <> "=" Then Return ""
        Else
            Return ""
        End If

        ' skip whitespace
        SkipWhitespace(sHTML)
        If igCharPos >= PageSize Then Return ""

        Select Case Mid(sHTML, igCharPos, 1)
            Case "'"
                bInQuotes = True
                sQuoteChar = "'"
            Case """"
                bInQuotes = True
                sQuoteChar = """"
            Case Else
                ' Step back one so the loop below re-reads the first character of an unquoted
                ' value.
                igCharPos = igCharPos - 1
                bInQuotes = False
        End Select
        While igCharPos < PageSize

            igCharPos = igCharPos + 1
            sTestArgument = Mid(sHTML, igCharPos, 1)
            ' A quoted value ends at its closing quote, a line break or a tab; an unquoted one at
            ' a space, line break, tab or ">". igCharPos is left on that terminator.
            If bInQuotes Then
                Select Case sTestArgument
                    Case vbCr, vbLf, vbCrLf, vbTab, sQuoteChar
                        Return (s_TagArgument)
                    Case Else
                        s_TagArgument = s_TagArgument & sTestArgument
                End Select
            Else
                Select Case sTestArgument
                    Case " ", vbCr, vbLf, vbCrLf, vbTab, ">"
                        Return (s_TagArgument)
                    Case Else
                        s_TagArgument = s_TagArgument & sTestArgument
                End Select
            End If

        End While
        ' A value still open when PageSize is reached gives "".
        s_TagArgument = ""
    End Function


    ' at the moment starting at the start of a tag that may include '<' signs goes up until end of tag.
    ' could be re-written to go until next real tag, which may stop at the next '<', though.
    Public Shared Function s_TagName(ByRef sHTML As String) As String
        Dim iLetterCount As Integer

        ' Step past the "<"; leading whitespace is skipped, so "< a" still yields "a".
        igCharPos = igCharPos + 1
        While igCharPos < PageSize
            Select Case Mid(sHTML, igCharPos, 1)
                Case " ", vbCr, vbLf, vbCrLf, vbTab
                    igCharPos = igCharPos + 1
                Case Else
                    iLetterCount = igCharPos
                    While iLetterCount <= PageSize
                        Select Case Mid(sHTML, iLetterCount, 1)
                            ' Option Compare Text makes this range match lowercase letters too,
                            ' and "/" lets closing names such as "/script" through; any other
                            ' character ends the name and leaves igCharPos on it.
                            Case "A" To "Z", "/"
                                iLetterCount = iLetterCount + 1
                            Case Else
                                s_TagName = Mid(sHTML, igCharPos, iLetterCount - igCharPos)
                                igCharPos = iLetterCount
                                Exit Function
                        End Select
                    End While
                    Return ("")
            End Select
        End While
        Return ("")

    End Function


    Public Shared Sub SkipWhitespace(ByRef sHTML As String)

        ' igCharPos is advanced before testing, so the character it starts on is never examined;
        ' it stops on the first non-blank character or at PageSize.
        While (igCharPos < PageSize)
            igCharPos = igCharPos + 1
            Select Case Mid(sHTML, igCharPos, 1)
                Case " ", vbCr, vbLf, vbCrLf, vbTab
                Case Else
                    Exit Sub
            End Select
        End While

    End Sub


    ' adds URL to the list of links
    ' sURL - the URL to add
    Public Shared Sub AddToLinkList(ByVal sURL As String)
        ' Any runtime error jumps to L0 and the link is silently not added.
        On Error GoTo L0
        Dim iUrlLen As Integer
        Dim iLoop As Integer

        ' Strip leading spaces
        While Mid(sURL, 1, 1) = " " : sURL = Mid(sURL, 2) : End While

        If Left(sURL, 1) = "#" Then Exit Sub

        If bgChopURLsAtHash And InStr(sURL, "#", CompareMethod.Text) > 0 Then
            sURL = Mid(sURL, 1, InStr(sURL, "#", CompareMethod.Text) - 1)
        End If

        ' if it contains a protocol other than http: or https: then exit sub
        If b_HasProtocol(sURL) Then
            If Mid(sURL, 1, 7) <> "http://" And Mid(sURL, 1, 8) <> "https://" Then Exit Sub
        Else
            ' if its a relative path then we need to add something to the URL.

            If s_GetHostFromURL(sURL) = "" Then
                IncludesRelativePaths = True
                ' A root-relative link keeps the host of the base (the base tag's, or else the
                ' page's), and the scheme stays https only when the base starts with it.
                If Mid(sURL, 1, 1) = "/" Then
                    sURL = s_RootURL(sgBaseURL) & sURL
                Else
                    sURL = sgBaseURL & sURL
                End If
            End If
        End If

        ' if illegal then exit sub
        ' hosts should be removed earlier, error should not be logged and links should not be added to list
        sURL = s_RationaliseURL(sURL)
        ' The URL is rationalised before the duplicate test, so the comparison uses its final
        ' form.
        If i_ValidateDomain(s_GetDomain(sURL)) > 1 Then Exit Sub
        If b_IllegalCharacters(sURL) Then Exit Sub

        ' If it already has the link then don't add it to the list
        iUrlLen = Len(sURL)
        ' Length is compared first as a cheap filter; the string compare is case-insensitive under
        ' Option Compare Text.
        For iLoop = 1 To LinkCount
            If iUrlLen = Len(sgLink(iLoop)) Then
                If sgLink(iLoop) = sURL Then
                    Exit Sub
                End If
            End If
        Next iLoop
        ' Or if the link list is too big
        ' returns nothing when it is too big.
        ' 06 Apr 04 - Increments the link count so the normal completion routines will work correctly.
        If LinkCount < MAX_LINKS Then LinkCount = LinkCount + 1
        sgLink(LinkCount) = sURL
        If AugmentedCrawl Then
            ' If Augmented crawl then add the parent directories
            sURL = s_DownDirectory(sURL)
            ' Parents are added until s_DownDirectory returns "" or one is already listed, and at
            ' that point the whole routine exits.
            While sURL <> ""
                iUrlLen = Len(sURL)
                For iLoop = 1 To LinkCount
                    If iUrlLen = Len(sgLink(iLoop)) Then
                        If sgLink(iLoop) = sURL Then
                            Exit Sub
                        End If
                    End If
                Next iLoop
                ' Or if the link list is too big, increments the link count so the normal completion routines will work correctly.
                ' This allows us to set up 20,000 so can do about 1,000 with 20 directories deep
                If LinkCount < MAX_LINKS Then LinkCount = LinkCount + 1
                sgLink(LinkCount) = sURL
                sURL = s_DownDirectory(sURL)

            End While
        End If
        Exit Sub
L0:
    End Sub

    ' Prints text from the html file to the output file.
    ' There is a condition in which this goes mad and this file gets far too big, we trap that
    ' too.
    Public Shared Sub PrintHTMLWithoutTags(ByRef sHTML As String, ByRef sFileName As String, ByVal bOneBigFile As Boolean)
        ' Static, so per-page files are numbered across calls for the life of the process: name &
        ' "1.txt", name & "2.txt" and so on.
        Static iOneFile As Integer
        Dim bScriptMode As Boolean
        Dim bPrintLeading As Boolean
        Dim iAddABreak As Integer
        Dim iLastPrintedIndex As Integer
        Dim sTagName As String
        Dim o As StreamWriter

        If bOneBigFile Then
            o = New System.IO.StreamWriter(sFileName, True)
        Else
            iOneFile = iOneFile + 1
            o = New System.IO.StreamWriter(sFileName & Format(iOneFile, "") & ".txt", False)
        End If
        igCharPos = 0
        iLastPrintedIndex = 0
        ' Transform all whitespace (spaces, tabs and line feeds) into single line
        ' breaks.  A sequential line of whitespaces is treated as one whitespace.
        ' First we walk through the file locating text between the HTML tags
        While igCharPos < PageSize

            ' the next character in the file...
            igCharPos = igCharPos + 1
            ' If we encounter a tag, then just ignore it.
            If Mid(sHTML, igCharPos, 1) = "<" Then
                '  Then print the text between it and the last tag...

                If bScriptMode = False Then
                    If bPrintLeading = False Then
                        ' If the text has more than one character, print it minus the last...
                        If igCharPos > iLastPrintedIndex + 1 Then
                            PrintTextRun(sHTML, iLastPrintedIndex + 1, igCharPos - 1, o, iAddABreak)
                        End If
                        iLastPrintedIndex = igCharPos
                    End If

                End If

                sTagName = s_TagName(sHTML)
                ' Nothing is printed until the next ">" moves iLastPrintedIndex to it, so
                ' characters inside the tag are never output.
                bPrintLeading = True

                If bScriptMode Then
                    If sTagName = "/script" Then bScriptMode = False
                Else
                    If sTagName = "script" Then bScriptMode = True
                End If
            End If

            If Mid(sHTML, igCharPos, 1) = ">" Then
                If bPrintLeading Then
                    bPrintLeading = False
                    iLastPrintedIndex = igCharPos
                End If
            End If
        End While

        ' Text after the last tag is written as a run of its own.
        If bScriptMode = False And bPrintLeading = False Then
            PrintTextRun(sHTML, iLastPrintedIndex + 1, PageSize, o, iAddABreak)
        End If

        o.Close()
    End Sub

    ' Writes characters iFrom to iTo of sHTML, one text run, to o.
    Private Shared Sub PrintTextRun(ByRef sHTML As String, ByVal iFrom As Integer, ByVal iTo As Integer, ByVal o As StreamWriter, ByRef iAddABreak As Integer)
        ' Starting as True drops whitespace at the start of each text run.
        Dim bStoredLeading As Boolean = True
        Dim iLoopUpTo As Integer
        For iLoopUpTo = iFrom To iTo
            Select Case Mid(sHTML, iLoopUpTo, 1)
                Case vbLf, vbCr, vbTab, " "
                    If bStoredLeading = False Then
                        bStoredLeading = True
                        ' Whitespace runs become single spaces, but after 20
                        ' spaces the next run becomes a line break, which
                        ' keeps lines short.
                        If iAddABreak = 20 Then
                            iAddABreak = 0
                            o.WriteLine()
                        Else
                            iAddABreak = iAddABreak + 1
                            o.Write(" ")
                        End If
                    End If
                Case Else
                    o.Write(Mid(sHTML, iLoopUpTo, 1))
                    bStoredLeading = False
            End Select
        Next iLoopUpTo
        ' A run that wrote any space ends with a line break and resets the
        ' counter; a run with no inner whitespace ends with one space.
        If iAddABreak > 0 Then
            o.WriteLine()
            iAddABreak = 0
        ElseIf bStoredLeading = False Then
            o.Write(" ")
        End If
    End Sub

    ' Goes through a hunk of HTML-text, removing the HTML Tags, as above.
    ' seperate the two in order to allow html2text to use this function, without creating a file.
    Public Shared Function s_HTMLWithoutTags(ByRef sHTML As String) As String
        Dim bScriptMode As Boolean
        ' Starting as True prevents a leading space; a trailing one is removed at the end.
        Dim bStoredLeading As Boolean = True
        Dim bPrintLeading As Boolean
        Dim iLastPrintedIndex As Integer
        Dim iLoop As Integer
        Dim iLoopUpTo As Integer
        Dim sTagName As String

        ' The main loop is bounded by this length, but s_TagName still stops at PageSize, so
        ' PageSize must also cover sHTML.
        Dim iHtmlFileLength As Integer = Len(sHTML)

        igCharPos = 0
        iLastPrintedIndex = 0
        ' Transform all whitespace (spaces, tabs and line feeds) into single line
        ' breaks.  A sequential line of whitespaces is treated as one whitespace.
        ' First we walk through the file locating text between the HTML tags
        While igCharPos < iHtmlFileLength

            ' the next character in the file...
            igCharPos = igCharPos + 1

            ' If we encounter a tag, then just ignore it.
            If Mid(sHTML, igCharPos, 1) = "<" Then
                '  Then print the text between it and the last tag...

                If bScriptMode = False Then
                    If bPrintLeading = False Then
                        ' If the text has more than one character, print it minus the last...
                        If igCharPos > iLastPrintedIndex + 1 Then
                            For iLoopUpTo = iLastPrintedIndex + 1 To igCharPos - 1
                                Select Case Mid(sHTML, iLoopUpTo, 1)
                                    Case vbLf, vbCr, vbTab, " "
                                        If bStoredLeading = False Then
                                            bStoredLeading = True
                                            s_HTMLWithoutTags = s_HTMLWithoutTags & " "
                                        End If
                                    Case Else
                                        s_HTMLWithoutTags = s_HTMLWithoutTags & Mid(sHTML, iLoopUpTo, 1)
                                        bStoredLeading = False
                                End Select
                            Next iLoopUpTo
                            If bStoredLeading = False Then
                                s_HTMLWithoutTags = s_HTMLWithoutTags & " "
                                bStoredLeading = True
                            End If
                        End If
                        iLastPrintedIndex = igCharPos
                    End If
                End If

                sTagName = s_TagName(sHTML)
                bPrintLeading = True

                If bScriptMode Then
                    If sTagName = "/script" Then bScriptMode = False
                Else
                    If sTagName = "script" Then bScriptMode = True
                End If
            End If

            If Mid(sHTML, igCharPos, 1) = ">" Then
                If bPrintLeading Then
                    bPrintLeading = False
                    iLastPrintedIndex = igCharPos
                End If
            End If
        End While


        ' Text after the last tag is appended here with the same whitespace collapsing.
        For iLoop = iLastPrintedIndex + 1 To iHtmlFileLength
            Select Case Mid(sHTML, iLoop, 1)
                Case vbLf, vbCr, vbTab, " "
                    If bStoredLeading = False Then
                        bStoredLeading = True
                        s_HTMLWithoutTags = s_HTMLWithoutTags & " "
                    End If
                Case Else
                    s_HTMLWithoutTags = s_HTMLWithoutTags & Mid(sHTML, iLoop, 1)
                    bStoredLeading = False
            End Select
        Next iLoop

        ' The trailing space is removed here, e.g. "<p> Hi  there </p>" yields "Hi there".
        If bStoredLeading Then
            If Len(s_HTMLWithoutTags) > 0 Then Return Mid(s_HTMLWithoutTags, 1, Len(s_HTMLWithoutTags) - 1)
        End If
        Return s_HTMLWithoutTags
    End Function


    ' decide not to crawl if the IP number (sIP) starts with...
    ' or host is...
    Public Shared Function b_OKToCrawlSite(ByRef sIP As String) As Boolean
        ' returns false if start of string matches a string that we must not crawl
        ' currently just kent (UKERNA) JISCmail (UKERNA) Essex (UKERNA)

        Dim sPart As String
        Dim iLastVal As Integer

        ' Kent UKERNA
        If Len(sIP) >= Len("83.245.32.0") Then
            sPart = Mid(sIP, 1, Len("83.245.32."))
            If sPart = "83.245.32." Then
                iLastVal = Val(Mid(sIP, Len(sPart) + 1))
                ' Only last octets 0 to 23 of each listed prefix are refused.
                If iLastVal <= 23 Then Return False
            End If
        End If

        ' edit, ejmail and cms
        If Len(sIP) >= Len("80.253.108.0") Then
            sPart = Mid(sIP, 1, Len("80.253.108."))
            If sPart = "80.253.108." Or sPart = "80.253.116." Or sPart = "213.232.90." Then
                iLastVal = Val(Mid(sIP, Len(sPart) + 1))
                If iLastVal <= 23 Then Return False
            End If
        End If

        Return True
    End Function


    ''' <summary>
    ''' Reads the shared httpClass.sgHTML from the last fetch, not a parameter.
    ''' </summary>
    Public Shared Function s_PageTitle(ByVal iMaxChars As Integer) As String
        ' Given the current page what is its title?
        ' So we try the TITLE tag.
        ' Then we try the H1 heading

        ' we should also try the <b> tag but then we will really end up bleaching the entire html document into plain text
        Dim sTitle As String = ""
        Dim iStart As Integer
        Dim iEnd As Integer

        ' String.IndexOf is case-sensitive and unaffected by Option Compare Text, so only
        ' "<TITLE>" or "<title>" exactly is found.
        iStart = httpClass.sgHTML.IndexOf("<TITLE>")
        If iStart > 0 Then
            ' 7 skips the length of "<TITLE>".
            iStart = iStart + 7
            iEnd = httpClass.sgHTML.IndexOf("</TITLE>", iStart)
        Else
            iStart = httpClass.sgHTML.IndexOf("<title>")
            If iStart > 0 Then
                iStart = iStart + 7
                iEnd = httpClass.sgHTML.IndexOf("</title>", iStart)
            End If
        End If
        If iEnd > 0 Then sTitle = httpClass.sgHTML.Substring(iStart, iEnd - iStart)

        ' "ntitled" matches both "Untitled" and "untitled".
        If sTitle = "" OrElse sTitle.IndexOf("ntitled") > 0 Then
            iEnd = -1
            iStart = httpClass.sgHTML.IndexOf("<H1")
            If iStart > 0 Then
                ' Start after the ">" of the opening tag so attributes are skipped; if there is
                ' none, IndexOf gives -1, +1 makes 0, and iEnd is set to -1 so no title is taken.
                iStart = httpClass.sgHTML.IndexOf(">", iStart + 1) + 1
                If iStart > 0 Then
                    iEnd = httpClass.sgHTML.IndexOf("</H1>", iStart)
                Else
                    iEnd = -1
                End If
            Else
                iStart = httpClass.sgHTML.IndexOf("<h1")
                If iStart > 0 Then
                    iStart = httpClass.sgHTML.IndexOf(">", iStart + 1) + 1
                    If iStart > 0 Then
                        iEnd = httpClass.sgHTML.IndexOf("</h1>", iStart)
                    Else
                        iEnd = -1
                    End If
                End If
            End If

            If iEnd > 0 Then sTitle = httpClass.sgHTML.Substring(iStart, iEnd - iStart)
        End If

        If sTitle = "" OrElse sTitle.IndexOf("ntitled") >= 0 Then
            Return ""
        Else
            sTitle = sTitle.Trim
            ' find last space in the first iMaxChars chars - chop there, to avoid chopping words.
            '  no point in storing more than ~30 chars
            If sTitle.Length > iMaxChars Then
                ' LastIndexOf searches backwards from index iMaxChars, so the cut falls at the
                ' last space at or before it; e.g. "Annual report of X" with 10 gives "Annual".
                ' With no such space the title becomes "".
                iEnd = sTitle.LastIndexOf(" ", iMaxChars)
                If iEnd > 0 Then
                    sTitle = sTitle.Substring(0, iEnd)
                Else
                    sTitle = ""
                End If
            End If
            Return sTitle
        End If

    End Function

End Class
