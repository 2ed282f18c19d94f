Option Compare Text
Module modLfpDomainNames
    ' modLinkFilePaths_DomainNames:
    ' the other modLinkFilePaths files are "safe" in that they can be run again after a crash or pauuse
    ' this one reloads saved lists of data:
    ' FIXED CONSTANTS AND VARIABLES
    '
    ' FILE STRUCTURE PATHS AND NAMES
    Public Const FIXED_MAX_LINKS_OVERALL As Integer = 1000000
    Public Const RESTRICTED_MODE As Boolean = False
    Public MAX_LINKS_FOR_SINGLE_CRAWL As Integer = 900000


    ''' <summary>
    ''' These values match the names given by s_NameADM.
    ''' </summary>
    Public Const ADM_SITE As Short = 0
    Public Const ADM_FILE As Short = 1
    Public Const ADM_DIR As Short = 2
    Public Const ADM_DOM As Short = 3
    Public sgProjectLinkFileFolderAndPath As String
    Public sgSubProjectLinkFileFolderAndPath As String
    Public sgSubProjectAndOptionsLinkFileFolderAndPath As String
    Public sgSubProjectAndOptionsAndADMLinkFileFolderAndPath As String

    Public sgProjectMainInfoFolderAndPath As String
    Public sgSubProjectInfoFolderAndPath As String
    Public sgSubProjectAndOptionsInfoFolderAndPath As String
    Public sgSubProjectAndOptionsAndADMInfoFolderAndPath As String

    Public sgBannedListFileNameAndPath As String
    Public sgDomainNamesFileNameAndPath As String

    Public sgProjectDirectory As String
    Public sgProjectName As String
    Public bgWritableProjectDirectory As Boolean
    Public sgSubProjectDirectory As String
    Public igADMSelected As Integer
    Public bgIncludeSiteSelfLinks As Boolean
    Public bgIncludeKnownIntersiteLinks As Boolean
    Public bgIncludeUnknownIntersiteLinks As Boolean
    Public bgIgnoreSiteHomePages As Boolean

    Public sgProcessedProjectLinkStructureData As String ' file name, same as project name

    ' VARIABLES
    Public Const Ini_FileName As String = "SocSciBot.ini"

    ' PROGRAM LOCATION AND CONFIGURATION CONSTANTS
    Public sgProgramLocation As String ' root program file installation folder
    Public sgCrawlerDataFolder As String
    Public sgPajekLocation As String
    Public sgExcelLocation As String

    ' SITE AND CRAWL VARIABLES
    Public Const MAX_CRAWLS As Integer = 50000
    Public Const MAX_SITES As Short = 1000
    Private Const MAX_DOMAINS As Short = 5
    ''' <summary>
    ''' Site rows 1..igSites hold columns 1..igSiteDomains(i), with column 1 the main domain. The
    ''' declared bounds allow 1000 sites and 5 domains, and row and column 0 are never loaded.
    ''' sgDotDomainNames holds each name with a leading dot for suffix tests.
    ''' </summary>
    Public sgDomainNames(MAX_SITES, MAX_DOMAINS) As String ' array containing the domain names
    Public sgDotDomainNames(MAX_SITES, MAX_DOMAINS) As String ' array containing the domain names with dot

    ' site properties
    Public bgDomainContainsSlash(MAX_SITES) As Boolean 'if true, need to check before each "."
    Public igSiteDomains(MAX_SITES) As Integer ' number of domains for this site
    Public fgSiteRAE(MAX_SITES) As Single ' loaded from project.uni file
    Public fgSiteStaff(MAX_SITES) As Single ' ditto
    Public sgSiteName(MAX_SITES) As String 'name of a site for display purposes
    Public sgDotSiteName(MAX_SITES) As String 'sitename with "."at start
    Public bgSiteNameContainsSlash(MAX_SITES) As Boolean 'flag to show sitename contains "/" to specify area
    Public igSites As Integer
    Public igCurrentSite As Integer
    Public sgCurrentArea As String 'string representing current area limitations on the crawl
    Public bgDuplicateDomainNamesExist As Boolean = False
    Public bgChopURLsAtHash As Boolean = True
    Public igLastURL_Site As Integer
    Public sgBingBottomPageDisclaimer As String = ""
    Public Const vbLinkUnknown As Short = 0
    Public Const vbWithHashEmptyUnrecognised As Short = 1
    Public igDuplicatDomainNamesList() As Integer
    Public igDuplicateDomainNamesListCount As Integer
    Public igDuplicateDomainNamesListMax As Integer
    Public igDuplicateDomainNamesStart() As Integer
    Public igDuplicateDomainNamesEnd() As Integer

    '''''''''' uses first part of each sitename and not full sitename...
    Public Sub ListDuplicateFirstSiteNames()
        'note, please also call this sub when new site names are loaded and when site names are updated
        '
        Dim i, h As Integer
        ' The tables are rebuilt on every call, so names loaded afterwards are reflected.
        bgDuplicateDomainNamesExist = False
        igDuplicateDomainNamesListCount = 0
        If igDuplicateDomainNamesListMax = 0 Then
            igDuplicateDomainNamesListMax = 500
            ReDim igDuplicatDomainNamesList(igDuplicateDomainNamesListMax)
        End If
        ReDim igDuplicateDomainNamesStart(igSites)
        ReDim igDuplicateDomainNamesEnd(igSites)
        ' All h are scanned for one i before i moves on, so each site's entries are contiguous and
        ' Start(i)..End(i) covers exactly them. Start(i) = 0 means the site has none, and list
        ' slot 0 is never written.
        For i = 1 To igSites
            For h = 1 To igSites
                If i <> h Then
                    ' h is listed under i when h's main domain contains i's main domain anywhere,
                    ' e.g. i = "a.uk" and h = "abc.a.uk". IndexOf is case-sensitive and ignores
                    ' Option Compare Text. Names from LoadDomainNames are lowercased.
                    If sgDomainNames(h, 1).IndexOf(sgDomainNames(i, 1)) >= 0 Then
                        igDuplicateDomainNamesListCount += 1
                        ' The list doubles when the count reaches its bound, before the write, so
                        ' the index written never passes the upper bound.
                        If igDuplicateDomainNamesListCount >= igDuplicateDomainNamesListMax Then
                            igDuplicateDomainNamesListMax *= 2
                            ReDim Preserve igDuplicatDomainNamesList(igDuplicateDomainNamesListMax)
                        End If
                        igDuplicatDomainNamesList(igDuplicateDomainNamesListCount) = h
                        If igDuplicateDomainNamesStart(i) = 0 Then igDuplicateDomainNamesStart(i) = igDuplicateDomainNamesListCount
                        igDuplicateDomainNamesEnd(i) = igDuplicateDomainNamesListCount
                        bgDuplicateDomainNamesExist = True
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Tries iExpectedSite first, then the first other site whose main domain occurs anywhere in
    ''' sURL, and refines that site through its duplicate list. Returns 0 when no main domain
    ''' occurs. ListDuplicateFirstSiteNames must have run first, since it sizes the Start and End
    ''' arrays.
    ''' </summary>
    Public Function i_FindBestMatchingFirstSiteNamePickingLongestWhenDuplicate(ByRef sURL As String, ByRef iExpectedSite As Integer) As Integer
        Dim i As Integer
        If iExpectedSite > 0 AndAlso sURL.IndexOf(sgDomainNames(iExpectedSite, 1)) >= 0 Then
            Return i_GetBestMatchingDuplicateSite(sURL, iExpectedSite)
        Else
            For i = 1 To igSites
                If i <> iExpectedSite AndAlso sURL.IndexOf(sgDomainNames(i, 1)) >= 0 Then
                    Return i_GetBestMatchingDuplicateSite(sURL, i)
                End If
            Next
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Returns the first entry in list order that also occurs in sURL, or else the matched site
    ''' itself. Every listed name contains the matched name, so a hit there is the more specific
    ''' site.
    ''' </summary>
    Private Function i_GetBestMatchingDuplicateSite(ByRef sURL As String, ByVal iMatchingSite As Integer) As Integer
        Dim i As Integer
        If igDuplicateDomainNamesStart(iMatchingSite) = 0 Then
            Return iMatchingSite
        End If
        For i = igDuplicateDomainNamesStart(iMatchingSite) To igDuplicateDomainNamesEnd(iMatchingSite)
            If sURL.IndexOf(sgDomainNames(igDuplicatDomainNamesList(i), 1)) >= 0 Then
                Return igDuplicatDomainNamesList(i)
            End If
        Next
        Return iMatchingSite
    End Function

    ''' <summary>
    ''' Each non-blank line is one site: tab-separated domains, lowercased, with the first as the
    ''' main domain. igSites restarts at 0 but the arrays are not cleared, so rows past the new
    ''' count keep their old values.
    ''' </summary>
    Public Sub LoadDomainNames(Optional ByRef sDomainsFileNameAndPath As String = "")
        On Error GoTo LoadDomainNames_Error

        Dim iNewTab, iOldTab As Integer
        Dim sInputLine As String
        Dim sr As IO.StreamReader
        igSites = 0
        If sDomainsFileNameAndPath = "" Then sDomainsFileNameAndPath = sgDomainNamesFileNameAndPath
        ' ok, do actual load
        sr = New IO.StreamReader(sDomainsFileNameAndPath)
        ' change 2015-02-18: should not have a header in domain_names files...
        sInputLine = sr.ReadLine
        While sInputLine IsNot Nothing
            If sInputLine <> "" Then
                sInputLine = LCase(sInputLine)
                igSites += 1
                igSiteDomains(igSites) = 0
                bgDomainContainsSlash(igSites) = False ' This domain does not have a slash
                iOldTab = 0
                Do While iOldTab >= 0
                    iNewTab = InStr(iOldTab + 1, sInputLine, vbTab)

                    igSiteDomains(igSites) += 1
                    If iNewTab > 0 Then
                        sgDomainNames(igSites, igSiteDomains(igSites)) = Mid(sInputLine, iOldTab + 1, iNewTab - iOldTab - 1)
                    Else
                        iNewTab = -1
                        sgDomainNames(igSites, igSiteDomains(igSites)) = Mid(sInputLine, iOldTab + 1)
                    End If

                    ' A slash in any of the site's domains switches the whole site to substring
                    ' matching instead of suffix matching.
                    If InStr(sgDomainNames(igSites, igSiteDomains(igSites)), "/") Then
                        bgDomainContainsSlash(igSites) = True
                    End If
                    sgDotDomainNames(igSites, igSiteDomains(igSites)) = "." & sgDomainNames(igSites, igSiteDomains(igSites))
                    ' An empty field is not counted, so the next field overwrites its slot: "a.uk
                    ' TAB TAB b.uk" gives two domains. A trailing empty field leaves "" and "." in
                    ' a slot beyond the count.
                    If sgDomainNames(igSites, igSiteDomains(igSites)) = "" Then igSiteDomains(igSites) = igSiteDomains(igSites) - 1
                    iOldTab = iNewTab
                Loop
            End If
            sInputLine = sr.ReadLine
        End While
        sr.Close()
        Exit Sub
' Every run-time error lands here, including a site index past MAX_SITES or a sixth domain on a
' line. End then stops the whole program.
LoadDomainNames_Error:
        MsgBox("File " & sDomainsFileNameAndPath & " could not be found? Please start again - use a blank file if you do not have one." & vbCrLf & Err.Description)
        End
    End Sub
    Public Sub LoadSiteNames(Optional ByRef sDomainsFileNameAndPath As String = "")
        ' silently do nothing if file not found
        Dim iSite As Integer
        Dim sInputLine, sSiteName, sDomainName As String
        Dim sr As IO.StreamReader

        ' The default is site_names.txt beside the domain names file. If that path lacks
        ' "\domain_names.txt", InStr gives 0 and the bare name "site_names.txt" is used, relative
        ' to the current directory.
        If sDomainsFileNameAndPath = "" Then sDomainsFileNameAndPath = Left(sgDomainNamesFileNameAndPath, InStr(sgDomainNamesFileNameAndPath, "\domain_names.txt")) & "site_names.txt"
        If Not IO.File.Exists(sDomainsFileNameAndPath) Then
            Exit Sub
        End If
        ' ok, do actual load
        sr = New IO.StreamReader(sDomainsFileNameAndPath)
        sInputLine = sr.ReadLine
        While sInputLine IsNot Nothing
            ' Lines are "main domain TAB display name". Only the first tab splits the line, and
            ' lines with no tab are skipped. Matching ignores case under Option Compare Text.
            If InStr(sInputLine, vbTab) > 0 Then
                sDomainName = Left(sInputLine, InStr(sInputLine, vbTab) - 1)
                sSiteName = Mid(sInputLine, InStr(sInputLine, vbTab) + 1)
                For iSite = 1 To igSites
                    If sDomainName = sgDomainNames(iSite, 1) Then
                        sgSiteName(iSite) = sSiteName
                        ' A name with a slash is matched as a substring of the URL, so
                        ' sgDotSiteName is left as it was.
                        If InStr(sSiteName, "/") > 0 Then
                            bgSiteNameContainsSlash(iSite) = True
                        Else
                            bgSiteNameContainsSlash(iSite) = False
                            ' A leading dot is removed from the display name and kept in
                            ' sgDotSiteName; without one it is added there, so "abc.ac.uk" gives
                            ' ".abc.ac.uk".
                            If Left(sSiteName, 1) = "." Then
                                sgSiteName(iSite) = Mid(sSiteName, 2)
                                sgDotSiteName(iSite) = sSiteName
                            Else
                                sgDotSiteName(iSite) = "." & sSiteName
                            End If
                        End If
                        ' Setting iSite to 0 marks a match. If the loop runs out instead, iSite is
                        ' igSites + 1, which also happens when no sites are loaded, and the
                        ' message below fires. A later line for the same domain overwrites an
                        ' earlier one.
                        iSite = 0
                        Exit For
                    End If
                Next
                If iSite > 0 Then
                    MsgBox("Error! Site " & sDomainName & " from " & sDomainsFileNameAndPath & " not found in domain_names.txt")
                End If
            End If
            sInputLine = sr.ReadLine
        End While
        sr.Close()
    End Sub
    Public Function s_Domain(ByRef sPartialURL As String) As String
        ' what does this do to a URL with a username? ...in this case sends back the username - used???!!!
        Dim sDomainLoc As String
        ' strips out http://www. and http:// and returns the server as is, short of a ":" and anything thereafter.
        If Len(sPartialURL) > 11 Then
            If Left(sPartialURL, 11) = "http://www." Then
                If InStr(12, sPartialURL, "/") > 0 Then
                    sDomainLoc = Mid(sPartialURL, 11, InStr(12, sPartialURL, "/") - 11)
                Else
                    sDomainLoc = Mid(sPartialURL, 11)
                End If
                ' In the www form any colon ends the host, whatever follows it.
                If InStr(sDomainLoc, ":") > 0 Then
                    s_Domain = Left(sDomainLoc, InStr(sDomainLoc, ":") - 1)
                Else
                    s_Domain = sDomainLoc
                End If
                Exit Function
            End If
        End If
        If Len(sPartialURL) > 7 Then
            If Left(sPartialURL, 7) = "http://" Then
                If InStr(8, sPartialURL, "/") > 0 Then
                    sDomainLoc = Mid(sPartialURL, 8, InStr(8, sPartialURL, "/") - 8)
                Else
                    sDomainLoc = Mid(sPartialURL, 8)
                End If
                If InStr(sDomainLoc, ":") > 0 Then
                    ' A colon counts as a port only when at most four characters follow it, so
                    ' "abc.ac.uk:8080" gives "abc.ac.uk". Otherwise the text after the colon is
                    ' returned, so "x:abc.ac.uk" gives "abc.ac.uk".
                    If InStr(sDomainLoc, ":") >= Len(sDomainLoc) - 4 Then
                        s_Domain = Left(sDomainLoc, InStr(sDomainLoc, ":") - 1)
                    Else
                        s_Domain = Mid(sDomainLoc, InStr(sDomainLoc, ":") + 1)
                    End If
                Else
                    s_Domain = sDomainLoc
                End If
                Exit Function
            End If
        End If
        If InStr(sPartialURL, "/") > 0 Then
            sDomainLoc = Left(sPartialURL, InStr(sPartialURL, "/") - 1)
        Else
            sDomainLoc = sPartialURL
        End If
        If InStr(sDomainLoc, ":") > 0 Then
            If InStr(sDomainLoc, ":") >= Len(sDomainLoc) - 4 Then
                s_Domain = Left(sDomainLoc, InStr(sDomainLoc, ":") - 1)
            Else
                s_Domain = Mid(sDomainLoc, InStr(sDomainLoc, ":") + 1)
            End If
        Else
            s_Domain = sDomainLoc
        End If
    End Function
    ''' <summary>
    ''' Returns the site a short URL belongs to, or 0. The current site is tried first. When it has
    ''' a display name and bCurrentSiteOnly is False, only that name is tried for it, and its domain
    ''' list is skipped both here and in the loop below.
    ''' </summary>
    Public Function i_IdentifyTargetSite(ByRef sShortURL As String, Optional ByRef bCurrentSiteOnly As Boolean = False) As Integer
        ' should never pass a target site number
        ' will ignore any www.s when matching arguments are sitenames or the domain name without the www
        Dim iidot, i As Integer
        Dim sDomain As String
        sDomain = s_Domain(sShortURL)
        Dim iiDomain, iiSite As Integer
        If sgSiteName(igCurrentSite) <> "" And Not bCurrentSiteOnly Then
            ' Names with a slash are matched as substrings of the whole short URL, not of the
            ' host.
            If bgSiteNameContainsSlash(igCurrentSite) Then
                ' compare the entire site name against the URL
                If InStr(sShortURL, sgSiteName(igCurrentSite)) > 0 Then
                    Return igCurrentSite
                End If
            Else
                iidot = InStr(sDomain, sgDotSiteName(igCurrentSite)) ' should be "." - find domain name prefixed by "." in URL domain
                If iidot > 0 Then
                    ' Suffix test: the dotted name must end exactly at the end of the host.
                    ' ".abc.ac.uk" (10 characters) found at 2 in "x.abc.ac.uk" (11) gives 2 + 10 =
                    ' 12 = 11 + 1. InStr looks at the first occurrence only.
                    If iidot + Len(sgDotSiteName(igCurrentSite)) = Len(sDomain) + 1 Then
                        Return igCurrentSite
                    End If
                Else
                    ' Reached only when the dotted name is absent, so a host equal to the bare
                    ' name still matches.
                    If sDomain = sgSiteName(igCurrentSite) Then
                        Return igCurrentSite
                    End If
                End If
            End If
        Else
            If bgDomainContainsSlash(igCurrentSite) Then
                ' compare the entire domain name against the URL
                If InStr(sShortURL, sgDomainNames(igCurrentSite, 1)) > 0 Then
                    Return igCurrentSite
                End If
            Else
                For iiDomain = 1 To igSiteDomains(igCurrentSite)
                    iidot = InStr(sDomain, sgDotDomainNames(igCurrentSite, iiDomain)) ' should be "." - find domain name prefixed by "." in URL domain
                    If iidot > 0 Then
                        If iidot + Len(sgDotDomainNames(igCurrentSite, iiDomain)) = Len(sDomain) + 1 Then
                            Return igCurrentSite
                        End If
                    Else
                        If sDomain = sgDomainNames(igCurrentSite, iiDomain) Then
                            Return igCurrentSite
                        End If
                    End If
                Next
            End If
        End If
        'not our current site, so find some other site...
        If bCurrentSiteOnly Then Exit Function
        ' With an area set, a host that does not contain it matches no other site.
        If sgCurrentArea <> "" Then
            If InStr(sDomain, sgCurrentArea) < 1 Then
                ' does not contain current area string
                Exit Function
            End If
        End If
        For iiSite = 1 To igSites
            If iiSite <> igCurrentSite Then ' no point checking the current site - would have been done above
                If bgDomainContainsSlash(iiSite) Then
                    ' compare the entire domain name against the URL
                    If InStr(sShortURL, sgDomainNames(iiSite, 1)) > 0 Then
                        Return iiSite
                    End If
                Else
                    For i = 1 To igSiteDomains(iiSite)
                        iidot = InStr(sDomain, sgDotDomainNames(iiSite, i)) ' should be "." - find domain name prefixed by "." in URL domain
                        If iidot > 0 Then
                            If iidot + Len(sgDotDomainNames(iiSite, i)) = Len(sDomain) + 1 Then
                                Return iiSite
                            End If
                        Else
                            If sDomain = sgDomainNames(iiSite, i) Then
                                Return iiSite
                            End If
                        End If
                    Next i
                End If
            End If
        Next iiSite
    End Function
    ''' <summary>
    ''' For a URL of iSite, rewrites alias domains to the main domain and keeps the path from the
    ''' first "/". Returns the input for site 0 or slash sites, and "" when iSite is known but none
    ''' of its domains fits.
    ''' </summary>
    Public Function s_StandardiseSiteLeavePathAlone(ByRef sPartialURL As String, ByRef iSite As Integer) As String
        ' replaces leading www in domain name with "." then ignores the domain.
        ' if domain starts with ".", this is ignored in the comparision
        '
        ' simplify site string to remove useless information like "www." for a given site
        ' if URL does not have "/" in it, will report back as the first domain name (for now)
        ' This will need to have a check for siteNameByPath = false to take the first name
        ' otherwise will try to use the site string from siteNames.txt
        '
        'also need to think about whether just "." at the start of the domain is enough - consider does "abc.ac.uk" need ach as soon as ac.uk?
        ' should the checking begin with InStr(sPartialURL, "." & domainname) and then go until "/" or EOL; there must be more than a dot before domain name
        Dim i, iDot As Integer
        Dim sToBeStandardisedDomain, sSubstitutePath As String
        '
        If iSite = 0 Then
            ' don't know site
            Return sPartialURL
        End If
        If bgDomainContainsSlash(iSite) Then
            ' do not purge the leading "." just compare against the whole string
            Return sPartialURL
        End If
        Dim iSlash As Integer
        iSlash = InStr(sPartialURL, "/")
        ' With no slash, sSubstitutePath stays Nothing, which & joins as empty text.
        If iSlash > 0 Then
            sToBeStandardisedDomain = Left(sPartialURL, iSlash - 1)
            sSubstitutePath = Mid(sPartialURL, iSlash)
        Else
            sToBeStandardisedDomain = sPartialURL
        End If
        ' need to lose the leading "." before comparing with parameter sites
        If Left(sToBeStandardisedDomain, 1) = "." Then
            ' taken away "www." but not just "."s generally
            sToBeStandardisedDomain = Mid(sToBeStandardisedDomain, 2)
        End If
        Dim iLenDomain, iLenLeft As Integer
        iLenDomain = Len(sToBeStandardisedDomain)
        iLenLeft = Len(sgDomainNames(iSite, 1))
        ' Prefix match on the main domain. A host exactly one character longer is cut back to the
        ' main domain, e.g. "abc.ac.uk." gives "abc.ac.uk"; any other length is returned as it is.
        If iLenDomain >= iLenLeft Then
            ' take out full domain name
            If sgDomainNames(iSite, 1) = Left(sToBeStandardisedDomain, iLenLeft) Then
                ' This is exactly the same as the main standard domain name for the site
                If iLenDomain = iLenLeft + 1 Then
                    ' as above but may have ended with a "." not after www or "/"
                    Return sgDomainNames(iSite, 1) & sSubstitutePath
                Else
                    ' assuming the domain contains a "." on the end and no subdomains
                    ' if we continue on then it is as if the domain name is "aaaa.uk" and sPartialURL is "http://aaaa.uk.com/index.html" the "." matches...
                    ' if it is not the first domain name but contains the string ".* ? if it
                    Return sToBeStandardisedDomain & sSubstitutePath
                End If
            End If
        End If
        ' swap for the default domain name for the site ="a.uk" ="abc.a.uk"
        iDot = InStr(sToBeStandardisedDomain, sgDotDomainNames(iSite, 1))
        ' A host holding the dotted main domain, such as "lib.abc.ac.uk", is already standard.
        If iDot > 0 Then
            Return sToBeStandardisedDomain & sSubstitutePath
        End If
        For i = 2 To igSiteDomains(iSite)
            iLenLeft = Len(sgDomainNames(iSite, i))
            If iLenDomain >= iLenLeft Then
                ' A host that starts with an alias becomes the main domain plus the path, and the
                ' rest of the host is dropped.
                If sgDomainNames(iSite, i) = Left(sToBeStandardisedDomain, iLenLeft) Then
                    ' may have ended sDomainName = "." after removal of www.
                    Return sgDomainNames(iSite, 1) & sSubstitutePath
                End If
            End If
            iDot = InStr(sToBeStandardisedDomain, sgDotDomainNames(iSite, i))
            If iDot > 0 Then
                ' An alias inside the host keeps only what precedes it and puts the main domain in
                ' its place. With main "abc.ac.uk" and alias "abc.com", "lib.abc.com/x" gives
                ' "lib.abc.ac.uk/x". Anything after the alias in the host is dropped.
                Return Left(sToBeStandardisedDomain, iDot - 1) & sgDotDomainNames(iSite, 1) & sSubstitutePath
            End If
        Next i
        ' for some reason no domains matched
        Return ""
    End Function
    Public Function s_ChopFileName(ByRef sPartialURL As String) As String
        ' not currently called by anything - also not defined properly. removes slash and short file name from tail of domain
        Dim iFirst As Integer
        Dim iPos As Integer
        Dim iLast As Integer
        iFirst = InStr(sPartialURL, "/")
        If iFirst = 0 Then
            Return sPartialURL
        End If
        iLast = Len(sPartialURL)
        For iPos = iLast To iFirst Step -1
            If Mid(sPartialURL, iPos, 1) = "/" Then
                Return Left(sPartialURL, iPos - 1)
            End If
        Next iPos
        Return Left(sPartialURL, iFirst - 1)
    End Function
    ''' <summary>
    ''' Returns the text before the last "/", e.g. "abc.ac.uk/dir/page.html" gives "abc.ac.uk/dir".
    ''' Input with no slash comes back unchanged.
    ''' </summary>
    Public Function s_DirectoryDocument(ByRef sPartialURL As String, ByRef iSiteURLisFrom As Integer) As String
        '
        'The most extreme form of short URL
        ' assumes that the relative/partial URL has a file name in it that we remove and return the directory in a short URL
        '  V.1.2 fixes problem of URLs with no files listed
        ' then returns the letters between the last "/" and before the file name
        Dim i, iStart As Integer
        Static bGiveMessage As Boolean = True
        iStart = InStrRev(sPartialURL, "/")
        If iStart = 0 Then
            ' no slash so return URL as is
            Return sPartialURL
        End If
        If iSiteURLisFrom > 0 Then
            If bgDomainContainsSlash(iSiteURLisFrom) Then
                ' find end of site name
                i = InStr(sPartialURL, sgDomainNames(iSiteURLisFrom, 1))
                If i < 1 Then
                    ' Once the user answers No, the Static flag silences this message for the rest
                    ' of the run. "" is returned either way.
                    If bGiveMessage Then
                        If MsgBox("Non-fatal error possibly caused by page redirections! Can't find site " & sgDomainNames(iSiteURLisFrom, 1) & " in URL " & sPartialURL & vbCrLf & "Show this message again?", vbYesNo, "s_DirectoryDocument") = vbNo Then bGiveMessage = False
                    End If
                    Return "" ' should never happen in theory unless some script called the wrong site number for the URL
                Else
                    i += Len(sgDomainNames(iSiteURLisFrom, 1))
                    ' For a slash site the cut never falls inside the site name. With site
                    ' "abc.ac.uk/dept", the input "abc.ac.uk/dept" comes back whole, because the
                    ' name ends at 14 and the cut moves to 15.
                    If iStart < i Then iStart = i ' if the slash is in the site name - move on
                End If
            End If
        End If
        Return Left(sPartialURL, iStart - 1)
    End Function
    Public Function s_CanonicalRootDomainName(ByRef sDomain As String) As String
        ' If it is an ac.uk, gov.au, co.uk or .ac.xx (or another (two) SLDs preceeding the TLD) 
        ' then expect a type of SLD and preceeding numbers of domains
        ' so count all the dots, if it has two dots assume that no SLD type is at start
        ' if three then should have an SLD and take the last three domains, else just the last two
        Dim i, iCanonicals As Integer
        If InStr(sDomain, ":") > 0 Then
            sDomain = Left(sDomain, InStr(sDomain, ":") - 1)
        End If
        ' Find out if we have an SLD type domain
        For i = Len(sDomain) To 1 Step -1
            If Mid(sDomain, i, 1) = "." Then
                iCanonicals += 1
                If iCanonicals = 3 Then
                    Return Mid(sDomain, i + 1) ' give the last three domains as the standard domain
                End If
            End If
        Next i
        Return sDomain
    End Function
    ''' <summary>
    ''' A known site gives its main domain. Otherwise sPartialURL is ByRef and loses everything from
    ''' its first colon in the caller as well, even a colon in the path. Nothing is cut at "/", and
    ''' one leading dot is removed.
    ''' </summary>
    Public Function s_CanonicalRootSite(ByRef sPartialURL As String, ByRef iSite As Integer) As String
        ' A function by which to find the top-level or root domains
        ' looks to find whether the domain is an ac.uk, gov.au, co.uk or .ac.xx (or another (two) SLDs preceeding the TLD)
        ' If is an HE type country code then expect an SLD (like ac.uk) and preceeding numbers of domains
        ' count the number of dots, if it has two dots assume that no SLD type is at start
        ' if three then should have an SLD and take the last three domains, else just the last two
        If iSite > 0 Then
            Return sgDomainNames(iSite, 1)
        Else
            If InStr(sPartialURL, ":") > 0 Then
                sPartialURL = Left(sPartialURL, InStr(sPartialURL, ":") - 1)
            End If
            If sPartialURL <> "" Then
                If Left(sPartialURL, 1) = "." Then
                    Return Mid(sPartialURL, 2)
                Else
                    Return sPartialURL
                End If
            Else
                Return ""
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads staff and score figures per site after a header line, as "name TAB staff TAB score".
    ''' Lines with fewer than two tabs are skipped and unknown names are ignored. Returns False if
    ''' any site ends with a zero product. Values from an earlier load are not cleared, so a site
    ''' absent from this file keeps them.
    ''' </summary>
    Public Function b_LoadUniData(ByRef sFileName As String) As Boolean
        Dim i As Integer
        Dim sInputLine, sDomainExt, sDotDomainExt As String
        Dim iDotDomainExtLen As Integer
        Dim sr As IO.StreamReader
        Dim iTab1, iTab2 As Integer
        Dim bLoadedAll, bHaveDomainName As Boolean
        Dim fStaff As Single
        Dim fRAE As Single
        ' The extension runs from the first dot of site 1's main domain, e.g. "abc.ac.uk" gives
        ' ".ac.uk". Sites must be loaded and that domain must contain a dot, since Mid with a
        ' start of 0 throws. This runs before the file check.
        sDotDomainExt = Mid(sgDomainNames(1, 1), InStr(sgDomainNames(1, 1), "."))
        iDotDomainExtLen = Len(sDotDomainExt)
        If sFileName = "" Or Not IO.File.Exists(sFileName) Then
            Return False
        End If
        ' ok, do actual load
        bHaveDomainName = False
        sr = New IO.StreamReader(sFileName)
        sInputLine = sr.ReadLine ' discard the first line
        sInputLine = sr.ReadLine
        While sInputLine IsNot Nothing
            iTab1 = InStr(sInputLine, vbTab)
            If iTab1 > 0 Then
                iTab2 = InStr(iTab1 + 1, sInputLine, vbTab)
                If iTab2 > 0 Then
                    sDomainExt = Left(sInputLine, iTab1 - 1)
                    ' Short names get the extension appended, so "abc" becomes "abc.ac.uk". Once
                    ' one line already ends with the extension, every later name is used as it
                    ' stands.
                    If Not bHaveDomainName Then
                        If Len(sDomainExt) > iDotDomainExtLen Then
                            If sDotDomainExt <> Right(sDomainExt, iDotDomainExtLen) Then
                                sDomainExt = sDomainExt & sDotDomainExt
                            Else
                                bHaveDomainName = True
                            End If
                        Else
                            sDomainExt = sDomainExt & sDotDomainExt
                        End If
                    End If

                    ' Val reads the leading number and gives 0 for text, so a bad field is
                    ' reported but the line is still stored.
                    fStaff = Val(Mid(sInputLine, iTab1 + 1, iTab2 - iTab1 - 1))
                    fRAE = Val(Mid(sInputLine, iTab2 + 1))
                    If fStaff * fRAE = 0 Then MsgBox("Staff/RAE Error in line " & sInputLine)
                    bLoadedAll = False
                    For i = 1 To igSites
                        If sDomainExt = sgDomainNames(i, 1) Then
                            bLoadedAll = True
                            fgSiteRAE(i) = fRAE
                            fgSiteStaff(i) = fStaff
                            Exit For
                        End If
                    Next i
                End If
            End If
            sInputLine = sr.ReadLine
        End While
        sr.Close()
        Dim bError As Boolean = False
        For i = 1 To igSites
            If fgSiteRAE(i) * fgSiteStaff(i) = 0 Then
                MsgBox("missing " & sgDomainNames(i, 1) & " data in stats file:" & sFileName)
                bError = True
            End If
        Next i
        Return Not bError
    End Function
    ''' <summary>
    ''' Returns 0 for a valid host, 1 when the only problem is a leading dot, and 4 when invalid.
    ''' Text shorter than four characters is invalid.
    ''' </summary>
    Public Function i_ValidateDomain(ByRef sDomain As String) As Integer
        Dim iAts As Integer
        Dim iColons As Integer
        Dim iPos As Integer
        Dim sChar As String
        Dim bLastWasPeriod As Boolean
        Dim iRetVal As Integer = 0
        If Len(sDomain) < 4 Then Return 4
        ' A 1 set here can still be raised to 4 below, but a 4 never falls back to 1.
        If Left(sDomain, 1) = "." Then iRetVal = 1
        For iPos = 1 To Len(sDomain)
            sChar = Mid(sDomain, iPos, 1)
            If (sChar >= "0" AndAlso sChar <= "9") _
            OrElse (sChar >= "a" AndAlso sChar <= "z") _
            OrElse (sChar >= "A" AndAlso sChar <= "Z") _
            OrElse (sChar = "-") Then
                ' OK
                bLastWasPeriod = False
            ElseIf sChar = ":" Then
                ' OK but followed by a number - a port
                bLastWasPeriod = False
                ' Dots are checked only for doubling and for a trailing
                ' dot. Below, more than two colons, two colons without "@", one "@" without a
                ' colon, or two "@" make the host invalid.
                iColons += 1
                If iPos = 1 Then iRetVal = 4
                If iPos = Len(sDomain) Then iRetVal = 4
            ElseIf sChar = "@" Then
                ' Hmmm - could this be a redirection - does not contain usernames being illegal in a URL
                ' OK but followed by a domain name
                bLastWasPeriod = False
                iAts += 1
                If iPos = 1 Then iRetVal = 4
                If iPos = Len(sDomain) Then iRetVal = 4
            ElseIf sChar = "." Then
                If bLastWasPeriod Then
                    Return 4
                Else
                    bLastWasPeriod = True
                End If
            Else
                Return 4 ' error
            End If
        Next iPos
        If iAts > 1 Then iRetVal = 4
        If iAts = 1 And iColons = 0 Then iRetVal = 4
        If iColons > 2 Then iRetVal = 4
        If iColons = 2 And iAts = 0 Then iRetVal = 4
        If Left(sDomain, 1) = "-" Then iRetVal = 4
        If Right(sDomain, 1) = "." Then iRetVal = 4
        If Right(sDomain, 1) = "-" Then iRetVal = 4
        Return iRetVal
    End Function
    Public Function i_DotCount(ByRef sDomain As String) As Integer
        Dim i As Integer
        For i = 1 To Len(sDomain)
            If Mid(sDomain, i, 1) = "." Then i_DotCount = i_DotCount + 1
        Next i
    End Function
    Private Function s_GetDomainNameOrSiteNameFromFileName(ByRef sCrawlFileName As String) As String
        Dim iPos As Integer
        If Len(sCrawlFileName) < 4 Then
            s_GetDomainNameOrSiteNameFromFileName = sCrawlFileName
        Else
            iPos = InStr(sCrawlFileName, "-link structure ID")
            If iPos > 0 Then
                s_GetDomainNameOrSiteNameFromFileName = Left(sCrawlFileName, iPos - 1)
            Else
                s_GetDomainNameOrSiteNameFromFileName = Left(sCrawlFileName, InStrRev(sCrawlFileName, "-") - 1)
            End If
            If Left(s_GetDomainNameOrSiteNameFromFileName, 4) = "www." Then s_GetDomainNameOrSiteNameFromFileName = Mid(s_GetDomainNameOrSiteNameFromFileName, 5)
        End If
        If InStr(s_GetDomainNameOrSiteNameFromFileName, "%2F") > 0 Then
            s_GetDomainNameOrSiteNameFromFileName = s_Substitute(s_GetDomainNameOrSiteNameFromFileName, "%2F", "/")
        End If
    End Function
    ''' <summary>
    ''' Reads CrawlFileNames.txt, lines "display name TAB crawl file name", once per run into Static
    ''' arrays, using sgProjectName at the first call. If the file is missing on the first call, the
    ''' count is set to -1 and every later call returns "" without looking again. A file with no
    ''' two-field line leaves the count at 0, so it is read again on each call.
    ''' </summary>
    Public Function s_LookupDomainNameOrSiteNameFromFileName(ByRef sCrawlFileName As String) As String
        '
        ' pass the current site and optionally a current project name 
        '
        ' returns nothing if not found, otherwise returns the displayed site name
        Dim i As Integer
        Static iMaxEntries As Integer = 500
        Static iEntries As Integer = 0
        Static sCrawlNames(iMaxEntries) As String
        Static sDisplayNames(iMaxEntries) As String
        Dim sInputLine As String
        Dim sArr() As String
        Dim sListFile As String
        Dim sr As IO.StreamReader
        If iEntries = -1 Then Return ""
        If iEntries = 0 Then
            sListFile = sgCrawlerDataFolder & sgProjectName & "\info\CrawlFileNames.txt"
            If IO.File.Exists(sListFile) Then
                Try
                    sr = New IO.StreamReader(sListFile)
                    sInputLine = sr.ReadLine
                    While sInputLine IsNot Nothing
                        sArr = Split(sInputLine, vbTab)
                        ' Only lines with exactly one tab are kept, and slot 0 stays unused.
                        If UBound(sArr) = 1 Then
                            iEntries += 1
                            If iEntries = iMaxEntries Then
                                iMaxEntries *= 2
                                ReDim Preserve sCrawlNames(iMaxEntries)
                                ReDim Preserve sDisplayNames(iMaxEntries)
                            End If
                            sCrawlNames(iEntries) = sArr(1)
                            sDisplayNames(iEntries) = sArr(0)
                        End If
                        sInputLine = sr.ReadLine()
                    End While
                    sr.Close()
                Catch ex As Exception
                    ' Entries read before the error stay in the cache.
                    MsgBox("Strange error with " & sListFile & vbCrLf & ex.Message, vbOKOnly, "s_LookupDomainNameOrSiteNameFromFileName")
                End Try
            Else
                iEntries = -1
                Return ""
            End If
        End If
        For i = 1 To iEntries
            If sCrawlFileName = sCrawlNames(i) Then Return sDisplayNames(i)
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Same file and format as above, with a separate cache. Returns the 1-based position among
    ''' kept lines, or -1.
    ''' </summary>
    Public Function i_LookupDomainNameOrSiteNameFromFileName(ByRef sCrawlFileName As String) As Integer
        '
        ' pass the current site and optionally a current project name 
        '
        ' returns -1 if not found, otherwise returns the number of the entry
        Dim i As Integer
        Static iMaxEntries As Integer = 500
        Static iEntries As Integer = 0
        Static sCrawlNames(iMaxEntries) As String
        Static sDisplayNames(iMaxEntries) As String
        Dim sInputLine As String
        Dim sArr() As String
        Dim sListFile As String
        Dim sr As IO.StreamReader
        If iEntries = -1 Then Return -1
        If iEntries = 0 Then
            sListFile = sgCrawlerDataFolder & sgProjectName & "\info\CrawlFileNames.txt"
            If IO.File.Exists(sListFile) Then
                Try
                    sr = New IO.StreamReader(sListFile)
                    sInputLine = sr.ReadLine
                    While sInputLine IsNot Nothing
                        sArr = Split(sInputLine, vbTab)
                        If UBound(sArr) = 1 Then
                            iEntries += 1
                            If iEntries = iMaxEntries Then
                                iMaxEntries *= 2
                                ReDim Preserve sCrawlNames(iMaxEntries)
                                ReDim Preserve sDisplayNames(iMaxEntries)
                            End If
                            sCrawlNames(iEntries) = sArr(1)
                            sDisplayNames(iEntries) = sArr(0)
                        End If
                        sInputLine = sr.ReadLine()
                    End While
                    sr.Close()
                Catch ex As Exception
                    MsgBox("Strange error reading " & sListFile & vbCrLf & ex.Message, vbOKOnly, "i_LookupDomainNameOrSiteNameFromFileName")
                End Try
            Else
                ' Without the file this returns a site number from i_GetSiteNumber_OLD, 0 when
                ' unmatched, not an entry number or -1. The count stays 0, so the file check
                ' repeats on every call.
                Return i_GetSiteNumber_OLD(sCrawlFileName)
            End If
        End If
        For i = 1 To iEntries
            If sCrawlFileName = sCrawlNames(i) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Matches the name taken from a crawl file name against the site tables, and returns 0 when
    ''' none fits.
    ''' </summary>
    Public Function i_GetSiteNumber_OLD(ByRef sFileName As String) As Integer
        Dim iSite, iiDomain As Integer
        Dim sDomain As String
        sDomain = s_GetDomainNameOrSiteNameFromFileName(sFileName)
        For iSite = 1 To igSites
            If bgDomainContainsSlash(iSite) Then
                ' can only pick up a slash identified site such as toolkit.esri.com/lgc/sample 
                ' from a filename containing toolkit.esri.com%2Flgc%2Fsample
                If InStr(sgDomainNames(iSite, 1), sDomain) Then
                    Return iSite
                End If
            Else
                For iiDomain = 1 To igSiteDomains(iSite)
                    ' Exact match against a domain or its dotted form, with case ignored under
                    ' Option Compare Text.
                    If sDomain = sgDomainNames(iSite, iiDomain) Or sDomain = sgDotDomainNames(iSite, iiDomain) Then Return iSite
                Next iiDomain
            End If
        Next iSite
        Return 0
    End Function
    ''' <summary>
    ''' Replaces every occurrence, ignoring case under Option Compare Text. Each pass rescans from
    ''' the start, so text produced by a replacement is searched again.
    ''' </summary>
    Public Function s_Substitute(ByVal sString As String, ByRef sFind As String, ByRef sReplace As String) As String
        Dim i As Integer
        ' End stops the whole program. An empty sFind counts as contained, since InStr of ""
        ' returns 1, so it also ends the program.
        If InStr(sReplace, sFind) Then
            MsgBox("Fatal error! replacing find string with one that it is contained in!" & sFind & "-" & sReplace)
            End
        End If
        Do
            i = InStr(sString, sFind)
            If i > 0 Then
                sString = Left(sString, i - 1) & sReplace & Mid(sString, i + Len(sFind))
            End If
        Loop Until i = 0
        Return sString
    End Function
    Public Function s_MakeCannonicalURL_OLD_UNUSED(ByRef sURL As String, Optional ByRef iType As Integer = 0) As String
        '
        ' 0 = default type
        ' 1 = does not append URL to site name
        '
        'returns a standardised URL as denoted by a site name defined in sgDomainNames
        Dim sURLdomain, sURLsock As String
        Dim iPos As Integer
        iPos = InStr(sURL, "/")
        If iPos > 0 Then
            sURLdomain = Left(sURL, iPos - 1)
            sURLsock = Mid(sURL, iPos)
        Else
            sURLdomain = sURL
        End If
        Dim iDom, iSite As Integer
        For iDom = 1 To igSiteDomains(igCurrentSite)
            iPos = InStr(sURLdomain, "." & sgDomainNames(igCurrentSite, iDom))
            If iPos > 0 Then
                igLastURL_Site = igCurrentSite
                If iDom = 1 Then
                    If iType = 1 Then
                        Return Left(sURLdomain, iPos - 1) & "#" & sURLsock
                    Else
                        Return sURL
                    End If
                Else
                    If iType = 1 Then
                        Return Left(sURLdomain, iPos - 1) & "#" & sURLsock
                    Else
                        Return Left(sURLdomain, iPos - 1) & sgDomainNames(igCurrentSite, 1) & sURLsock
                    End If
                End If
            ElseIf sURLdomain = sgDomainNames(igCurrentSite, iDom) Then
                igLastURL_Site = igCurrentSite
                If iDom = 1 Then
                    Return sURL
                Else
                    Return sgDomainNames(igCurrentSite, 1) & sURLsock
                End If
            End If
        Next iDom
        ' ok, the domain was not in the list of domains for the current site - so what other site is it?
        For iSite = 1 To igSites
            For iDom = 1 To igSiteDomains(iSite)
                iPos = InStr(sURLdomain, "." & sgDomainNames(iSite, iDom))
                If iPos > 0 Then
                    igLastURL_Site = iSite
                    If iDom = 1 Then
                        Return sURL
                    Else
                        Return Left(sURLdomain, iPos) & sgDomainNames(iSite, 1) & sURLsock
                    End If
                ElseIf sURLdomain = sgDomainNames(iSite, iDom) Then
                    igLastURL_Site = iSite
                    If iDom = 1 Then
                        Return sURL
                    Else
                        Return sgDomainNames(iSite, 1) & sURLsock
                    End If
                End If
            Next iDom
        Next iSite
        igLastURL_Site = 0 ' it must be a non-site URL because it is not contained in sgDomainNames or the current site
        If iType = 1 Then
            Return "" ' does not match any site or current site - so return empty
        Else
            Return sURL
        End If
    End Function
    ''' <summary>
    ''' Names follow the ADM constants: 0 site, 2 dir, 3 dom; 1 and any other value give "file".
    ''' </summary>
    Public Function s_NameADM(ByRef iADMSelected As Integer) As String
        Select Case iADMSelected
            Case ADM_DIR
                Return "dir"
            Case ADM_DOM
                Return "dom"
            Case ADM_SITE
                Return "site"
            Case Else
                Return "file"
        End Select
    End Function
    Public Function s_GetSiteNameFromDomainName(ByRef sDomainName As String, Optional ByVal bUseFullDomainNamesForSites As Boolean = False) As String
        ' uses the TLD from uk to count the position of the subdomain needing removed from the main domain to make the site name
        Dim i, iDotCount As Integer
        Dim iDotPos(3) As Integer
        Dim sSubDomain, sTemp As String
        If bUseFullDomainNamesForSites Then Return sDomainName
        For i = Len(sDomainName) To 1 Step -1
            If Mid(sDomainName, i, 1) = "." Then
                iDotCount += 1
                iDotPos(iDotCount) = i
                If iDotCount = 3 Then Exit For
            End If
        Next i
        If iDotCount > 1 Then
            sSubDomain = LCase(Mid(sDomainName, iDotPos(1) + 1)) ' get the subdomain
            Select Case sSubDomain
                ' These country codes are taken to have a second level beneath them, so three
                ' labels are kept. With only two dots the name is already the site.
                Case "uk", "au", "sg", "nz", "us", "tw", "cn", "ph", "jp", "za", "kr", "vn", "cr", "zw", "ge", "my", "ar"
                    If iDotCount >= 3 Then Return Mid(sDomainName, iDotPos(3) + 1) Else Return sDomainName
                ' Under "at" and "be" only ac.at and ac.be get three labels; other names keep two.
                Case "at"
                    If iDotCount >= 2 Then
                        If Mid(sDomainName, iDotPos(2) + 1) = "ac.at" Then
                            If iDotCount >= 3 Then Return Mid(sDomainName, iDotPos(3) + 1) Else Return sDomainName
                        Else
                            Return Mid(sDomainName, iDotPos(2) + 1)
                        End If
                    Else
                        Return sDomainName
                    End If
                Case "br", "mx", "pk"
                    If iDotCount >= 2 Then
                        sTemp = Mid(sDomainName, iDotPos(2) + 1, 4)
                        If sTemp = "com." Or sTemp = "gov." Or sTemp = "org." Then
                            If iDotCount >= 3 Then Return Mid(sDomainName, iDotPos(3) + 1) Else Return sDomainName
                        Else
                            Return Mid(sDomainName, iDotPos(2) + 1)
                        End If
                    Else
                        Return sDomainName
                    End If
                Case "be" ' belgium formats?
                    If iDotCount >= 2 Then
                        If Mid(sDomainName, iDotPos(2) + 1) = "ac.be" Then
                            If iDotCount >= 3 Then Return Mid(sDomainName, iDotPos(3) + 1) Else Return sDomainName
                        Else
                            Return Mid(sDomainName, iDotPos(2) + 1)
                        End If
                    Else
                        Return sDomainName
                    End If
                Case Else
                    Return Mid(sDomainName, iDotPos(2) + 1)
            End Select
        Else
            Return sDomainName
        End If
    End Function
    Public Function s_GetSLDFromDomainName(ByRef sDomainName As String) As String
        ' may return a ipv4 domain or number as TLD from last domain name (note - not for ipv6 since it starts ":")
        Dim i, iDotCount As Integer
        Dim iDotPos(2) As Integer
        Dim sSubDomain, sTemp, sTLD As String
        If Len(sDomainName) > 0 Then
            sTLD = Right(sDomainName, 1)
            ' Any name whose last character is a digit gives "0", whether or not it is an IPv4
            ' address.
            If sTLD >= "0" AndAlso sTLD <= "9" Then Return "0" ' ipv4 number domains only
        End If
        For i = Len(sDomainName) To 1 Step -1
            If Mid(sDomainName, i, 1) = "." Then
                iDotCount += 1
                iDotPos(iDotCount) = i
                If iDotCount = 2 Then Exit For
            End If
        Next i
        If iDotCount >= 1 Then
            sSubDomain = LCase(Mid(sDomainName, iDotPos(1) + 1)) ' get the subdomain
            Select Case sSubDomain
                Case "uk", "au", "sg", "nz", "us", "tw", "cn", "ph", "jp", "za", "kr", "vn", "cr", "zw", "ge", "my", "ar"
                    If iDotCount >= 2 Then Return Mid(sDomainName, iDotPos(2) + 1) Else Return sDomainName
                Case "at"
                    If iDotCount >= 2 Then
                        If Mid(sDomainName, iDotPos(2) + 1) = "ac.at" Then
                            Return Mid(sDomainName, iDotPos(2) + 1)
                        Else
                            Return Mid(sDomainName, iDotPos(1) + 1)
                        End If
                    Else
                        Return Mid(sDomainName, iDotPos(1) + 1)
                    End If
                Case "br", "mx"
                    If iDotCount >= 2 Then
                        sTemp = Mid(sDomainName, iDotPos(2) + 1, 4)
                        If sTemp = "com." Or sTemp = "org." Or sTemp = "gov." Then
                            Return Mid(sDomainName, iDotPos(2) + 1)
                        Else
                            Return Mid(sDomainName, iDotPos(1) + 1)
                        End If
                    Else
                        Return sDomainName
                    End If
                Case "be" ' belgium formats?
                    If iDotCount >= 2 Then
                        If Mid(sDomainName, iDotPos(2) + 1) = "ac.be" Then
                            Return Mid(sDomainName, iDotPos(2) + 1)
                        Else
                            Return Mid(sDomainName, iDotPos(1) + 1)
                        End If
                    Else
                        Return Mid(sDomainName, iDotPos(1) + 1)
                    End If
                Case Else
                    Return Mid(sDomainName, iDotPos(1) + 1)
            End Select
        Else
            Return sDomainName
        End If
    End Function

    Public Function s_GetSTLDFromURL(ByRef sURL As String) As String
        ' will return SLD of a URL
        Return s_GetSLDFromDomainName(s_GetDomainNameFromURL(sURL))
    End Function
    Public Function s_GetTLDFromURL(ByRef sURL As String) As String
        ' will return "au" from "sgdomainname.unimelb.edu.au"
        Return s_GetTLDFromDomainName(s_GetDomainNameFromURL(sURL))
    End Function
    Public Function s_GetSiteFromURL(ByRef sURL As String) As String
        Return s_GetSiteNameFromDomainName(s_GetDomainNameFromURL(sURL), False)
    End Function
    ''' <summary>
    ''' Returns the text after the last dot, "0" when the name ends in a digit, and the whole name
    ''' when it has no dot.
    ''' </summary>
    Public Function s_GetTLDFromDomainName(ByRef sDomainName As String) As String
        ' may return a ipv4 domain or number as TLD from last domain name (note - not for ipv6 since it starts ":")
        Dim i, iDotCount As Integer
        Dim iDotPos(2) As Integer
        Dim sSubDomain, sTemp, sTLD As String
        If Len(sDomainName) > 0 Then
            sTLD = Right(sDomainName, 1)
            If sTLD >= "0" AndAlso sTLD <= "9" Then Return "0" ' ipv4 number domains only
        End If
        For i = Len(sDomainName) To 1 Step -1
            If Mid(sDomainName, i, 1) = "." Then Return Mid(sDomainName, i + 1)
        Next i
        Return sDomainName
    End Function
End Module
