Option Compare Text

Partial Friend Class SocSciBotMain
    Inherits System.Windows.Forms.Form

    Private Function s_ShortenLink(ByRef sLink As String) As String
        ' Removes http://www. or http:// from the start of sLink
        If InStr(sLink, "http://www.", CompareMethod.Text) = 1 Then
            s_ShortenLink = Mid(sLink, 11)
        ElseIf InStr(sLink, "http://", CompareMethod.Text) = 1 Then
            s_ShortenLink = Mid(sLink, 8)
        Else
            s_ShortenLink = sLink
        End If
    End Function

    ''' <summary>
    ''' Despite its name, this makes plain substring tests, not regular expressions, and all of them
    ''' ignore case. The first pattern found returns True. Patterns without slashes, such as
    ''' "archive" or "mirror", match anywhere in the link, host name included. The final "lib" test
    ''' applies only when the link as passed begins with "lib", so a link that still starts with a
    ''' scheme never meets it.
    ''' </summary>
    Private Function b_RegularExpressionsMatch(ByRef sExtraLink As String) As Boolean
        ' Test whether a link has a bad form according to a set of regular expressions
        ' V3.0.1

        ' Robots.txt protocol rules:-
        '
        '  Disallow:   /cgi-bin/ 
        '
        'These prevent all indexing robots from indexing any dynamically generated content in a cgi-bin directory, 
        'or at the site root. It also prevents indexing of files ending in .cgi, which has the additional effect of 
        'disallowing indexing of cgi scripts. Binary .dll files are treated in the same way.
        '
        ' Provides a random list of patterns that all seem to have something to do with making the 
        ' crawler crawl too deep into unusual dynamic content
        '
        ' 2.5.1 expanded the exclusions quite widely
        ' 2.5.4 made all comparisons not case sensitive

        ' Extra patterns added V3.0.1:-
        '
        ' wwwstats / webstats - web log analysis software, not much of interest to crawl

        If InStr(sExtraLink, "/cgi-bin/", CompareMethod.Text) > 0 Then
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, ".cgi", CompareMethod.Text) > 0 Then
            ' Exclude cgi files based on extension, not just if they sit in /cgi-bin/ folder.
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, ".dll", CompareMethod.Text) > 0 Then
            ' 2.6.1.9
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "archive", CompareMethod.Text) > 0 Then
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "/calendar/", CompareMethod.Text) > 0 Then
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "/component/", CompareMethod.Text) > 0 Then
            ' 3.0 for DSpace
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "/ftp/", CompareMethod.Text) > 0 Then
            ' 2.0.4 was just "ftp"
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "ftp.", CompareMethod.Text) > 0 Then
            ' 2.6.1.9 ftp. as subdomain
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "/handbook/", CompareMethod.Text) > 0 Then
            ' 2.4
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "hypermail", CompareMethod.Text) > 0 Then
            ' 2.4
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "javadoc", CompareMethod.Text) > 0 Then
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "java/doc", CompareMethod.Text) > 0 Then
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "/JDK1.", CompareMethod.Text) > 0 Then
            ' 2.4.0
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "/JDK/", CompareMethod.Text) > 0 Then
            ' 2.4.0
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "/JDK2.", CompareMethod.Text) > 0 Then
            ' 2.4.0
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "/manual/", CompareMethod.Text) > 0 Then
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "/manuals/", CompareMethod.Text) > 0 Then
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "mirror", CompareMethod.Text) > 0 Then
            ' 2.0
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "/parser.pl/", CompareMethod.Text) > 0 Then
            ' 2.4.1
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "pipermail", CompareMethod.Text) > 0 Then
            ' 2.4
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "/record=", CompareMethod.Text) > 0 Then
            ' 3.0.1
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "/roombooking/", CompareMethod.Text) > 0 Then
            ' 2.4.0
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "sashtml", CompareMethod.Text) > 0 Then
            ' 2.6.1.9
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "/search/", CompareMethod.Text) > 0 Then
            ' 3.0 for DSpace
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "/simplecalendar/", CompareMethod.Text) > 0 Then
            ' 2.6.0.7
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "sessionid", CompareMethod.Text) > 0 Then
            ' 3.0 KM4Dev
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "timetable", CompareMethod.Text) > 0 Then
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "twiki", CompareMethod.Text) > 0 Then
            ' 2.4
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "unixhelp", CompareMethod.Text) > 0 Then
            ' 2.4
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "wwwstats", CompareMethod.Text) > 0 Then
            ' 3.0.1
            b_RegularExpressionsMatch = True
        ElseIf InStr(sExtraLink, "webstats", CompareMethod.Text) > 0 Then
            ' 3.0.1
            b_RegularExpressionsMatch = True
        ElseIf Mid(sExtraLink, 1, 3) = "lib" And InStr(sExtraLink, "+", CompareMethod.Text) > 0 Then
            ' Latvian university, 3.0.1
            b_RegularExpressionsMatch = True
        Else
            b_RegularExpressionsMatch = False
        End If

    End Function

    ''' <summary>
    ''' True when one folder name appears at least three times in the path. With Option Compare Text
    ''' the comparison ignores case.
    ''' </summary>
    Private Function b_URLContainsThreeIdenticalFolderNamesInPath(ByRef sURL As String) As Boolean
        ' New version V2.5.1
        ' Tests whether a link contains three identical file path name, to catch not well behaved dynamic pages
        ' 2.4.1 started to crash with many URL with few path elements in them - 9/5/00 
        Dim iCount As Integer
        Dim iCountara As Integer
        Dim iCountarb As Integer
        Dim iBits As Integer

        ' Break the directory path in the URL into array, sBits.. (dir if it is there, whole URL minus http:// otherwise)
        Dim sBits() As String
        sBits = Split(sURL, "/", , CompareMethod.Text)
        iBits = UBound(sBits)

        ' At least three slashes are needed before any element can repeat three times. Shorter
        ' links return False at once.
        If iBits > 2 Then ' gt 2 because need at least two path elements, am not just checking on the file name

            ' Don't check the last element of the path itself - that's the filename, which can sometimes be repeated
            For iCountara = 1 To iBits - 3
                ' Starting elements run only from 1 to iBits - 3, so index 0 and the last three
                ' elements never begin a count. They are still counted as later copies.
                iCount = 0
                ' Compare all the other elements of the URL
                For iCountarb = iCountara + 1 To iBits
                    If sBits(iCountara) = sBits(iCountarb) Then
                        iCount = iCount + 1
                        ' A second later copy means three in total.
                        If iCount > 1 Then
                            Return True
                        End If
                    End If
                Next
            Next
        End If
        ' Sorted, all is well, no repeated folder names
        Return False
    End Function
    ''' <summary>
    ''' iCrawlNumber must be a valid first index into igDomainVersions and sgDomainVersion. The
    ''' quick test uses String.IndexOf, which Option Compare Text does not affect, so unlike the
    ''' InStr tests below it is case-sensitive. With more than one crawl, only the replica list is
    ''' consulted and txtSiteIdentifierString is not.
    ''' </summary>
    Private Function b_URLInCrawledWebSite(ByRef sLink As String, ByVal iCrawlNumber As Integer) As Boolean
        ' Returns true if it appears that the address is part of the website to be crawled 
        Dim iCount As Integer

        ' 2.5.3 made it look just for "/" not for "/" and "."
        ' 2.5.4 made searches case insensitive

        If chkCrawlURLsMachingSiteAnywhere.Checked = True AndAlso sLink.IndexOf(txtSiteIdentifierString.Text) >= 0 Then

            ' QUICK TEST 2.0 - if is anywhere within it
            Return True

        ElseIf igCrawls = 1 Then
            ' 1.3 - do not use replica domains option.. for non /~ websites
            If InStr(txtSiteIdentifierString.Text, "/", CompareMethod.Text) < 1 Then

                ' V2.5.4 fixed a major bug here that was including sites if path name matched, not just domain name path
                ' Tests that the IP address/domain name of the link is in the current crawled webspace:
                If InStr(Mid(sLink, 1, InStr(sLink, "/", CompareMethod.Text)), txtSiteIdentifierString.Text, CompareMethod.Text) Then
                    ' The text searched is the host up to and including the first slash:
                    ' "a.org/x/y" gives "a.org/". An identifier that appears only in the path
                    ' therefore does not count. A link with no slash yields an empty host, which
                    ' is why callers append a slash first.
                    Return True
                End If

                ' Only runs if any REPLICA DOMAIN NAMES are entered 
                If igDomainVersions(iCrawlNumber) > 1 Then

                    ' Goes through replica domain names testing if the link is part of the original (root) domain or any of the replicas 
                    For iCount = 1 To igDomainVersions(iCrawlNumber)

                        ' Extract the subdomain name path from the link 
                        If InStr(Mid(sLink, 1, InStr(sLink, "/", CompareMethod.Text)), sgDomainVersion(iCrawlNumber, iCount), CompareMethod.Text) Then
                            ' If the link is, return True 
                            Return True
                        End If
                    Next iCount
                End If

            Else
                ' The identifier has a path, so the whole link is searched. "a.org/~smith" matches
                ' ".a.org/~smith/p.html".
                If InStr(sLink, txtSiteIdentifierString.Text, CompareMethod.Text) Then
                    Return True
                End If

                ' V2.5.4 fixed bug maybe relating to only testing first item in list of replicas, and not testing against web property specific list
                If igDomainVersions(iCrawlNumber) > 1 OrElse igCrawls > 1 Then
                    For iCount = 1 To igDomainVersions(iCrawlNumber)
                        ' Each replica host is joined to the path part of the identifier. With the
                        ' identifier "a.org/~smith" and the replica "b.org", the text searched for
                        ' is "b.org/~smith".
                        If InStr(sLink, sgDomainVersion(iCrawlNumber, iCount) & Mid(txtSiteIdentifierString.Text, InStr(txtSiteIdentifierString.Text, "/", CompareMethod.Text)), CompareMethod.Text) Then
                            Return True
                        End If
                    Next iCount
                End If

            End If

        Else ' This is in case just one webspace is being crawled, but that has different directories in it (iGroups > 0)

            ' Used when more than one crawl is set up; each crawl's own replica list decides
            ' membership.
            For iCount = 1 To igDomainVersions(iCrawlNumber) 'Goes through replica domain names testing if the link is part of the original (root) domain or any of the replicas 
                ' Entries that carry a path must match anywhere in the link, path included.
                If InStr(sgDomainVersion(iCrawlNumber, iCount), "/", CompareMethod.Text) > 0 Then ' Must check all the bits, not just the domain name
                    If InStr(sLink, sgDomainVersion(iCrawlNumber, iCount), CompareMethod.Text) Then
                        Return True
                    End If
                Else ' Checks just the domain name, not whole path
                    ' Entries without a path are matched against the host part only, as above.
                    If InStr(Mid(sLink, 1, InStr(sLink, "/", CompareMethod.Text)), sgDomainVersion(iCrawlNumber, iCount), CompareMethod.Text) Then ' Extract the subdomain name path from the link 
                        Return True
                    End If
                End If
            Next iCount

        End If


        Return False
    End Function
    ''' <summary>
    ''' Unlike AddNewLinkToDownloadList, this applies no filter, no duplicate check and no
    ''' txtMaxURLs cap. The arrays must already have room for one more entry. sShortURL is ByRef, so
    ''' the caller's variable ends up holding the compressed form.
    ''' </summary>
    Private Sub AddToDownloadListWithoutChecking(ByRef sShortURL As String, Optional ByVal iCrawlNumber As Integer = 1)
        ' v 2.5
        ' Adds a link to the download list after ShortenLink.. and a link check sum.. , but without any tests (DO THESE THING FIRST!)

        ' NEW VERSION 2.3 no longer does the first 14 characters and last 7 characters check sum, 
        ' or contains check variable..

        ' Increase number of possible links by 1 (VERY IMPORTANT THIS LINE, OTHERWISE MAY KEEP ADDING SAME LINK TO LIST - 2.6.0 FIXED THIS)

        Dim fCheckDouble As Double
        Dim sShortURLa, sShortURLb As String


        ' Incremented before writing, so the first link lands at index 1.
        igTotalLinks = igTotalLinks + 1

        ' V2.6.1.9 fix. most compressed shortest version of link should be used for storage in case dynamic urls determine which files are crawled and both www.domain.com/index.html and /index.htmlare stored in the list..
        If Mid(sShortURL, 1, 1) = "." Then
            ' The alternate spelling toggles the leading dot: ".a.org/x" becomes "a.org/x", and
            ' "a.org/x" becomes ".a.org/x".
            sShortURLa = Mid(sShortURL, 2)
        Else
            sShortURLa = "." & sShortURL
        End If

        ' Compress.. before doing anything
        sShortURL = s_CompressShortURL(sShortURL)
        sShortURLa = s_CompressShortURL(sShortURLa)

        ' Use shortest version of the two urls with and without the .
        If Len(sShortURLa) < Len(sShortURL) Then
            ' Taking the shorter of the two means both spellings checksum the same text,
            ' "a.org/x", so a later dotted or undotted copy is caught as a duplicate.
            sShortURLb = sShortURLa
        Else
            sShortURLb = sShortURL
        End If

        ' Calculate a link check sum
        fCheckDouble = f_linkCheckSum(sShortURLb)

        ' Add it to the lists
        sgLinks(igTotalLinks) = sShortURL
        fgLinkCheck(igTotalLinks) = fCheckDouble
        igLinkCrawl(igTotalLinks) = iCrawlNumber
        ' Level 0 marks a starting link. Links found during the crawl carry their own depth.
        igLinkLevel(igTotalLinks) = 0
    End Sub

    Private Sub AddNewLinkToDownloadList(ByRef sExtraLink As String, ByVal iCrawlNumber As Integer, ByVal iLinkLevelForExtraLink As Integer, Optional ByVal bAddEvenIfNotInSite As Boolean = False)
        ' sExtraLink must be shortened link
        '
        ' Adds a link to the download list after ShortenLink.. and a link check sum..
        ' Deals with multiple versions of hostnames (replicated sites, shortened link names etc.)
        ' 		Always codes links to root domain names in the first instance
        '
        ' 2.5.2.1 fixes a bug where it would add a link when there is a replicate, but after having counted it as an outlink earlier
        '
        Dim iCount, iCountlinka As Integer
        Dim sDirectoryName As String
        Dim sRestOfDomainName As String
        Dim sRestOfDomainNamePage As String
        Dim sShortLink As String
        Dim sLinkPageNameShortner As String
        Dim sLinkPageName As String
        Dim fCheckDouble As Double
        ' Sized 0 to 10 and used from 1, so a crawl may have at most 10 domain versions on the
        ' replica path.
        Dim sComparisonLink(10) As String
        Dim sComparisonLinke(10) As String
        Dim sComparisonCheckSum(10) As Double
        Dim bTopURLisInComparisonList As Boolean

        ' 2.3.0, make sure it is not deeper than the max crawl depth that the user has set 
        If igMaxCrawlDepth >= 0 AndAlso iLinkLevelForExtraLink > CDbl(igMaxCrawlDepth) Then Exit Sub

        ' If the url contains a question mark, excludes it 
        If chkIgnoreQuestionMarkURLs.Checked = True AndAlso InStr(sExtraLink, "?", CompareMethod.Text) > 0 Then Exit Sub

        ' These pattern exclusions apply only while the checkbox is ticked.
        If chkUseRegularExpressionsForURLChecking.Checked = True Then
            ' NEW VERSION OF TWO ROBOTS.TXT CHECKS V2.5.1
            ' --- Robots.txt checks --- 
            If b_RegularExpressionsMatch(sExtraLink) = True Then Exit Sub ' Exit if fails a regular expression
        End If

        ' Excludes bulletin board URLs
        ' V3.0.7 now optional 
        If chkIgnoreBBS.Checked = True AndAlso (InStr(sExtraLink, "bbs.", CompareMethod.Text) > 0 OrElse InStr(sExtraLink, "wwwboard", CompareMethod.Text) > 0) Then Exit Sub

        ' Always applied, whatever the checkboxes say.
        If b_URLContainsThreeIdenticalFolderNamesInPath(sExtraLink) = True Then Exit Sub

        ' V2.3.0, shorten link
        sShortLink = s_ShortenLink(sExtraLink)

        ' Adds a slash to the domain name if it is missing
        If InStr(sShortLink, "/", CompareMethod.Text) = 0 Then sShortLink = sShortLink & "/" ' 2.5.1, was wrong way round

        ' Do not add javascript or weird links starting with file:///, HTTP:, or ":" to the ends of files or Telnet to the link list
        ' (a port number after the host, as in 127.0.0.1:8000/, is no scheme)
        If InStr(sShortLink, ":", CompareMethod.Text) > 0 AndAlso InStr(sShortLink, ":", CompareMethod.Text) < InStr(sShortLink, "/", CompareMethod.Text) AndAlso InStr(sShortLink, "https:", CompareMethod.Text) < 1 AndAlso Not IsNumeric(Mid(sShortLink, InStr(sShortLink, ":", CompareMethod.Text) + 1, 1)) Then
            Exit Sub
        End If

        ' --- Only adds link to list if it is in the current webspace ---
        If bAddEvenIfNotInSite = False Then bTopURLisInComparisonList = b_URLInCrawledWebSite(sShortLink, iCrawlNumber)

        ' Everything else falls to the outlink count in the Else branch. Outlinks get no duplicate
        ' check, so a link seen twice is counted twice.
        If bTopURLisInComparisonList = True Or bAddEvenIfNotInSite = True Then
            '1.3 Add new link onto download list always coded in root domain hostname
            '===== Rewrite the link with a root hostname and check if it is already in the list =====
            If igDomainVersions(iCrawlNumber) < 2 Then
                ' Otherwise, if there are no replica domain names convert the link into a root domain link and add to the list if not already in it

                ' V2.6.1.9 fix. most compressed shortest version of link should be used for storage in case dynamic urls determine which files are crawled and both www.domain.com/index.html and /index.htmlare stored in list
                If Mid(sShortLink, 1, 1) = "." Then
                    ' Toggle the leading dot, as in AddToDownloadListWithoutChecking, so both
                    ' spellings checksum alike.
                    sLinkPageName = Mid(sShortLink, 2)
                Else
                    sLinkPageName = "." & sShortLink
                End If

                ' Compress.. before doing anything
                sShortLink = s_CompressShortURL(sShortLink)
                sLinkPageName = s_CompressShortURL(sLinkPageName)

                ' Use shortest version of the two urls with and without the .
                If Len(sLinkPageName) < Len(sShortLink) Then
                    ' The shorter form is the one checksummed, which gives the same value for
                    ' ".a.org/x" and "a.org/x".
                    sLinkPageNameShortner = sLinkPageName
                Else
                    sLinkPageNameShortner = sShortLink
                End If

                'Creates checksum for link to be added 
                fCheckDouble = f_linkCheckSum(sLinkPageNameShortner)

                ' 1.3 Now checks that link is not already in the array
                For iCountlinka = 1 To igTotalLinks
                    ' The checksum acts only as a quick filter. A match counts as a duplicate only
                    ' if the stored text equals one of the two spellings, compared without case
                    ' under Option Compare Text.
                    If fCheckDouble = fgLinkCheck(iCountlinka) Then
                        If sShortLink = sgLinks(iCountlinka) Then Exit Sub
                        If sLinkPageName = sgLinks(iCountlinka) Then Exit Sub
                    End If
                Next iCountlinka

                'This sub increases igTotalLinks by 1 if it is added 
                AddLinkToDownloadList(sShortLink, fCheckDouble, iCrawlNumber, iLinkLevelForExtraLink)

            Else ' Does the root domain rewrite if there are replica domain names as well
                ' 2.6.1.3 fix. folder name should only be stripped from url if there is a folder in it..
                If InStr(sShortLink, "/", CompareMethod.Text) > 0 Then ' -- if there is a folder in it
                    ' Given a url with a folder in it, this is the root domain name
                    sRestOfDomainName = Mid(sShortLink, 1, InStr(sShortLink, "/", CompareMethod.Text) - 1)

                    ' 2.6.1.6 fix, strips out any port number, leaving just the domain name if this should happen to be present 
                    If InStr(sRestOfDomainName, ":", CompareMethod.Text) > 0 Then sRestOfDomainName = Mid(sRestOfDomainName, 1, InStr(sRestOfDomainName, ":", CompareMethod.Text) - 1)

                    ' Given a url with a folder in it, this is the page and directory names 
                    sDirectoryName = Mid(sShortLink, InStr(sShortLink, "/", CompareMethod.Text))
                Else ' otherwise the domain name without replica stuff is the url
                    sRestOfDomainName = sShortLink
                End If

                'Finds the bit of the subdomain name that is not part of the rest of the domain name 
                For iCount = 1 To igDomainVersions(iCrawlNumber)
                    If Len(sgDomainVersion(iCrawlNumber, iCount)) <= Len(sRestOfDomainName) Then
                        If sgDomainVersion(iCrawlNumber, iCount) = sRestOfDomainName Then
                            ' If a full match then the rest of the name equals nothing
                            sRestOfDomainNamePage = ""
                            Exit For
                        ElseIf Mid(sRestOfDomainName, Len(sRestOfDomainName) - Len(sgDomainVersion(iCrawlNumber, iCount)) + 1) = sgDomainVersion(iCrawlNumber, iCount) Then
                            ' If there is a match between the link and a subdomain name, then strip out the subdomain name from the link
                            If Mid(sRestOfDomainName, Len(sRestOfDomainName) - Len(sgDomainVersion(iCrawlNumber, iCount)), 1) = "." Then
                                sRestOfDomainNamePage = Mid(sRestOfDomainName, 1, Len(sRestOfDomainName) - Len(sgDomainVersion(iCrawlNumber, iCount)))
                                Exit For
                            End If
                        End If
                    End If
                Next

                ' iCount reaches count + 1 only when the loop ran out without Exit For, meaning
                ' the host ends with none of the replica names. Such links are logged and dropped.
                If iCount = igDomainVersions(iCrawlNumber) + 1 Then
                    ' added 2.4 u.ac.uk bug?
                    Debug.WriteLine("bizzare domain name in:" & sShortLink)
                    LogIssue("bizzare domain name/software error (not added to download list) in:" & sShortLink)
                    Exit Sub
                End If

                ' Create new URLs from the old one and the titles of each of the version of the original domain name 
                Dim bTestedNewURLsMatchAnyInComparisonList As Boolean
                bTestedNewURLsMatchAnyInComparisonList = False
                For iCount = 1 To igDomainVersions(iCrawlNumber)
                    sComparisonLink(iCount) = sRestOfDomainNamePage & sgDomainVersion(iCrawlNumber, iCount) & sDirectoryName
                    ' Flag if the original link is among the rewritten versions
                    If sComparisonLink(iCount) = sShortLink Then bTestedNewURLsMatchAnyInComparisonList = True


                    ' V2.6.1.9 fix. most compressed shortest version of link should be used for storage in case dynamic urls determine which files are crawled and both www.domain.com/index.html and /index.htmlare stored in list
                    If Mid(sComparisonLink(iCount), 1, 1) = "." Then
                        ' Each candidate also gets its dot-toggled spelling, so both can be
                        ' compared with the stored links below.
                        sComparisonLinke(iCount) = Mid(sComparisonLink(iCount), 2)
                    Else
                        sComparisonLinke(iCount) = "." & sComparisonLink(iCount)
                    End If

                    ' Compress.. before doing anything
                    sComparisonLink(iCount) = s_CompressShortURL(sComparisonLink(iCount))
                    sComparisonLinke(iCount) = s_CompressShortURL(sComparisonLinke(iCount))

                    ' Use shortest version of the two urls with and without the .
                    If Len(sComparisonLinke(iCount)) < Len(sComparisonLink(iCount)) Then
                        sLinkPageNameShortner = sComparisonLinke(iCount)
                    Else
                        sLinkPageNameShortner = sComparisonLink(iCount)
                    End If

                    ' Creates a check sum for the link 
                    sComparisonCheckSum(iCount) = f_linkCheckSum(sLinkPageNameShortner)

                Next iCount

                'Tests if the old link is not in the new list 
                If bTestedNewURLsMatchAnyInComparisonList = False Then
                    ' A mismatch is only reported in modal boxes. The link still goes through the
                    ' duplicate check and can be added.
                    MsgBox("Problem with standardisation of URL around domain name" & vbCrLf & vbCrLf & sShortLink & "<> Version 1: " & sComparisonLink(1), MsgBoxStyle.Critical)

                    For iCount = 2 To igDomainVersions(iCrawlNumber) : MsgBox(sShortLink & "<> Version " & Str(iCount) & ": " & sComparisonLink(iCount)) : Next iCount
                End If

                'Tests if any old link in list after new link before allowing the old link to be added 
                For iCountlinka = 1 To igTotalLinks
                    ' Links added on this path are stored with the version 1 checksum, so every
                    ' replica spelling of a page shares one value. A stored link whose checksum
                    ' equals any candidate's has its text compared against every candidate, in
                    ' both spellings.
                    bTopURLisInComparisonList = False
                    For iCount = 1 To igDomainVersions(iCrawlNumber)
                        If sComparisonCheckSum(iCount) = fgLinkCheck(iCountlinka) Then bTopURLisInComparisonList = True
                    Next iCount
                    If bTopURLisInComparisonList = True Then
                        For iCount = 1 To igDomainVersions(iCrawlNumber)
                            If sComparisonLink(iCount) = sgLinks(iCountlinka) Then Exit Sub
                            If sComparisonLinke(iCount) = sgLinks(iCountlinka) Then Exit Sub
                        Next iCount
                    End If
                Next iCountlinka

                'Adds old link that has all replicas in up to the link list 
                AddLinkToDownloadList(sShortLink, sComparisonCheckSum(1), iCrawlNumber, iLinkLevelForExtraLink)


            End If
        Else
            ' Link is outside the crawled site: count it as an outlink
            igOutlinks = igOutlinks + 1
        End If 'End of TopURLisInComparisonList test 
    End Sub

    ''' <summary>
    ''' The cap comes from Val(txtMaxURLs.Text), which reads leading digits, so non-numeric text
    ''' gives 0 and nothing is added. Links beyond the cap are dropped silently. The arrays must
    ''' hold at least as many entries as the cap allows.
    ''' </summary>
    Private Sub AddLinkToDownloadList(ByRef sLink As String, ByVal fLinkCheck As Double, ByVal iCrawlNumber As Integer, ByVal iLinkLevelForExtraLink As Integer)
        ' Adds the link to the download list, link check sum and increases downloads list by one

        If igTotalLinks < Val(txtMaxURLs.Text) Then ' Only adds URLs to list of of links to be downloaded if within range set by user
            'Increase TotalLinks counter by one 
            igTotalLinks = igTotalLinks + 1

            sgLinks(igTotalLinks) = s_CompressShortURL(sLink)
            fgLinkCheck(igTotalLinks) = fLinkCheck
            igLinkCrawl(igTotalLinks) = iCrawlNumber
            igLinkLevel(igTotalLinks) = iLinkLevelForExtraLink ' V2.3
        End If
    End Sub

    ''' <summary>
    ''' Shuffles positions iFirstLinkToShuffle to iLastLinkToShuffle in place. An empty range, where
    ''' last = first - 1, changes nothing.
    ''' </summary>
    Private Sub ShuffleLinks(ByVal iFirstLinkToShuffle As Integer, ByVal iLastLinkToShuffle As Integer)
        ' With big crawls, want to shuffle the order of links to be crawled so that no particular site is crawled in any particular order

        Dim iCount, iShuffle As Integer
        Dim fdummy As Double
        Dim sdummy As String
        Dim idummy As Integer
        Dim iShuffles As Integer
        Dim fRandNum() As Double
        Dim iShuffleIndex() As Integer

        ' Empty array to be used for randomization and sorting
        iShuffles = iLastLinkToShuffle - iFirstLinkToShuffle + 1
        ' Sized iShuffles + 1 so that slots 1 to iShuffles can be used; slot 0 stays empty.
        ReDim iShuffleIndex(iShuffles)
        ReDim fRandNum(iShuffles)

        ' V 2.4.1 randomly sort this list and link checks together - do not break up the pairs in this process 
        For iCount = 1 To iShuffles
            ' iFirstLinkToShuffle is normally 1, but in a multicrawl is 1020, 2000 etc. depending which is starting to be done.. 
            fRandNum(iCount) = Rnd()
            ' Slot number maps to absolute list position: a range starting at 1020 gives 1020,
            ' 1021, 1022 and so on.
            iShuffleIndex(iCount) = iCount + iFirstLinkToShuffle - 1
        Next iCount

        ' V2.5.1 bug
        ' V2.6 fix to make sort work!
        Call QuickSortNumbersWithNumbers(fRandNum, iShuffleIndex, 1, iShuffles)

        ' Sort the other links based on the random order generated for the link checksums..

        For iCount = iFirstLinkToShuffle To iLastLinkToShuffle
            ' Each step swaps two entries, so the result is always a reordering of the same links,
            ' with none lost or copied.
            iShuffle = iShuffleIndex(iCount - iFirstLinkToShuffle + 1)
            If Not iCount = iShuffle Then
                ' links
                sdummy = sgLinks(iCount)
                sgLinks(iCount) = sgLinks(iShuffle)
                sgLinks(iShuffle) = sdummy
                ' link check sums
                fdummy = fgLinkCheck(iCount)
                fgLinkCheck(iCount) = fgLinkCheck(iShuffle)
                fgLinkCheck(iShuffle) = fdummy
                ' web crawls
                idummy = igLinkCrawl(iCount)
                igLinkCrawl(iCount) = igLinkCrawl(iShuffle)
                igLinkCrawl(iShuffle) = idummy
                ' link level
                idummy = igLinkLevel(iCount)
                igLinkLevel(iCount) = igLinkLevel(iShuffle)
                igLinkLevel(iShuffle) = idummy
            End If
        Next iCount

    End Sub

    ''' <summary>
    ''' The notice is sent only when robots.txt is obeyed. Sites whose URL contains either excluded
    ''' string get no notice, and that match ignores case.
    ''' </summary>
    Private Sub EmailWebmasterNoNotifyOfCrawl()
        ' 1.3 Sub to email webmaster that their site has been crawled.
        'Do not email owners of university sites or a supervisor
        If (bgIgnoreRobotsTxt = False) Then

            If InStr(txtURL.Text, "666", CompareMethod.Text) < 1 AndAlso InStr(txtURL.Text, "university.example", CompareMethod.Text) < 1 Then

                Dim sGuessEmailAddress9 As String
                ' 2.1 fixed serious bugs to autoemail and changed notification wording

                'Downloads this file (containing information about senders email and message) and links to file containing the webmaster email of the site to be downloaded)
                sGuessEmailAddress9 = "http://www.notify.university.example/~crawler/cgi/robot_notification_email.cgi?from=" & zPARSEURL.s_URLEncode(sgEmailAddress) & "&to=" & zPARSEURL.s_URLEncode(s_WebMasterEmail(txtSiteIdentifierString.Text)) & "&subject=Robot+crawling%21&message=" & zPARSEURL.s_URLEncode("My web crawler is about to crawl your site. It obeys the robots.txt protocol. Please email me if you would prefer it not to crawl your site or would like more information about the crawl. ") & zPARSEURL.s_URLEncode(sgEmailMessage)
                WebDownload.Download(sGuessEmailAddress9)

                ' Any "Error" in httpClass.sgHTML, in any case, shows the message and then End
                ' stops the whole program at once.
                If InStr(httpClass.sgHTML, "Error", CompareMethod.Text) > 0 Then
                    MsgBox("Your copy of SocSciBot has been disabled because of complaints about its use, because our checking program is not working, or for other reasons. If you think this is a mistake, please contact the creator.")
                    End
                End If
            End If
        End If
    End Sub


End Class
