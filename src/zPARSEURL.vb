Option Compare Text

''' <summary>
''' Option Compare Text makes InStr, = and Select Case comparisons in this file ignore case. The
''' .IndexOf and .Replace calls still match case exactly.
''' </summary>
Module zPARSEURL

    'this function returns file path and file name out of a web address
    Function s_GetFileAndPathFromURL(ByRef sURL As String) As String
        Dim sHostAndPath As String = ""
        If InStr(sURL, "//") = 0 Then
            Return ""
        End If
        sHostAndPath = Mid(sURL, InStr(sURL, "//") + 2)
        If InStr(sHostAndPath, "/") = 0 Then
            Return ""
        End If
        Return Mid(sHostAndPath, InStr(sHostAndPath, "/") + 1)
    End Function

    'Returns the server and domain name from a URL
    Function s_GetHostFromURL(ByRef sURL As String) As String
        Dim sHostAndPath As String = ""
        If Not (InStr(sURL, "http://") = 1 OrElse InStr(sURL, "https://") = 1) Then
            Return ""
        End If
        sHostAndPath = Mid(sURL, InStr(sURL, "//") + 2)
        If InStr(sHostAndPath, "/") = 0 Then
            Return sHostAndPath
        End If
        Return Left(sHostAndPath, InStr(sHostAndPath, "/") - 1)
    End Function

    'this function takes a start position in the HTML and extracts the quoted URL that follows the next =
    Function s_GetURLfromHTML(ByRef iStart As Integer, ByRef sHTML As String) As String
        Dim iEqualsPosn As Integer
        Dim sLetter As String
        Dim sURL As String
        If sHTML = "" Then
            Return ""
        End If
        ' iStart is 1-based; InStr raises an error for a start below 1.
        iEqualsPosn = InStr(iStart, sHTML, "=")
        If iEqualsPosn = 0 Then
            Return ""
        End If
        'find next opening quote
        Do While (iEqualsPosn < Len(sHTML)) 'prevent infinite loop
            ' Scans forward from just after the "=" to the first ' or ", passing over any other
            ' text. If none is found, the second loop cannot run.
            sLetter = Mid(sHTML, iEqualsPosn + 1, 1)
            iEqualsPosn = iEqualsPosn + 1
            If (sLetter = "'" Or sLetter = Chr(34)) Then
                Exit Do
            End If
        Loop
        'find next closing quote
        Do While (iEqualsPosn < Len(sHTML)) 'prevent infinite loop
            sLetter = Mid(sHTML, iEqualsPosn + 1, 1)
            iEqualsPosn = iEqualsPosn + 1
            ' Either quote character closes the value, whichever kind opened it.
            If (sLetter = "'" Or sLetter = Chr(34)) Then
                Exit Do
            End If
            sURL = sURL & sLetter
        Loop
        ' If no character was collected, sURL was never assigned and Nothing is returned rather
        ' than "".
        Return sURL
    End Function

    'this function takes a URL and extracts the filename from the end of it
    Function s_GetFileNameFromURL(ByRef sURL As String) As String
        Dim iLoopdy As Integer
        Dim sCheck As String = sURL
        'if there are no / characters, or the URL ends in a /, then there is no filename
        If InStr(sCheck, "/") <> 0 And Right(sCheck, 1) <> "/" Then
            'loop through finding slashes, and throwing away everything to the left
            iLoopdy = 0
            Do While iLoopdy <> -1
                If InStr(sCheck, "/") <> 0 Then
                    sCheck = Right(sCheck, Len(sCheck) - InStr(sCheck, "/"))
                Else
                    iLoopdy = -1
                End If
            Loop
            'final check that there are no bad characters in the file name
            'anything we find here should have been spotted before, but for safety, a name with dodgy characters is blanked
            s_GetFileNameFromURL = sCheck
            If InStr(s_GetFileNameFromURL, "/") <> 0 Then s_GetFileNameFromURL = ""
            If InStr(s_GetFileNameFromURL, "\") <> 0 Then s_GetFileNameFromURL = ""
            If InStr(s_GetFileNameFromURL, ":") <> 0 Then s_GetFileNameFromURL = ""
            If InStr(s_GetFileNameFromURL, "*") <> 0 Then s_GetFileNameFromURL = ""
            If InStr(s_GetFileNameFromURL, "?") <> 0 Then s_GetFileNameFromURL = ""
            If InStr(s_GetFileNameFromURL, "<") <> 0 Then s_GetFileNameFromURL = ""
            If InStr(s_GetFileNameFromURL, ">") <> 0 Then s_GetFileNameFromURL = ""
            If InStr(s_GetFileNameFromURL, "|") <> 0 Then s_GetFileNameFromURL = ""
            If InStr(s_GetFileNameFromURL, Chr(34)) <> 0 Then s_GetFileNameFromURL = ""
        End If
        'if still nothing returned, use index.html
        If s_GetFileNameFromURL = "" Then s_GetFileNameFromURL = "index.html"
    End Function

    'this function takes the URL root - i.e. host and first slash - from a full URL e.g. http://www.companieshouse.gov.uk/about/index.shtml |returns| http://www.companieshouse.gov.uk/
    Function s_URLRoot(ByRef sFullURL As String) As String
        Dim iSlashPosn As Integer = 1
        Do While InStr(iSlashPosn, sFullURL, "/") <> 0
            iSlashPosn = InStr(iSlashPosn, sFullURL, "/") + 1
        Loop
        If iSlashPosn < 10 Then
            Return sFullURL & "/"
        Else
            Return Left(sFullURL, iSlashPosn - 1)
        End If
    End Function

    'this function converts a web address to a path string, with each / replaced by a back slash
    Function s_GetPathFromURL(ByVal sActualPath As String) As String
        'ensure there is no extraneous HTTP stuff
        Dim iPointerPosn As Integer
        If InStr(sActualPath, "http://") > 0 Then sActualPath = Right(sActualPath, Len(sActualPath) - 7)
        'For cases where user forgets to put a directory name at the end of a server, and also for safety, quit if there is no /
        If InStr(sActualPath, ":") > 0 Or InStr(sActualPath, "/") <= 0 Then Return "ERROR/"
        'chop arguments: keep everything up to the last /
        For iPointerPosn = 1 To Len(sActualPath)
            If InStr(iPointerPosn, sActualPath, "/") <= 0 Then Exit For
        Next iPointerPosn
        sActualPath = Left(sActualPath, iPointerPosn - 1)
        'end chopping arguments

        'change slashes
        For iPointerPosn = 1 To Len(sActualPath)
            If InStr(iPointerPosn, sActualPath, "/") = iPointerPosn Then
                sActualPath = Left(sActualPath, iPointerPosn - 1) & "\" & Right(sActualPath, Len(sActualPath) - iPointerPosn)
            End If
        Next iPointerPosn
        Return sActualPath
    End Function

    'This function tidies a URL, finding its path from its directory and host components
    Function s_URLPath(ByVal sURL As String) As String
        Dim iCharNum As Integer
        'ensure there is no extraneous HTTP stuff
        If Not (InStr(sURL, "http://") = 1 OrElse InStr(sURL, "https://") = 1) Or Len(sURL) < 8 Then
            Return "http://ERROR/"
        End If
        'find the position after the last slash
        For iCharNum = 1 To Len(sURL)
            If InStr(iCharNum, sURL, "/") <= 0 Then
                Exit For
            End If
        Next iCharNum
        'next conditional removes anything that has been added after the last slash
        If InStr(InStr(sURL, "//") + 2, sURL, "/") <> 0 Then
            sURL = Left(sURL, iCharNum - 1)
        End If
        'following bit is in case there is no / on the end of the host path
        If Right(sURL, 1) <> "/" Then
            sURL = sURL & "/"
        End If
        Return sURL
    End Function

    'Finds the end of an argument name for an HTML tag given the start of the search: used in s_FindTagArgument
    Function i_FindTagArgumentNameEnd(ByRef sHTML As String, ByRef iStart As Integer, ByRef sTag As String, ByRef sArgument As String) As Integer
        Dim iStartOfNameAndArg As Integer
        Dim iEndOfTag As Integer
        Dim iArgument As Integer
        iStartOfNameAndArg = i_FindTagNameEnd(sHTML, iStart, sTag)
        Do While iStartOfNameAndArg > 0
            iEndOfTag = InStr(iStartOfNameAndArg, sHTML, ">")
            iArgument = InStr(iStartOfNameAndArg, sHTML, sArgument)
            ' The argument counts only if it occurs before the first ">" after the tag name.
            ' Otherwise the next tag with the same name is tried. -1 means no such tag had it.
            If iArgument < iEndOfTag And iArgument > 0 Then Return iArgument + Len(sArgument)
            iStartOfNameAndArg = i_FindTagNameEnd(sHTML, iStartOfNameAndArg + 1, sTag)
        Loop
        Return -1
    End Function

    'Finds the end of an HTML Tag name, given the start of the search
    Function i_FindTagNameEnd(ByRef sHTML As String, ByRef iStart As Integer, ByRef sTag As String) As Integer
        Dim iStartOfNameAndArg As Integer
        Dim iArgument As Integer
        iStartOfNameAndArg = InStr(iStart, sHTML, "<")
        Do While iStartOfNameAndArg > 0
            ' s_TagName returns "" for closing tags, comments and declarations, because "/" or "!"
            ' ends the name at once. Only opening tags can match sTag, and the match ignores case.
            If s_TagName(iStartOfNameAndArg, sHTML) = sTag Then
                ' The name is found again by text search to return the position just after it.
                ' With "<a class=x href='p.htm'>" and sTag "a" this gives 3.
                iArgument = InStr(iStartOfNameAndArg + 1, sHTML, sTag)
                Return iArgument + Len(sTag)
            End If
            iStartOfNameAndArg = InStr(iStartOfNameAndArg + 1, sHTML, "<")
        Loop
        Return -1
    End Function

    'this function takes the position of a < and extracts the tag name
    Function s_TagName(ByRef iStart As Integer, ByRef sHTML As String) As String
        Dim iTagStart As Integer
        Dim iCharPos As Integer
        ' iStart must be the position of "<". Spaces and line breaks after it are skipped before
        ' the name is read.
        iTagStart = iStart + 1
        Do While iTagStart < Len(sHTML)
            Select Case Mid(sHTML, iTagStart, 1)
                Case " ", Chr(13), Chr(10), Chr(13) & Chr(10)
                    iTagStart = iTagStart + 1
                Case Else
                    iCharPos = iTagStart
                    Do While iCharPos <= Len(sHTML)
                        Select Case Mid(sHTML, iCharPos, 1)
                            Case "a" To "z", "A" To "Z", "-", "_", "0" To "9"
                                iCharPos = iCharPos + 1
                            Case Else
                                ' A name is returned only if some ">" still follows it. A tag cut
                                ' off at the end of the text gives "".
                                If InStr(iCharPos, sHTML, ">") > iTagStart Then
                                    Return Mid(sHTML, iTagStart, iCharPos - iTagStart)
                                Else
                                    Return ""
                                End If
                        End Select
                    Loop
                    Return ""
            End Select
        Loop
        Return ""
    End Function

    'This function takes HTML tag argument and finds the value stated for it, if any.  e.g. FindTagArgument(ByRef sHTML, ByRef iStart, "a", "href") would find abc.html in
    '<link arg href=”abc.html arg”>
    '             ^iStart,             ^returns
    Function s_GetTagArgument(ByRef iStart As Integer, ByRef sHTML As String) As String
        Dim iValueEnd As Integer
        Dim iValueStart As Integer
        Dim sCloser As String
        Dim sLetter As String
        'keep a pointer to start of search
        iValueStart = InStr(iStart, sHTML, "=") + 1
        'abort if equals or char does not occur after iStart
        If iValueStart < 2 Then
            ' InStr returned 0: there is no "=" at or after iStart.
            Return ""
        End If
        'trim preceding spaces
        sCloser = Mid(sHTML, iValueStart, 1)
        ' Spaces and line breaks between "=" and the value are skipped, stopping at the last
        ' character of the text.
        Do While (sCloser = Chr(13) Or sCloser = " " Or sCloser = Chr(10) Or sCloser = Chr(13) & Chr(10)) And iValueStart < Len(sHTML)
            iValueStart = iValueStart + 1
            sCloser = Mid(sHTML, iValueStart, 1)
        Loop
        'keep a pointer to end of search
        iValueEnd = iValueStart
        'if char is " or ' still search until end
        If (sCloser = Chr(34) Or sCloser = "'") Then
            ' A quoted value ends only at the same quote character that opened it: href='say "hi"'
            ' gives say "hi".
            Do While iValueEnd < Len(sHTML)
                iValueEnd = iValueEnd + 1
                If Mid(sHTML, iValueEnd, 1) = sCloser Then
                    Return Mid(sHTML, iValueStart + 1, iValueEnd - iValueStart - 1)
                End If
            Loop
        Else
            'otherwise if the char is not special, search for white space or > as terminator
            Do While iValueEnd < Len(sHTML)
                ' An unquoted value ends at a space, line break, quote or ">": "href=abc.html>"
                ' gives "abc.html". With no terminator before the end of the text, "" is returned.
                iValueEnd = iValueEnd + 1
                sLetter = Mid(sHTML, iValueEnd, 1)
                Select Case sLetter
                    Case " ", "'", Chr(34), Chr(13), Chr(10), Chr(13) & Chr(10), ">"
                        Return Mid(sHTML, iValueStart, iValueEnd - iValueStart)
                End Select
            Loop
        End If
        Return ""
    End Function

    'this function searches for an argument within a HTML <tag> and returns the value set for it
    Function s_FindTagArgument(ByRef sHTML As String, ByRef iStart As Integer, ByRef sTag As String, ByRef sArgument As String) As String
        ' With "<a class=x href=""p.htm"">", iStart 1, sTag "a" and sArgument "href" the result is
        ' "p.htm". The -1 returned when nothing is found becomes "".
        Dim i As Integer = i_FindTagArgumentNameEnd(sHTML, iStart, sTag, sArgument)
        If i > 0 Then
            Return s_GetTagArgument(i, sHTML)
        Else
            Return ""
        End If
    End Function

    'takes a text, removes hard returns and replace commas with semicolons, ready for comma list
    Function s_CommaListFormat(ByRef sText As String) As String
        Dim iSpacesPosition As Integer
        Dim i As Integer
        Dim sLetter As String
        Dim sFilteredText As String

        For i = 0 To Len(sText) - 1
            'build filtered string
            sLetter = Mid(sText, i + 1, 1)
            Select Case sLetter
                'replace CrLf and tabs with spaces
                Case vbCrLf, Chr(13), Chr(10), Chr(9)
                    sFilteredText = sFilteredText & " "
                Case ","
                    'replace comma with semicolon
                    sFilteredText = sFilteredText & ";"
                Case Else
                    sFilteredText = sFilteredText & sLetter
            End Select
        Next i

        'Remove doubled up spaces
        While (InStr(sFilteredText, "  ") > 0)
            ' Keeps the first space of a pair and drops the second, one space per pass. "a," &
            ' vbCrLf & " b" is "a;   b" after the loop above and "a; b" here.
            iSpacesPosition = InStr(sFilteredText, "  ")
            sFilteredText = Left(sFilteredText, iSpacesPosition) & Mid(sFilteredText, iSpacesPosition + 2)
        End While

        ' After collapsing there is at most one space at each end, so one cut at each end is
        ' enough. Empty input returns Nothing.
        If Left(sFilteredText, 1) = " " Then sFilteredText = Mid(sFilteredText, 2)
        If Right(sFilteredText, 1) = " " Then sFilteredText = Left(sFilteredText, Len(sFilteredText) - 1)

        Return sFilteredText
    End Function

    'takes a text, turns hard returns into + and escapes illicit characters for URL
    Function s_URLEncode(ByRef sText As String) As String
        Dim i As Integer
        Dim sLetter As String
        Dim sEncodedText As String

        For i = 0 To Len(sText) - 1
            'build filtered string
            sLetter = Mid(sText, i + 1, 1)
            Select Case sLetter
                ' Spaces, tabs and line breaks become "+", so a literal "+" is sent as %2B below.
                ' Characters not listed pass through unchanged, including non-ASCII ones.
                Case " ", vbCrLf, Chr(13), Chr(10), Chr(9)
                    sEncodedText = sEncodedText & "+"
                Case "&" : sEncodedText = sEncodedText & "%26"
                Case "?" : sEncodedText = sEncodedText & "%3F"
                Case ":" : sEncodedText = sEncodedText & "%3A"
                Case "/" : sEncodedText = sEncodedText & "%2F"
                Case "\" : sEncodedText = sEncodedText & "%5C"
                Case "#" : sEncodedText = sEncodedText & "%23"
                Case "%" : sEncodedText = sEncodedText & "%25"
                Case "(" : sEncodedText = sEncodedText & "%28"
                Case ")" : sEncodedText = sEncodedText & "%29"
                Case "+" : sEncodedText = sEncodedText & "%2B"
                Case "=" : sEncodedText = sEncodedText & "%3D"
                Case "'" : sEncodedText = sEncodedText & "%27"
                Case Chr(34) : sEncodedText = sEncodedText & "%22"
                Case "!" : sEncodedText = sEncodedText & "%21"
                Case "." : sEncodedText = sEncodedText & "%2E"
                Case "," : sEncodedText = sEncodedText & "%2C"
                Case "~" : sEncodedText = sEncodedText & "%7E"
                Case Else : sEncodedText = sEncodedText & sLetter
            End Select
        Next i
        Return sEncodedText
    End Function

    'chops a hash target off a URL and trims white space and line breaks
    Function s_ChopTarget(ByRef sURL As String) As String
        ' sURL is ByRef and reassigned below, so the caller's variable changes as well as being
        ' returned.
        Dim bChopChecker As Boolean
        Dim sLeftLetter, sRightLetter As String
        'if a hash target exists, chop everything from there
        If InStr(sURL, "#") > 0 Then sURL = Left(sURL, InStr(sURL, "#") - 1)
        'trim from start
        bChopChecker = False
        While Len(sURL) > 0 And bChopChecker = False
            sLeftLetter = Left(sURL, 1)
            Select Case sLeftLetter
                Case " ", vbCrLf, Chr(13), Chr(10), Chr(9) : sURL = Mid(sURL, 2)
                Case Else : bChopChecker = True
            End Select
        End While

        'trim from end
        bChopChecker = False
        While Len(sURL) > 0 And bChopChecker = False
            sRightLetter = Right(sURL, 1)
            Select Case sRightLetter
                Case " ", vbCrLf, Chr(13), Chr(10), Chr(9) : sURL = Left(sURL, Len(sURL) - 1)
                Case Else : bChopChecker = True
            End Select
        End While

        'remove characters
        If InStr(sURL, Chr(13)) > 0 Then sURL = Left(sURL, InStr(sURL, Chr(13)) - 1)
        ' After trimming, the URL is cut at its first inner CR, LF or tab, and only the text
        ' before it is kept: "a.htm" & Chr(9) & "b" gives "a.htm". Inner spaces are kept.
        If InStr(sURL, Chr(10)) > 0 Then sURL = Left(sURL, InStr(sURL, Chr(10)) - 1)
        If InStr(sURL, Chr(13) & Chr(10)) > 0 Then sURL = Left(sURL, InStr(sURL, Chr(13) & Chr(10)) - 1)
        If InStr(sURL, Chr(9)) > 0 Then sURL = Left(sURL, InStr(sURL, Chr(9)) - 1)
        Return sURL
    End Function

    'takes a URL and returns its type e.g. html gif etc.
    Function s_FileType(ByRef sFileName As String) As String
        Dim iCharPos As Integer
        For iCharPos = Len(sFileName) To 1 Step -1
            If Mid(sFileName, iCharPos, 1) = "." Then
                Return Mid(sFileName, iCharPos + 1)
            End If
        Next iCharPos
        Return ""
    End Function

    'Cleans up any URLs and makes them consistent so that eg /../link.htm and ../link.htm will be rationalised, as will # # and //
    Function s_RationaliseURL(ByVal sURL As String) As String
        Dim iDoubleSlashPosition As Integer
        Dim iTripleDotPosition As Integer
        Dim iLastSlashPosition As Integer
        Dim iStartofSearch As Integer
        Dim iDoubleDotPosition As Integer
        Dim iBlankEndFinder As Integer
        'replace all occurances of \ with /
        iBlankEndFinder = InStr(sURL, "\")
        Do While iBlankEndFinder > 0
            sURL = Left(sURL, iBlankEndFinder - 1) & "/" & Mid(sURL, iBlankEndFinder + 1)
            ' After the first replacement the search starts at 8, so from then on backslashes in
            ' the first 7 characters are left alone.
            iBlankEndFinder = InStr(8, sURL, "\")
        Loop
        'if URL contains x/y/../z then we can get rid of y/
        iTripleDotPosition = InStr(8, sURL, "/../")
        Do While iTripleDotPosition > 0
            iLastSlashPosition = 0
            'start just after http://
            iDoubleDotPosition = InStr(8, sURL, "/")
            Do While iDoubleDotPosition < iTripleDotPosition
                iLastSlashPosition = iDoubleDotPosition
                iDoubleDotPosition = InStr(iDoubleDotPosition + 2, sURL, "/")
            Loop
            If iLastSlashPosition = 0 Then
                Return ""
            End If
            sURL = Left(sURL, iLastSlashPosition) & Mid(sURL, iTripleDotPosition + 4)
            iTripleDotPosition = InStr(8, sURL, "/../")
        Loop
        'turn /./ into / (don't just do all because ./ can also end a domain name)
        iDoubleDotPosition = InStr(8, sURL, "/./")
        Do While iDoubleDotPosition > 0
            sURL = Left(sURL, iDoubleDotPosition) & Mid(sURL, iDoubleDotPosition + 3)
            iDoubleDotPosition = InStr(8, sURL, "/./")
        Loop
        'if last letters are /. turn them to /
        iDoubleSlashPosition = InStr(8, sURL, "/.")
        ' This runs only when the first "/." found is the last two characters, and then only once,
        ' because -4 can never equal Len - 1.
        Do While iDoubleSlashPosition = Len(sURL) - 1
            sURL = Left(sURL, iDoubleSlashPosition)
            iDoubleSlashPosition = -4
        Loop
        'replace ./ with /
        iDoubleDotPosition = InStr(8, sURL, "./")

        Do While iDoubleDotPosition > 0
            sURL = Left(sURL, iDoubleDotPosition - 1) & Mid(sURL, iDoubleDotPosition + 1)
            iDoubleDotPosition = InStr(8, sURL, "./")
        Loop
        'replace // with /
        iDoubleSlashPosition = InStr(8, sURL, "//")
        ' Starting at 8 keeps the "//" of "http:" and "https:", which begins before 8. Any later
        ' run of slashes shrinks to one.
        Do While iDoubleSlashPosition > 0
            sURL = Left(sURL, iDoubleSlashPosition) & Mid(sURL, iDoubleSlashPosition + 2)
            iDoubleSlashPosition = InStr(8, sURL, "//")
        Loop
        'chop out html,js etc ie anything after a > or a <
        If InStr(8, sURL, ">") > 0 Then sURL = Left(sURL, InStr(8, sURL, ">") - 1)
        ' Anything from the first ">" or "<" after position 8 is cut off.
        If InStr(8, sURL, "<") > 0 Then sURL = Left(sURL, InStr(8, sURL, "<") - 1)
        'replace %7E with ~
        If InStr(sURL, "%7E") > 0 Then sURL = Left(sURL, InStr(sURL, "%7E") - 1) & "~" & Mid(sURL, InStr(sURL, "%7E") + 3)
        'chop off any :80 port if unnecessary
        If InStr(4, s_GetHostFromURL(sURL), ":80") = Len(s_GetHostFromURL(sURL)) - 2 Then
            iStartofSearch = InStr(8, sURL, ":80")
            If iStartofSearch > 0 Then
                sURL = Left(sURL, iStartofSearch - 1) & Mid(sURL, iStartofSearch + 3)
            End If
        End If
        'remove spaces
        Do While InStr(sURL, " ") > 0
            ' Spaces are removed anywhere in the URL, not encoded.
            sURL = (Left(sURL, InStr(sURL, " ") - 1)) & (Mid(sURL, InStr(sURL, " ") + 1))
        Loop
        Return sURL
    End Function

    'gets an argument from a header and returns it
    Function s_GetHeaderArgument(ByRef sHeader As String, ByRef sTag As String) As String
        On Error Resume Next
        Dim iIndex As Integer
        Dim iStart As Integer
        ' The first match anywhere counts, ignoring case, so sTag should include the colon and the
        ' whole name: "Type:" also matches inside "Content-Type:".
        iStart = InStr(sHeader, sTag)
        If iStart < 1 Then Return ""
        iStart = iStart + Len(sTag)
        iIndex = InStr(iStart, sHeader, vbCrLf)
        'in case the tag is last and missing a vbCrLf
        If iIndex < iStart Then iIndex = Len(sHeader) + 1
        ' For "Content-Type: text/html" & vbCrLf with sTag "Content-Type:", the leading space is
        ' skipped and "text/html" is returned.
        Do While iStart < Len(sHeader) And Mid(sHeader, iStart, 1) = " "
            iStart = iStart + 1
        Loop
        Return Mid(sHeader, iStart, iIndex - iStart)
    End Function

    'This function encodes text in base64 and returns it
    Function s_DorrariaEncodeBase64(ByRef sOriginalString As String) As String
        Dim iCharCode As Integer
        Dim i As Integer
        Dim iBitLooper As Integer
        Dim iCharsLooper As Integer
        Dim sBase64 As String
        Dim sBinary As String
        Dim fSixBits As Double
        Dim sOriginalCopy As String = sOriginalString
        Select Case Len(sOriginalString) Mod 3
            ' Characters of code 0 fill the last group of 3. The output characters made from them
            ' alone are replaced by "=" padding below, so "a" gives "YQ==".
            Case 1 : sOriginalString = sOriginalString & Chr(0) & Chr(0)
            Case 2 : sOriginalString = sOriginalString & Chr(0)
            Case 0 'noop
        End Select
        ' After padding the length is a multiple of 3, so this division is exact.
        For iCharsLooper = 1 To Len(sOriginalString) / 3
            'reset binary string
            sBinary = ""
            'get first letter
            iCharCode = Asc(Left(sOriginalString, 1))
            'load first byte
            For iBitLooper = 7 To 0 Step -1
                ' Each character code is written as 8 binary digits, most significant first; a
                ' code of 0 to 255 fills exactly 8 digits.
                If 2 ^ iBitLooper <= iCharCode Then
                    sBinary = sBinary & "1"
                    iCharCode = iCharCode - (2 ^ iBitLooper)
                Else
                    sBinary = sBinary & "0"
                End If
            Next iBitLooper
            'then second letter
            iCharCode = Asc(Mid(sOriginalString, 2, 1))
            'load second byte
            For iBitLooper = 7 To 0 Step -1
                If 2 ^ iBitLooper <= iCharCode Then
                    sBinary = sBinary & "1"
                    iCharCode = iCharCode - (2 ^ iBitLooper)
                Else
                    sBinary = sBinary & "0"
                End If
            Next iBitLooper
            'then third letter
            iCharCode = Asc(Mid(sOriginalString, 3, 1))
            'load third byte
            For iBitLooper = 7 To 0 Step -1
                If 2 ^ iBitLooper <= iCharCode Then
                    sBinary = sBinary & "1"
                    iCharCode = iCharCode - (2 ^ iBitLooper)
                Else
                    sBinary = sBinary & "0"
                End If
            Next iBitLooper
            'now we have in binary the 3 wide characters
            'change to base64
            For i = 1 To 19 Step 6
                ' Val reads the six binary digits as a decimal number, so "010011" becomes 10011.
                ' That is why each branch below compares against a decimal-looking value. The
                ' groups start at digits 1, 7, 13 and 19 of the 24.
                fSixBits = Val(Mid(sBinary, i, 6))
                If fSixBits = 0 Then
                    sBase64 = sBase64 & "A"
                ElseIf fSixBits = 1 Then
                    sBase64 = sBase64 & "B"
                ElseIf fSixBits = 10 Then
                    sBase64 = sBase64 & "C"
                ElseIf fSixBits = 11 Then
                    sBase64 = sBase64 & "D"
                ElseIf fSixBits = 100 Then
                    sBase64 = sBase64 & "E"
                ElseIf fSixBits = 101 Then
                    sBase64 = sBase64 & "F"
                ElseIf fSixBits = 110 Then
                    sBase64 = sBase64 & "G"
                ElseIf fSixBits = 111 Then
                    sBase64 = sBase64 & "H"
                ElseIf fSixBits = 1000 Then
                    sBase64 = sBase64 & "I"
                ElseIf fSixBits = 1001 Then
                    sBase64 = sBase64 & "J"
                ElseIf fSixBits = 1010 Then
                    sBase64 = sBase64 & "K"
                ElseIf fSixBits = 1011 Then
                    sBase64 = sBase64 & "L"
                ElseIf fSixBits = 1100 Then
                    sBase64 = sBase64 & "M"
                ElseIf fSixBits = 1101 Then
                    sBase64 = sBase64 & "N"
                ElseIf fSixBits = 1110 Then
                    sBase64 = sBase64 & "O"
                ElseIf fSixBits = 1111 Then
                    sBase64 = sBase64 & "P"
                ElseIf fSixBits = 10000 Then
                    sBase64 = sBase64 & "Q"
                ElseIf fSixBits = 10001 Then
                    sBase64 = sBase64 & "R"
                ElseIf fSixBits = 10010 Then
                    sBase64 = sBase64 & "S"
                ElseIf fSixBits = 10011 Then
                    sBase64 = sBase64 & "T"
                ElseIf fSixBits = 10100 Then
                    sBase64 = sBase64 & "U"
                ElseIf fSixBits = 10101 Then
                    sBase64 = sBase64 & "V"
                ElseIf fSixBits = 10110 Then
                    sBase64 = sBase64 & "W"
                ElseIf fSixBits = 10111 Then
                    sBase64 = sBase64 & "X"
                ElseIf fSixBits = 11000 Then
                    sBase64 = sBase64 & "Y"
                ElseIf fSixBits = 11001 Then
                    sBase64 = sBase64 & "Z"
                ElseIf fSixBits = 11010 Then
                    sBase64 = sBase64 & "a"
                ElseIf fSixBits = 11011 Then
                    sBase64 = sBase64 & "b"
                ElseIf fSixBits = 11100 Then
                    sBase64 = sBase64 & "c"
                ElseIf fSixBits = 11101 Then
                    sBase64 = sBase64 & "d"
                ElseIf fSixBits = 11110 Then
                    sBase64 = sBase64 & "e"
                ElseIf fSixBits = 11111 Then
                    sBase64 = sBase64 & "f"
                ElseIf fSixBits = 100000 Then
                    sBase64 = sBase64 & "g"
                ElseIf fSixBits = 100001 Then
                    sBase64 = sBase64 & "h"
                ElseIf fSixBits = 100010 Then
                    sBase64 = sBase64 & "i"
                ElseIf fSixBits = 100011 Then
                    sBase64 = sBase64 & "j"
                ElseIf fSixBits = 100100 Then
                    sBase64 = sBase64 & "k"
                ElseIf fSixBits = 100101 Then
                    sBase64 = sBase64 & "l"
                ElseIf fSixBits = 100110 Then
                    sBase64 = sBase64 & "m"
                ElseIf fSixBits = 100111 Then
                    sBase64 = sBase64 & "n"
                ElseIf fSixBits = 101000 Then
                    sBase64 = sBase64 & "o"
                ElseIf fSixBits = 101001 Then
                    sBase64 = sBase64 & "p"
                ElseIf fSixBits = 101010 Then
                    sBase64 = sBase64 & "q"
                ElseIf fSixBits = 101011 Then
                    sBase64 = sBase64 & "r"
                ElseIf fSixBits = 101100 Then
                    sBase64 = sBase64 & "s"
                ElseIf fSixBits = 101101 Then
                    sBase64 = sBase64 & "t"
                ElseIf fSixBits = 101110 Then
                    sBase64 = sBase64 & "u"
                ElseIf fSixBits = 101111 Then
                    sBase64 = sBase64 & "v"
                ElseIf fSixBits = 110000 Then
                    sBase64 = sBase64 & "w"
                ElseIf fSixBits = 110001 Then
                    sBase64 = sBase64 & "x"
                ElseIf fSixBits = 110010 Then
                    sBase64 = sBase64 & "y"
                ElseIf fSixBits = 110011 Then
                    sBase64 = sBase64 & "z"
                ElseIf fSixBits = 110100 Then
                    sBase64 = sBase64 & "0"
                ElseIf fSixBits = 110101 Then
                    sBase64 = sBase64 & "1"
                ElseIf fSixBits = 110110 Then
                    sBase64 = sBase64 & "2"
                ElseIf fSixBits = 110111 Then
                    sBase64 = sBase64 & "3"
                ElseIf fSixBits = 111000 Then
                    sBase64 = sBase64 & "4"
                ElseIf fSixBits = 111001 Then
                    sBase64 = sBase64 & "5"
                ElseIf fSixBits = 111010 Then
                    sBase64 = sBase64 & "6"
                ElseIf fSixBits = 111011 Then
                    sBase64 = sBase64 & "7"
                ElseIf fSixBits = 111100 Then
                    sBase64 = sBase64 & "8"
                ElseIf fSixBits = 111101 Then
                    sBase64 = sBase64 & "9"
                ElseIf fSixBits = 111110 Then
                    sBase64 = sBase64 & "+"
                ElseIf fSixBits = 111111 Then
                    sBase64 = sBase64 & "/"
                End If
            Next i
            ' sOriginalString is ByRef, so the caller's variable is padded above and cut by 3
            ' characters on each pass; its original value is put back before returning.
            sOriginalString = Mid(sOriginalString, 4)
        Next iCharsLooper
        sOriginalString = sOriginalCopy
        If Len(sOriginalCopy) Mod 3 > 0 Then sBase64 = Left(sBase64, Len(sBase64) - 3 + Len(sOriginalCopy) Mod 3) & StrDup(3 - Len(sOriginalCopy) Mod 3, "=")
        Return sBase64
    End Function

    'this function removes anything at the beginning of the URL which would confuse matters
    Function s_GetDomain(ByRef sURL As String) As String
        s_GetDomain = sURL
        If s_GetDomain.IndexOf("http://") = 0 Then s_GetDomain = Mid(s_GetDomain, 8)
        If s_GetDomain.IndexOf("https://") = 0 Then s_GetDomain = Mid(s_GetDomain, 9)
        'if there are extra path points, chop them out
        If InStr(s_GetDomain, "/") > 0 Then s_GetDomain = Left(s_GetDomain, (InStr(s_GetDomain, "/") - 1))
        'defend against an injection attack
        If InStr(s_GetDomain, " ") > 0 Then s_GetDomain = ""
        'added to defend against an injection attack (String following backslash)
        If InStr(s_GetDomain, "\") > 0 Then s_GetDomain = ""
        'a leading dot gets www in front
        If Left(s_GetDomain, 1) = "." Then s_GetDomain = "www" & s_GetDomain
    End Function

    'this function does two things - it returns an error value if the domain is invalid, and it returns 0 if it is valid
    Function i_ValidateDomain_old(ByRef sDomain As String) As Integer
        ' Returns 0 when valid and 4 when invalid. It returns 1 when the only problem is a leading
        ' dot; 1 can still rise to 4 but never fall to 0. The text needs at least 4 characters,
        ' using only letters, digits, "-", ".", ":" and "@".
        Dim sLetter As String
        Dim iLoopCounter As Integer
        Dim iAtSymbolsCount As Integer
        Dim iColonsCount As Integer
        Dim iResponse As Integer
        Dim iLastCharIsDot As Integer
        'check that the string is not too small to be a valid domain
        If Len(sDomain) < 4 Then Return 4
        'adding to suit a Win2000 malformed cache result
        If Left(sDomain, 1) = "." Then iResponse = 1
        'do the main domain validation
        For iLoopCounter = 1 To Len(sDomain)
            sLetter = Mid(sDomain, iLoopCounter, 1)
            Select Case sLetter
                'The following characters are the only ones allowed
                Case "0" To "9", "a" To "z", "A" To "Z", "-"
                    iLastCharIsDot = 0
                Case ":"
                    iLastCharIsDot = 0
                    iColonsCount = iColonsCount + 1
                    If iLoopCounter = 1 Then iResponse = 4
                    If iLoopCounter = Len(sDomain) Then iResponse = 4
                Case "@"
                    iLastCharIsDot = 0
                    iAtSymbolsCount = iAtSymbolsCount + 1
                    If iLoopCounter = 1 Then iResponse = 4
                    If iLoopCounter = Len(sDomain) Then iResponse = 4
                Case "."
                    ' Two dots in a row fail at once; a single trailing dot is accepted.
                    If iLastCharIsDot = 1 Then Return 4
                    iLastCharIsDot = 1
                'all the rest are illegal characters
                Case Else
                    Return 4
            End Select
        Next iLoopCounter
        If iAtSymbolsCount > 1 Then iResponse = 4
        If iAtSymbolsCount = 1 And iColonsCount = 0 Then iResponse = 4
        If iColonsCount > 2 Then iResponse = 4
        If iColonsCount = 2 And iAtSymbolsCount = 0 Then iResponse = 4
        'hyphens at the start and end of domain names are illegal
        If Left(sDomain, 1) = "-" Then iResponse = 4
        If Right(sDomain, 1) = "-" Then iResponse = 4
        Return iResponse
    End Function

    'this function moves the URL up one directory level
    Function s_DownDirectory(ByVal sURL As String) As String
        Dim iStringPosition As Integer
        iStringPosition = Len(sURL)
        If Right(sURL, 1) = "/" Then iStringPosition = iStringPosition - 1
        'handle either a / on the end or not, because there may well not be on the end
        For iStringPosition = iStringPosition To 1 Step -1
            If Mid(sURL, iStringPosition, 1) = "/" Then
                sURL = Left(sURL, iStringPosition)
                Exit For
            End If
        Next iStringPosition
        'this will cut out the url if it gets to close to the root
        If Len(sURL) > 9 Then Return sURL Else Return ""
    End Function

    'this function returns true if it finds spaces and other illegal characters
    Function b_IllegalCharacters(ByRef sURL As String) As Boolean
        Dim iLoopy As Integer
        For iLoopy = 1 To Len(sURL)
            ' Codes below 33 are the space and the control characters, including tab, CR and LF.
            If Asc(Mid(sURL, iLoopy, 1)) < 33 Then Return True
        Next iLoopy
        Return False
    End Function

    'this function formats a URL that may be short (missing the prefix that it needs eg 'http://') for printing
    Function s_GetFullURL(ByRef sShortURL As String) As String
        If Mid(sShortURL, 1, 1) = "." Then
            Return "http://www" & sShortURL
        ElseIf sShortURL.IndexOf("https://") = 0 OrElse sShortURL.IndexOf("http://") = 0 Then
            Return sShortURL
        Else
            Return "http://" & sShortURL
        End If
    End Function

    'this function formats a full URL to go into a Domains file - chops off http:// for tidiness
    Function s_GetPartialURL(ByRef sFullURL As String) As String
        If sFullURL.IndexOf("http://www.") = 0 Then Return sFullURL.Substring(10)
        Return sFullURL.Substring(7)
    End Function

    'This function does some basic tidying of a variable by replacing HTML entities
    Sub TidyCharactersInHTML(ByRef sPost As String)
        'stops the whole thing falsely blacklisting when presented with documents that cause empty text var strings just with spaces
        If sPost Is Nothing OrElse sPost = "" Then Exit Sub

        'fix up HTML odds and ends
        If sPost.IndexOf("&nbsp;") >= 0 Then sPost = sPost.Replace("&nbsp;", " ")
        ' sPost is ByRef and changed in place. Each entity is replaced once, in this order, so
        ' "&amp;nbsp;" becomes "&nbsp;" and stays that way.
        If sPost.IndexOf("&amp;") >= 0 Then sPost = sPost.Replace("&amp;", "&")
        If sPost.IndexOf("&rsquo;") >= 0 Then sPost = sPost.Replace("&rsquo;", "'")
        If sPost.IndexOf("&8217;") >= 0 Then sPost = sPost.Replace("&8217;", "'")

        'tidy any other HTML
        If sPost.IndexOf("&#") >= 0 Then
            ' Single and double curly quotes both become "'".
            If sPost.IndexOf("&#187;") >= 0 Then sPost = sPost.Replace("&#187;", ">>")
            If sPost.IndexOf("&#8211;") >= 0 Then sPost = sPost.Replace("&#8211;", "-")
            If sPost.IndexOf("&#8212;") >= 0 Then sPost = sPost.Replace("&#8212;", "-")
            If sPost.IndexOf("&#8216;") >= 0 Then sPost = sPost.Replace("&#8216;", "'")
            If sPost.IndexOf("&#8217;") >= 0 Then sPost = sPost.Replace("&#8217;", "'")
            If sPost.IndexOf("&#8220;") >= 0 Then sPost = sPost.Replace("&#8220;", "'")
            If sPost.IndexOf("&#8221;") >= 0 Then sPost = sPost.Replace("&#8221;", "'")
            If sPost.IndexOf("&#8230;") >= 0 Then sPost = sPost.Replace("&#8230;", "...")
            If sPost.IndexOf("&#8250;") >= 0 Then sPost = sPost.Replace("&#8250;", ">")
        End If

    End Sub

    'This function does some basic tidying of a variable by removing spaces
    Sub TidySpacesInHTML(ByRef sPost As String)
        'stops the whole thing falsely blacklisting when presented with documents that cause empty text var strings just with spaces
        If sPost Is Nothing OrElse sPost = "" Then Exit Sub

        'advanced HTML tidying
        If sPost.IndexOf(" .") >= 0 Then sPost = sPost.Replace(" .", ".")
        ' Spaces before punctuation are removed before runs of spaces are collapsed, so "a  ."
        ' becomes "a ." rather than "a.".
        If sPost.IndexOf(" ,") >= 0 Then sPost = sPost.Replace(" ,", ",")
        If sPost.IndexOf(" !") >= 0 Then sPost = sPost.Replace(" !", "!")
        If sPost.IndexOf(" ?") >= 0 Then sPost = sPost.Replace(" ?", "?")
        'replace multiple spaces with one space
        Do While sPost.IndexOf("  ") >= 0
            ' Each pass halves every run of spaces; the loop ends when only single spaces remain.
            sPost = sPost.Replace("  ", " ")
        Loop

    End Sub

    'This function cleans text so it can be protected from XSS attacks
    Function s_CleanTextFromNonASCII(ByRef sText As String) As String
        'letters, digits, spaces, line breaks and some punctuation are allowed: all else is cut out
        Dim sCleanURL As String
        Dim i As Integer
        Dim sLetter As String
        ' An empty string gives Nothing, since sCleanURL is never assigned.
        If sText Is Nothing Then Return ""
        'loop through string toss away any nonconformers
        For i = 0 To sText.Length - 1
            'add applicable letters to the output
            sLetter = sText.Substring(i, 1)
            Select Case sLetter
                ' Under Option Compare Text these ranges ignore case and follow the locale's sort
                ' order, so accented letters can fall inside "a" To "z". Tabs are dropped.
                Case "a" To "z", "A" To "Z", "0" To "9", " ", Chr(13), Chr(10), " ", ",", ".", ":", ";", "&", "'", "!", "?", "(", ")", "[", "]", "£", "$", "-", "=", "%", "#", "@", "_", "|"
                    sCleanURL = sCleanURL & sLetter
            End Select
        Next i
        Return sCleanURL
    End Function

    'This function replaces tabs and line breaks in text with spaces
    Function s_CleanTextFromTabCrLf(ByRef sText As String) As String
        Dim sCleanURL As String
        Dim i As Integer
        Dim sLetter As String
        If sText Is Nothing Then Return ""
        For i = 0 To sText.Length - 1
            sLetter = sText.Substring(i, 1)
            Select Case sLetter
                ' Each character is replaced on its own, so a CR LF pair becomes two spaces. An
                ' empty string gives Nothing.
                Case Chr(9), Chr(13), Chr(10)
                    sCleanURL = sCleanURL & " "
                Case Else
                    sCleanURL = sCleanURL & sLetter
            End Select
        Next i
        Return sCleanURL
    End Function

End Module
