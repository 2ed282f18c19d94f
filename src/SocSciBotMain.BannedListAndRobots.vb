Option Compare Text

Imports System.IO

Imports CalvoLor.WebDownload
Imports CalvoLor.zPARSEURL
Imports CalvoLor.httpClass
Imports CalvoLor.modSaveAndLoadNumerical
Imports CalvoLor.modLfpDomainNames
Imports CalvoLor.zHTMLTo
Imports System.Text

' This part of SocSciBotMain has the analysis functions
Partial Class SocSciBotMain
    Inherits System.Windows.Forms.Form

    Private Function b_IgnoreURL(ByRef sShortURL As String) As Boolean
        ' Check for robots.txt... and also add to robots.txt lists
        ' Also stops things like page=cart
        ' Looks for banned URLs contained within the string

        Dim bBannedList As Boolean
        Dim iLine As Integer
        Dim iLines As Integer
        Dim sLine As String
        ' Strings for domains: would be quicker as a hash table really
        Static sgRobots(100000) As String
        Static igRobots As Integer
        Static sgBanned(200000) As String
        Static bgbPattern(200000) As Boolean
        Static igBanned As Integer
        Dim sText As String

        ' This test comes before the "#" reset and the "" initialisation, so when the flag is
        ' set neither of them runs.
        If bgIgnoreRobotsTxt Then Return False

        ' "#" empties both static lists by zeroing their counts. Nothing has been assigned to
        ' the return value yet, so this returns False.
        If sShortURL = "#" Then
            igRobots = 0
            igBanned = 0
            Return (b_IgnoreURL)
        End If

        ' First check/initialise for robots.txt - if init, and robots not found disallow is blank and so non-disallowed
        If sShortURL = "" Then
            Dim sHost As String
            If InStr(txtSiteIdentifierString.Text, "/") > 0 Then
                ' Text is of form http://localhost
                sHost = txtSiteIdentifierString.Text
            ElseIf Mid(txtSiteIdentifierString.Text, 1, 1) = "." Then
                ' Text is of form .local
                sHost = zPARSEURL.s_GetHostFromURL("http://www" & txtSiteIdentifierString.Text)
            Else
                ' Text is of form local
                sHost = zPARSEURL.s_GetHostFromURL("http://" & txtSiteIdentifierString.Text)
            End If
            If Len(sHost) > 4 Then
                If Mid(sHost, 1, 4) = "www." Then sHost = Mid(sHost, 5)
            End If

            lblINIFileName.Text = sHost & " >>"

            If txtDomainNames.Enabled = True Then
                ' This is the first domain to be crawled
                ' Turn off domain name auto-updating. The user can always set it back on.
                txtDomainNames.Text = s_InitialiseMultipleDomains(sHost, 1)
                txtDomainNames.Enabled = False
            End If

            ' Check for special ini - if there is an ini, disallow all!
            On Error GoTo L10
            If txtBannedList.Text <> "" Then
                GetLocalFileContent(txtBannedList.Text, sText)

                ' Also save banned as (special) ini file in the save directory
                '(this saves the directory as given on the page, not as may be revised in the code)
                modSaveAndLoadNumerical.i_SaveSpecialInformation(sText, "INI_FILE")
                ' If no banned-list file is named, iLines stays 0 and the loop below does
                ' nothing.
                iLines = Val(s_GetLine(sText, 0))
            End If

            ' Start with robots.txt files
            For iLine = 1 To iLines
                ' The text argument is ignored for non-zero line numbers. Lines come from the
                ' cache filled by the s_GetLine(sText, 0) call above, so no other initialising
                ' call may run inside this loop.
                sLine = s_GetLine("", iLine)
                If Mid(sLine, 1, 1) = "[" And InStr(sLine, "]") > 0 Then
                    ' first line of string
                    If InStr(sHost, Mid(sLine, 2, Len(sLine) - 2)) > 0 Then ' - 1 with removed [, 1 with last added char
                        bBannedList = True
                    Else
                        bBannedList = False
                    End If
                ElseIf bBannedList Then
                    ' first check if the line contains a tab, then chop off the rest
                    Dim iIndex As Integer
                    iIndex = InStr(sLine, Chr(9))
                    If iIndex > 0 Then
                        sLine = Mid(sLine, 1, iIndex - 1)
                    End If
                    If sLine <> "" Then
                        If Len(sLine) > 10 AndAlso Mid(sLine, 1, 11) = "http://www." Then sLine = Mid(sLine, 11)
                        If Len(sLine) > 7 AndAlso Mid(sLine, 1, 7) = "http://" Then sLine = Mid(sLine, 8)
                        Dim bPattern As Boolean
                        ' A leading "#" marks a pattern, which matches anywhere in a URL.
                        ' Other entries match only at the start of the URL, as the final
                        ' search loop shows.
                        If InStr(sLine, "#") = 1 Then
                            sLine = Mid(sLine, 2)
                            bPattern = True
                        Else
                            bPattern = False
                        End If
                        ' check not already in list and if not add to list
                        Dim bFound As Boolean = False
                        ' A linear search, so each entry read from the file is added only
                        ' once.
                        For iIndex = 1 To igBanned
                            If sLine = sgBanned(iIndex) Then
                                bFound = True
                            End If
                        Next iIndex
                        If Not bFound Then
                            igBanned = igBanned + 1
                            sgBanned(igBanned) = sLine
                            bgbPattern(igBanned) = bPattern
                        End If
                    End If
                Else ' bBannedList
                    ' Do not need to do anything
                End If ' bBannedList

            Next iLine


            txtINIFileName.Text = Format(igBanned) & " URLs in banned list"
            ' True means at least one banned entry is loaded. InitialiseWebPage treats False
            ' as "No URLs Avoided!".
            If igBanned > 0 Then
                b_IgnoreURL = True
            Else
                b_IgnoreURL = False
            End If
            Exit Function

        End If

        ' Just want the name of the page up to the first "/"
        Dim sPageName As String
        If InStr(sShortURL, "/") < 1 Then
            sPageName = sShortURL
        Else
            sPageName = Mid(sShortURL, 1, InStr(sShortURL, "/") - 1)
        End If


        ' A host containing a backslash, "@" or a space is ignored at once, before any
        ' robots.txt download.
        If InStr(sPageName, "\") > 0 Or InStr(sPageName, "@") > 0 Or InStr(sPageName, " ") > 0 Then
            Return True
        End If


        ' Hosts shorter than 5 characters are treated as already known. No robots.txt is
        ' fetched for them and they are not added to the host list.
        If Len(sPageName) < 5 Then
            bBannedList = True
        Else
            bBannedList = False
        End If
        Dim i As Integer
        For i = 1 To igRobots
            If sPageName = sgRobots(i) Then bBannedList = True
        Next

        ' Put sPageName into the shortlist for future reference only if not already in list and if isn't disallowed
        If Not bBannedList Then
            igRobots = igRobots + 1
            ' The count is raised before this test. Once the limit is passed, the count goes back
            ' and the function returns False without searching the banned list.
            If igRobots > 100000 Then
                MsgBox(sPageName & " - Too many robots!")
                igRobots = igRobots - 1
                Exit Function
            End If
            sgRobots(igRobots) = sPageName

            Dim sRobotsPage As String
            ' A host stored with a leading "." gets its "www" back for the request, matching
            ' the stripping done when the lists were built.
            If InStr(sPageName, ".") = 1 Then
                sRobotsPage = "http://www" & sPageName & "/robots.txt"
            Else
                sRobotsPage = "http://" & sPageName & "/robots.txt"
            End If
            ' The robots.txt fetch is made without header checks. The previous setting is
            ' restored straight after, so the crawl itself keeps its own setting. The
            ' downloaded text is then read from httpClass.sgHTML.
            Dim bStore As Boolean = WebDownload.DontCheckHeaders
            WebDownload.DontCheckHeaders = True
            WebDownload.Download(sRobotsPage)
            WebDownload.DontCheckHeaders = bStore
            modSaveAndLoadNumerical.i_SaveSpecialInformation(httpClass.sgHTML, sRobotsPage)

            Dim bTargetOrGeneric As Boolean
            bTargetOrGeneric = False
            Dim bFound As Boolean = False
            ' IndexOf is case-sensitive, unlike InStr and = under Option Compare Text. When
            ' the file names SocSciBot, generic "*" groups are skipped below, so only rules
            ' aimed at SocSciBot apply.
            If httpClass.sgHTML.IndexOf("SocSciBot") > 0 Then
                bFound = True
            End If
            iLines = Val(s_GetLine(httpClass.sgHTML, 0))
            For iLine = 1 To iLines
                sLine = s_GetLine(httpClass.sgHTML, iLine)

                ' Everything from "#" onward is a robots.txt comment.
                If InStr(sLine, "#") > 0 Then
                    sLine = Mid(sLine, 1, InStr(sLine, "#") - 1)
                End If
                If InStr(sLine.ToLower, "user-agent") > 0 Then
                    bTargetOrGeneric = False
                    If InStr(sLine, "*") > 0 Then
                        ' A plain "User-agent: *" line is 13 characters long, so it qualifies.
                        ' Longer lines that contain "*" among other text do not open a generic
                        ' group.
                        If Len(sLine) < 15 AndAlso Not bFound Then
                            bTargetOrGeneric = True
                        End If
                        If InStr(sLine, "Webinator") > 0 Then
                            bTargetOrGeneric = False
                        End If
                    End If
                    If sLine.IndexOf("SocSciBot") >= 0 Then
                        bTargetOrGeneric = True
                    End If
                ElseIf bTargetOrGeneric Then
                    If sLine.IndexOf("Disallow:") >= 0 Then
                        ' 9 is the length of "Disallow:". Only lines that passed the
                        ' case-sensitive IndexOf test above get here.
                        sLine = Mid(sLine, (InStr(sLine, "Disallow:") + 9))

                        Dim bFinished As Boolean = False
                        ' Chop off leading spaces
                        While Len(sLine) > 0 And Not bFinished
                            Select Case Mid(sLine, 1, 1)
                                Case " ", vbCrLf, vbCr, vbLf, vbTab
                                    sLine = Mid(sLine, 2)
                                Case Else
                                    bFinished = True
                            End Select
                        End While

                        bFinished = False
                        ' Chop off trailing spaces and stars
                        While Len(sLine) > 0 And Not bFinished
                            Select Case Mid(sLine, Len(sLine))
                                Case " ", vbCrLf, vbCr, vbLf, vbTab
                                    sLine = Mid(sLine, 1, Len(sLine) - 1)
                                Case Else
                                    bFinished = True
                            End Select
                        End While
                        ' Chop off a trailing wildcard and the stop before the wildcard.
                        If Len(sLine) > 1 AndAlso Mid(sLine, Len(sLine)) = "*" Then
                            sLine = Mid(sLine, 1, Len(sLine) - 1)
                        End If
                        If Len(sLine) > 2 AndAlso Mid(sLine, Len(sLine) - 1) = "*." Then
                            sLine = Mid(sLine, 1, Len(sLine) - 2)
                        End If
                        If sLine <> "" Then
                            igBanned = igBanned + 1
                            If igBanned > 200000 Then
                                MsgBox("Too many banned pages " & sLine & " from " & sRobotsPage)
                                igBanned = igBanned - 1
                            Else
                                ' Paths are prefixed with the host so they can be prefix-matched
                                ' against short URLs. Host "abc.com" with "/cgi-bin" gives
                                ' "abc.com/cgi-bin". Unlike entries from the banned-list file,
                                ' these are not checked for duplicates.
                                If Mid(sLine, 1, 1) = "/" Then
                                    sgBanned(igBanned) = sPageName & sLine
                                Else
                                    sgBanned(igBanned) = sPageName & "/" & sLine
                                End If
                                bgbPattern(igBanned) = False
                            End If
                        End If

                    ElseIf sLine.IndexOf("Crawl-delay:") >= 0 Then
                        If Not chkIgnoreRobotsSlowdown.Checked Then
                            Dim iDelay As Integer
                            ' 12 is the length of "Crawl-delay:". The value is in seconds and
                            ' the box holds milliseconds, so "Crawl-delay: 2" gives 2000.
                            iDelay = (sLine.IndexOf("Crawl-delay:") + 12)
                            On Error Resume Next
                            txtMillisecsDelay.Text = Val(sLine.Substring(iDelay)) * 1000
                        End If

                    End If

                End If
            Next iLine

            ' The report file is rewritten from the start each time a new host is added. It
            ' holds all hosts, then a "=" line, then all banned entries.
            If chkReportBannedList.Checked Then
                On Error Resume Next
                Dim SW As New StreamWriter(BANNED_LIST_FILENAME, False)
                For i = 1 To igRobots
                    SW.WriteLine(sgRobots(i))
                Next i

                SW.WriteLine("=")
                For i = 1 To igBanned
                    SW.WriteLine(sgBanned(i))
                Next i
                SW.Close()

                txtINIFileName.Text = Format(igBanned) & " URLs in banned list"
            End If
        End If

        ' Search the shortlist and return true if found
        ' was b = instr - but needs to be anywhere (hence allow the code to work with the "#html id/name")
        For i = 1 To igBanned
            Dim iPos As Integer
            ' Entries are stored as host plus path, so a match at position 1 is a prefix match
            ' on the short URL. Matching ignores case under Option Compare Text.
            iPos = InStr(sShortURL, sgBanned(i))
            If iPos > 0 Then
                If iPos = 1 Then
                    b_IgnoreURL = True
                    Exit Function
                End If
                If bgbPattern(i) Then
                    ' This grep-esque search must be done elsewhere - here, just returns true if the URL contains the pattern
                    b_IgnoreURL = True
                    Exit Function
                End If
            End If
        Next i

        b_IgnoreURL = False
        Exit Function

L10:        Debug.WriteLine(Err.Description)
        b_IgnoreURL = False

    End Function

    ''' <summary>
    ''' Appends to sLocalText rather than replacing it. Blank lines are dropped and each kept
    ''' line ends with vbLf. If the file cannot be opened, sLocalText is left unchanged.
    ''' </summary>
    Private Sub GetLocalFileContent(ByRef sFileName As String, ByRef sLocalText As String)

        Dim sLine As String
        'Reading File for GetLocalFileContent Part of Analysis
        Dim rStreamReader As StreamReader
        Try
            rStreamReader = New StreamReader(sFileName)
        Catch e As Exception
            MsgBox("Error! Can't open file:" & sFileName & vbCrLf & e.Message)
            Exit Sub
        End Try
        Try
            sLine = rStreamReader.ReadLine()
            Do
                If sLine <> "" Then sLocalText = sLocalText & sLine & vbLf
                sLine = rStreamReader.ReadLine
            Loop While sLine IsNot Nothing
        Catch e As Exception
            MsgBox("Error! Can open but can't read from file:" & sFileName & vbCrLf & e.Message)
        End Try
        rStreamReader.Close()
    End Sub

    Private Function s_GetLine(ByRef sText As String, ByRef iLine As Integer) As String
        ' if iLine = 0 then this is an initialisation, so you get the number of lines back
        ' function assumes you go through lines one by one
        ' in theory, you could initialise, change the text, and still go through each line one by one....

        Static sgLine(10000) As String
        Dim iAddStr As Integer
        Dim igPos1 As Integer
        Dim igPos2 As Integer
        Dim sgLineSplit As String

        If InStr(sText, vbCrLf) > 0 Then
            sgLineSplit = vbCrLf
        Else
            sgLineSplit = vbLf
        End If
        iAddStr = Len(sgLineSplit)

        If iLine = 0 Then
            igPos1 = InStr(sText, sgLineSplit)
            igPos2 = 1 - iAddStr
            Dim iLine2 As Integer
            Do While igPos1 > 0
                iLine2 = iLine2 + 1
                If iLine2 + 1 > UBound(sgLine) Then ReDim Preserve sgLine(UBound(sgLine) * 2)
                ' Changed to mid() as the old version contained a very subtle bug as substring only really worked for certain operations
                sgLine(iLine2) = Mid(sText, igPos2 + iAddStr, igPos1 - igPos2 - iAddStr)
                igPos2 = igPos1
                igPos1 = InStr((igPos2 + iAddStr), sText, sgLineSplit)
            Loop
            ' The text after the last separator counts as a line. So "a" & vbLf & "b" & vbLf
            ' gives 3 lines, the last one empty, and empty text gives 1 empty line.
            sgLine(iLine2 + 1) = Mid(sText, igPos2 + iAddStr) ' was end -igpos2 but considering you want the rest, this makes no sense
            s_GetLine = Str(iLine2 + 1)
        Else
            s_GetLine = sgLine(iLine)
        End If

    End Function

    Private Sub ResetVariables()
        igCurrentLink = 0
        igLinksCrawled = 0
        igTotalLinks = 0
        igPageOK = 0              ' #1 Page OK
        igPageRedirect = 0        ' #2 Page Redirects to another page on the same site
        igPageBanned = 0          ' #Page is banned in some way 
        igPageBadPattern = 0      ' #4 Page is listed as a banned pattern
        igPageDuplicate = 0       ' #5 Page is bad in some way
        igPageTempProblem = 0     ' #6 Page is a temporary problem
        igPagePermanentProblem = 0 ' #7 Page has a serious problem, permanent in time scale
        sgExternalLink = ""
        ' Called to empty the robots and banned lists. The call returns False, so the body
        ' does not run.
        If b_IgnoreURL("#") Then
            ' This resets variables
            igCurrentLink = 0
        End If

    End Sub

    Public Function b_ExpectedEqual(ByRef sURL1 As String, ByRef sURL2 As String) As Boolean
        ' Returns true if the URLs differ only by eliminating index.xxx files, www. at the front, etc.
        ' Example /index.htm and /
        ' If both are the same length, then they are both ok (and both redirect to the same location)
        Dim sShorter As String
        Dim sLonger As String

        If Mid(sURL1, Len(sURL1)) = "/" Then
            sShorter = sURL1
            sLonger = sURL2
        ElseIf Mid(sURL2, Len(sURL2)) = "/" Then
            sShorter = sURL2
            sLonger = sURL1
        Else
            Return False
        End If

        If Mid(sShorter, 1, 3) = "www" Then
            sShorter = Mid(sShorter, 4)
        End If
        If Mid(sLonger, 1, 3) = "www" Then
            sLonger = Mid(sLonger, 4)
        End If

        If sShorter & "index.htm" = sLonger Then
            Return True
        ElseIf sShorter & "index.html" = sLonger Then
            Return True
        ElseIf sShorter & "index.php3" = sLonger Then
            Return True
        ElseIf sShorter & "welcome.htm" = sLonger Then
            Return True
        ElseIf sShorter & "welcome.html" = sLonger Then
            Return True
        ElseIf sShorter & "home.htm" = sLonger Then
            Return True
        ElseIf sShorter & "home.html" = sLonger Then
            Return True
        ElseIf sShorter & "main.htm" = sLonger Then
            Return True
        ElseIf sShorter & "main.html" = sLonger Then
            Return True
        ElseIf sShorter & "default.htm" = sLonger Then
            Return True
        ElseIf sShorter & "default.asp" = sLonger Then
            Return True
        End If
        Return False
    End Function

    Public Sub InitialiseWebPage()
        ' Check the maximum number of errors, init if need be. Short errors can be kept!
        MAX_ERRORS = Val(txtMaxErrors.Text)

        ' Always collect additional data - when complete put the various data modes in various directories.
        ' However - as this causes problems for large sites where there can be many thousands of pages crawled
        ' It is only done if the option is ticked.
        If chkReportAdditionalInformation.Checked Then
            bgLogErrorsAndIssues = True
            WebDownload.DontLogErrors = False
        Else
            bgLogErrorsAndIssues = False
            WebDownload.DontLogErrors = True
        End If

        'Mark that we havenot used a banned url, yet - May be tested below.
        If chkIni.Checked And Not bgCheckDatabase Then
            ' Set initial page to be crawled, if not happened already
            '(part of the init of the s_ignore_url code)
            If Not b_IgnoreURL("") Then
                ' False from the initialisation call means no banned entries were loaded, or
                ' an error occurred.
                txtINIFileName.Text = "No URLs Avoided!"
                txtINIFileName.BackColor = System.Drawing.ColorTranslator.FromOle(&HE0E0E0)
            End If
        End If

        ' Should go before spider policy setup, below
        WebDownload.AugmentedCrawl = chkUseAugmentedCrawl.Checked

        ' Initialise the save-to directory
        chkUpdateBannedList.Enabled = True
        If chkLocalSaveHTML.Checked Then
            ' attempts to set up the directory, which it probably already did (by saving ini or robots.txt). Only trap for error!
            On Error Resume Next
            System.IO.Directory.CreateDirectory(txtSaveDirectory.Text)
            Application.DoEvents()

            ' Should go before spider policy setup, below
            WebDownload.LocalSave = True
            WebDownload.LocalFilePath = txtSaveDirectory.Text
        End If

        ' Initialise word/string saving encoding
        If optASCII.Checked Then
            egDataSaveEncoding = Encoding.ASCII
        ElseIf optUnicode.Checked Then
            egDataSaveEncoding = Encoding.Unicode
        ElseIf optUTF8.Checked Then
            egDataSaveEncoding = Encoding.UTF8
        ElseIf optUTF7.Checked Then
            egDataSaveEncoding = Encoding.UTF7
        ElseIf optBigEndianUnicode.Checked Then
            egDataSaveEncoding = Encoding.BigEndianUnicode
        ElseIf optDefault.Checked Then
            egDataSaveEncoding = Encoding.Default
        End If
        ' The download encoding always follows the save encoding. If no option above is
        ' checked, both keep the earlier save value.
        egDownloadTextEncoding = egDataSaveEncoding
        ' Initialise saving file encoding
        bgSpecifyDataSaveEncoding = chkSpecifyDataSaveEncoding.Checked
        bgSpecifyDownloadTextEncoding = chkSpecifyDataSaveEncoding.Checked
    End Sub


    Public Function s_CompressShortURL(ByRef sShortURL As String) As String
        ' Takes a ShortURL from the Site object and compresses it by
        ' replacing the domainID with "#"
        If bgChopURLsAtHash = False Then Return sShortURL
        Dim iPos As Integer
        iPos = InStr(sShortURL, sgDomainID)
        If iPos > 0 Then
            Return Mid(sShortURL, 1, iPos - 1) & "#" & Mid(sShortURL, iPos + Len(sgDomainID))
        Else
            Return sShortURL
        End If
    End Function

    Public Function s_UncompressShortURL(ByRef sShortURL As String) As String
        ' Takes a internal short URL and turns it into a "normal" short URL
        ' This needs to be a function, as null URLs are sent as index.htm, 
        ' not else which causes problems.
        If bgChopURLsAtHash = False Then Return sShortURL
        ' If it has a pound, then put the original domain in
        Dim iPos As Integer
        ' Only the first "#" is expanded back into the domain ID.
        iPos = InStr(sShortURL, "#")
        If iPos > 0 Then
            Return Mid(sShortURL, 1, iPos - 1) & sgDomainID & Mid(sShortURL, iPos + 1)
        Else
            ' No # so return it untouched
            Return sShortURL
        End If
    End Function

    Public Sub SaveLinkListCSV(ByRef bFinished As Boolean)
        ' Saves a list of links found to a CSV, in a slightly odd two column format.
        ' used for data checking.
        Dim sFileName As String = txtSaveDirectory.Text

        If Mid(txtURL.Text, 1, 7) = "http://" Then
            sFileName = sFileName & Mid(txtURL.Text, 8)
        ElseIf Mid(txtURL.Text, 1, 8) = "https://" Then
            sFileName = sFileName & Mid(txtURL.Text, 9)
        Else
            sFileName = sFileName & txtURL.Text
        End If
        If Mid(txtURL.Text, Len(txtURL.Text)) = "/" Then
            sFileName = Mid(sFileName, 1, Len(sFileName) - 1)
        End If
        sFileName = txtSaveDirectory.Text & Replace(Replace(Mid(sFileName, Len(txtSaveDirectory.Text) + 1), "/", "_"), ":", "_")
        If bFinished Then
            sFileName = sFileName & "-links.csv"
        Else
            sFileName = sFileName & "-part.csv"
        End If
        Dim csvSW As New StreamWriter(sFileName, False)
        csvSW.WriteLine(sgDomainID)
        csvSW.WriteLine("Put starting URL here, on second line - no HTML checking though!")
        Dim iLink As Integer
        For iLink = 1 To igTotalLinks
            csvSW.WriteLine(sgLinks(iLink))
        Next iLink
        csvSW.Close()
    End Sub

End Class
